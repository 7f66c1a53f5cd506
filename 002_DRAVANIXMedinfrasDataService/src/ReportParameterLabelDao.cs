/*
 * Reads and writes ReportParameterLabel rows by their int ID. A DbHelper built for the type
 * prepares each command on one shared IDbContext, and DaoBase executes it. Insert, Update and
 * Delete each return the int that DaoBase.ExecuteNonQuery gives back.
 */
using System.Data;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class ReportParameterLabelDao
	{
        private readonly IDbContext _ctx = DbFactory.Configure();
        private readonly DbHelper _helper = new DbHelper(typeof(ReportParameterLabel)); 
        private bool _isAuditLog = false;
        private const string p_Id = "@p_ID"; 
	 
		public ReportParameterLabelDao()
		{
		}
		
		public ReportParameterLabelDao(IDbContext ctx)
		{
			this._ctx = ctx;
		}
        
        #region Retrieval Method(s)
        public ReportParameterLabel Get(int id)
        {
            _ctx.CommandText = _helper.GetRecord();
            // The id is added under the name "@p_ID". If no row matches that id, Get returns null.
            _ctx.Add(p_Id, id);
		    DataRow row=DaoBase.GetDataRow(_ctx);
            return row == null ? null : (ReportParameterLabel)_helper.DataRowToObject(row, new ReportParameterLabel());
        } 
        #endregion
        
        #region Modification Method(s)
        public int Insert(ReportParameterLabel record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        
        public int Update(ReportParameterLabel record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx, true);
        } 
        
        public int Delete(int id)
        {
			ReportParameterLabel obj;
			// With no open transaction, the lookup goes through a separate
			// ReportParameterLabelDao; otherwise it runs on _ctx inside the transaction. For an
			// unknown id, Get returns null, and that null is what reaches _helper.Delete.
			if (_ctx.Transaction == null) obj = new ReportParameterLabelDao().Get(id); else obj = Get(id);
			_helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        #endregion
	}
}
