/*
 * Wraps one SqlCommand and its connection for every call. Outside a transaction, Run opens the
 * connection for each execution and closes it afterwards, even on failure. Once BeginTransaction
 * has run, the connection stays open and each command is enlisted until Commit or RollBack
 * disposes the transaction and closes the connection.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>IDbContext on SQL Server through System.Data.SqlClient.</summary>
    internal class SqlDbContext : IDbContext
    {
        private readonly SqlCommand _cmd;
        private SqlTransaction _tx;

        public SqlDbContext(string connectionString)
        {
            _cmd = new SqlCommand { Connection = new SqlConnection(connectionString) };
        }

        public string CommandText
        {
            get { return _cmd.CommandText; }
            set { _cmd.CommandText = value; _cmd.Parameters.Clear(); }
        }

        public IDbTransaction Transaction { get { return _tx; } }

        public void Add(string name, object value)
        {
            // SqlClient treats a parameter whose Value is null as not supplied, so null is sent as
            // DBNull.
            _cmd.Parameters.AddWithValue(name, value ?? DBNull.Value);
        }

        public DataTable ExecuteDataTable()
        {
            DataTable table = new DataTable();
            Run(() => new SqlDataAdapter(_cmd).Fill(table));
            return table;
        }

        public int ExecuteNonQuery()
        {
            return Run(_cmd.ExecuteNonQuery);
        }

        private T Run<T>(Func<T> execute)
        {
            if (_cmd.Connection.State != ConnectionState.Open) _cmd.Connection.Open();
            try { return execute(); }
            finally { if (_tx == null) _cmd.Connection.Close(); }
        }

        public void BeginTransaction()
        {
            _cmd.Connection.Open();
            // SqlClient refuses to run a command on a connection with a pending transaction unless
            // the command carries that transaction.
            _cmd.Transaction = _tx = _cmd.Connection.BeginTransaction();
        }

        public void CommitTransaction()
        {
            _tx.Commit();
            Close();
        }

        public void RollBackTransaction()
        {
            _tx.Rollback();
            Close();
        }

        private void Close()
        {
            if (_tx != null) _tx.Dispose();
            _cmd.Transaction = _tx = null;
            _cmd.Connection.Close();
        }
    }
}
