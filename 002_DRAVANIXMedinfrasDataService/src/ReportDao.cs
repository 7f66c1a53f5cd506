/*
 * Loads, inserts, updates and deletes Report rows. A DbHelper built for Report prepares each
 * command on a shared IDbContext, and DaoBase then runs it. Every method reuses that one context,
 * so all calls on an instance go through the same context and any transaction it carries.
 */
using System.Data;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class ReportDao
	{
        private readonly IDbContext _ctx = DbFactory.Configure();
        private readonly DbHelper _helper = new DbHelper(typeof(Report)); 
        /// <summary>
        /// Nothing in this class assigns this field, so every Insert, Update and Delete passes
        /// false to the helper.
        /// </summary>
        private bool _isAuditLog = false;
        private const string p_ReportID = "@p_ReportID"; 
	 
		public ReportDao()
		{
		}
		
		/// <summary>
		/// Field initializers run before this body, so DbFactory.Configure() still creates a
		/// context, which is then replaced by ctx.
		/// </summary>
		public ReportDao(IDbContext ctx)
		{
			this._ctx = ctx;
		}
        
        #region Retrieval Method(s)
        public Report Get(string reportID)
        {
            _ctx.CommandText = _helper.GetRecord();
            _ctx.Add(p_ReportID, reportID);
		    DataRow row=DaoBase.GetDataRow(_ctx);
            // When GetDataRow gives no row, Get returns null rather than an empty Report.
            return row == null ? null : (Report)_helper.DataRowToObject(row, new Report());
        } 
        #endregion
        
        #region Modification Method(s)
        public int Insert(Report record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        
        public int Update(Report record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx, true);
        } 
        
        public int Delete(string reportID)
        {
			Report obj;
			// With no open transaction, the record is read through a new ReportDao that has its
			// own context, so _ctx does not receive the lookup command. Inside a transaction, the
			// read runs on _ctx within that transaction.
			if (_ctx.Transaction == null) obj = new ReportDao().Get(reportID); else obj = Get(reportID);
			_helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        #endregion
	}
}
