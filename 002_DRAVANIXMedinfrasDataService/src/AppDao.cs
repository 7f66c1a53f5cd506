/*
 * Does single-record reads, inserts, updates and deletes on App rows through one IDbContext. Each
 * method first has the DbHelper fill in the context's command, then runs it through DaoBase and
 * returns either the mapped object or the count DaoBase reports.
 */
using System.Data;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class AppDao
    {
        private const string p_AppId = "@p_AppId";
        /// <summary>
        /// The second constructor replaces this with the caller's context, and every method then
        /// runs on that context.
        /// </summary>
        private readonly IDbContext _ctx = DbFactory.Configure();
        /// <summary>
        /// Passed to every helper write call, and nothing in this class sets it to true.
        /// </summary>
        private bool _isAuditLog = false;
        private readonly DbHelper _helper = new DbHelper(typeof(App));

        public AppDao()
        {
        }

        public AppDao(IDbContext ctx)
        {
            this._ctx = ctx;
        }

        #region Members

        public App Get(string AppId)
        {
            _ctx.CommandText = _helper.GetRecord();
            _ctx.Add(p_AppId, AppId);
            DataRow row = DaoBase.GetDataRow(_ctx);
            // Returns null when no row matches AppId; otherwise it copies the row into a new App.
            return row == null ? null : (App) _helper.DataRowToObject(row, new App());
        }

        #endregion

        #region IDao Members

        public int Insert(App record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }

        public int Update(App record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx, true);
        }

        public int Delete(string AppId)
        {
            App obj;

            // With a transaction, the lookup runs on this context and so inside it. Otherwise a
            // new AppDao with its own configured context does the read, and this context keeps
            // only what Delete sets.
            if (_ctx.Transaction == null)
                obj = new AppDao().Get(AppId);
            else
                obj = Get(AppId);

            _helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }

        #endregion
    }
}
