/*
 * Holds one trial-balance row as a serializable plain object. Its TableAttribute names the source
 * "vGeneralLedgerTrialBalance", and each property's ColumnAttribute gives a column name and a type
 * string that matches the C# type (String, Decimal, Int16). Properties only store and return their
 * backing fields, with no validation, defaulting or computation. Nothing here ties FirstBalance,
 * DebetMutation and CreditMutation to EndingBalance, so all four stay independent values exactly
 * as they were set.
 */
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [TableAttribute(Name = "vGeneralLedgerTrialBalance")]
    [System.Serializable()]
    public class vGeneralLedgerTrialBalance
    {
        #region Members

        private string _AccountNo;
        private string _AccountName;
        private decimal _FirstBalance;
        private decimal _DebetMutation;
        private decimal _CreditMutation;
        private decimal _EndingBalance;
        /// <summary>
        /// Year and Month are strings, not numbers, so comparing or sorting them as text puts "10"
        /// before "9" unless the stored values are zero-padded.
        /// </summary>
        private string _Year;
        private string _Month;
        private short _AccountRecordGroup;
        /// <summary>
        /// IsDebetCredit is a string rather than a bool, so any text is accepted and no set of
        /// allowed values is enforced here.
        /// </summary>
        private string _IsDebetCredit;
        #endregion

        #region Public Property

        [ColumnAttribute(Name = "AccountNo", DataType = "String")]
        public string AccountNo
        {
            get { return _AccountNo; }
            set { _AccountNo = value; }
        }
        [ColumnAttribute(Name = "AccountName", DataType = "String")]
        public string AccountName
        {
            get { return _AccountName; }
            set { _AccountName = value; }
        }
      
        [ColumnAttribute(Name = "FirstBalance", DataType = "Decimal")]
        public decimal FirstBalance
        {
            get { return _FirstBalance; }
            set { _FirstBalance = value; }
        }

        [ColumnAttribute(Name = "DebetMutation", DataType = "Decimal")]
        public decimal DebetMutation
        {
            get { return _DebetMutation; }
            set { _DebetMutation = value; }
        }
     
        [ColumnAttribute(Name = "CreditMutation", DataType = "Decimal")]
        public decimal CreditMutation
        {
            get { return _CreditMutation; }
            set { _CreditMutation = value; }
        }

        /// <summary>
        /// EndingBalance is stored as given; it is not recomputed from FirstBalance and the two
        /// mutations, so a change to those leaves it unchanged.
        /// </summary>
        [ColumnAttribute(Name = "EndingBalance", DataType = "Decimal")]
        public decimal EndingBalance
        {
            get { return _EndingBalance; }
            set { _EndingBalance = value; }
        }
       
        [ColumnAttribute(Name = "Year", DataType = "String")]
        public string Year
        {
            get { return _Year; }
            set { _Year = value; }
        }
       
        [ColumnAttribute(Name = "Month", DataType = "String")]
        public string Month
        {
            get { return _Month; }
            set { _Month = value; }
        }

        /// <summary>
        /// The DataType "Int16" must stay in step with the short field type, since a column value
        /// wider than 16 bits cannot fit in a short.
        /// </summary>
        [ColumnAttribute(Name = "AccountRecordGroup", DataType = "Int16")]
        public short AccountRecordGroup
        {
            get { return _AccountRecordGroup; }
            set { _AccountRecordGroup = value; }
        }

        [ColumnAttribute(Name = "IsDebetCredit", DataType = "String")]
        public string IsDebetCredit
        {
            get { return _IsDebetCredit; }
            set { _IsDebetCredit = value; }
        }
        #endregion
    }
}
