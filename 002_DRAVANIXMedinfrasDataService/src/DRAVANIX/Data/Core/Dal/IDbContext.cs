using System.Data;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>
    /// One command on one connection. Setting CommandText clears the parameters. Without a transaction
    /// each execution opens and closes the connection; BeginTransaction keeps it open until Commit or
    /// RollBack, so DAOs built on the same context (new XDao(ctx)) join the transaction.
    /// </summary>
    public interface IDbContext
    {
        string CommandText { get; set; }
        IDbTransaction Transaction { get; }
        void Add(string name, object value);
        DataTable ExecuteDataTable();
        int ExecuteNonQuery();
        void BeginTransaction();
        void CommitTransaction();
        void RollBackTransaction();
    }
}
