/*
 * Handles Pasien rows keyed by NoRM with the same pattern as the other DAOs. The DbHelper writes
 * the command into the shared context, DaoBase executes it, and Get maps the result row back into
 * a Pasien object.
 */
using System.Data;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class PasienDao
    {
        private const string p_norm = "@p_norm";
        /// <summary>
        /// Set at construction, and overwritten by the second constructor, so every call on one
        /// PasienDao shares one context and any transaction on it.
        /// </summary>
        private readonly IDbContext _ctx = DbFactory.Configure();
        private bool _isAuditLog = false;
        private readonly DbHelper _helper = new DbHelper(typeof(Pasien));

        public PasienDao()
        {
        }

        public PasienDao(IDbContext ctx)
        {
            this._ctx = ctx;
        }

        #region Members

        public Pasien Get(string NoRM)
        {
            _ctx.CommandText = _helper.GetRecord();
            _ctx.Add(p_norm, NoRM);
            DataRow row = DaoBase.GetDataRow(_ctx);
            // A missing row gives null rather than an empty Pasien.
            return row == null ? null : (Pasien) _helper.DataRowToObject(row, new Pasien());
        }
        #endregion

        #region IDao Members

        public int Insert(Pasien record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }

        public int Update(Pasien record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx, true);
        }

        public int Delete(string NoRM)
        {
            Pasien obj;

            // Reads the record to delete before building the delete. Inside a transaction it uses
            // this context; otherwise it uses a separate PasienDao. If Get finds no row, the null
            // goes to _helper.Delete unchanged.
            if (_ctx.Transaction == null)
                obj = new PasienDao().Get(NoRM);
            else
                obj = Get(NoRM);

            _helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        }

        #endregion
    }
}
