using System.Data;

namespace DRAVANIX.Data.Core.Dal
{
    public static class DaoBase
    {
        /// <summary>Runs the context's command; the first row, or null when there is none.</summary>
        public static DataRow GetDataRow(IDbContext ctx)
        {
            DataTable table = ctx.ExecuteDataTable();
            return table.Rows.Count == 0 ? null : table.Rows[0];
        }

        /// <summary>Runs the context's command; the rows affected. The DAOs pass true for updates, which changes nothing here.</summary>
        public static int ExecuteNonQuery(IDbContext ctx, bool isUpdate = false)
        {
            return ctx.ExecuteNonQuery();
        }
    }
}
