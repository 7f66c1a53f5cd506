namespace DRAVANIX.Medinfras.Data.Service
{
    public class Constant
    {
        // (INISIALISASI NAMA CLASS)
        public Constant()
        {

        }

        /// <summary>
        /// Date strings shared across the service layer.
        /// </summary>
        public static class ConstantDate
        {
            // TANGGAL DEFAULT / NULL
            public const string DEFAULT_NULL = "01-01-1900";

            // FORMAT TANGGAL STANDAR
            public const string DEFAULT_FORMAT = "dd-MM-yyyy";

            // FORMAT TANGGAL ALTERNATIF 1
            public const string DATE_FORMAT_1 = "dd-MMM-yyyy";

            // FORMAT TANGGAL ALTERNATIF 2
            public const string DATE_FORMAT_2 = "yyyyMMdd";
        }
    }
}
