/*
 * Reads, inserts, updates and deletes PatientDocs rows by their integer ID. Each method loads its
 * command into one IDbContext through DbHelper and executes it with DaoBase.
 */
using System.Data;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class PatientDocsDao
    {
        private const string p_ID = "@p_ID";
        /// <summary>
        /// The second constructor replaces this with a shared context.
        /// </summary>
        private readonly IDbContext _ctx = DbFactory.Configure();
        private bool _isAuditLog = false;
        private readonly DbHelper _helper = new DbHelper(typeof(PatientDocs));

        public PatientDocsDao()
        {
        }

        public PatientDocsDao(IDbContext ctx)
        {
            this._ctx = ctx;
        }

        #region Members

        public PatientDocs Get(int ID)
        {
            _ctx.CommandText = _helper.GetRecord();
            // The key is bound as an int, unlike the string keys used by AppDao and PasienDao.
            _ctx.Add(p_ID, ID);
            DataRow row = DaoBase.GetDataRow(_ctx);
            return row == null ? null : (PatientDocs) _helper.DataRowToObject(row, new PatientDocs());
        }

        #endregion

        #region IDao Members

        public int Insert(PatientDocs record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }

        public int Update(PatientDocs record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            // Update alone passes true to ExecuteNonQuery; Insert and Delete call it without the
            // flag.
            return DaoBase.ExecuteNonQuery(_ctx, true);
        }

        public int Delete(int ID)
        {
            PatientDocs obj;

            // A lookup made without a transaction goes through a fresh PatientDocsDao and its own
            // context. Inside a transaction it stays on this context.
            if (_ctx.Transaction == null)
                obj = new PatientDocsDao().Get(ID);
            else
                obj = Get(ID);

            _helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }
        #endregion
    }
}
