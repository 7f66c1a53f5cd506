/*
 * Each value equals its name; DateTime and Boolean, used by Pasien, have no constant.
 */
namespace DRAVANIX.Data.Core.Domain
{
    /// <summary>Type names for ColumnAttribute.DataType.</summary>
    public static class DataType
    {
        public const string String = "String";
        public const string Decimal = "Decimal";
        public const string Double = "Double";
    }
}
