/*
 * Reads and writes SettingParameter rows, which are keyed by two strings: an app value and a kode
 * value. Get adds both as parameters, under "@p_APP" and then "@p_kode", before DaoBase fetches
 * the row. Delete looks the record up the same way before the helper builds the delete on the
 * shared context.
 */
using System.Data;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    public class SetVarDao
	{
        private readonly IDbContext _ctx = DbFactory.Configure();
        private readonly DbHelper _helper = new DbHelper(typeof(SettingParameter)); 
        private bool _isAuditLog = false;
        private const string p_AppId = "@p_APP";
	    private const string p_Kode = "@p_kode"; 
	 
		public SetVarDao()
		{
		}
		
		public SetVarDao(IDbContext ctx)
		{
			this._ctx = ctx;
		}
        
        #region Retrieval Method(s)
        public SettingParameter Get(string app, string kode)
        {
            _ctx.CommandText = _helper.GetRecord();
            _ctx.Add(p_AppId, app);
		    _ctx.Add(p_Kode, kode);
		    DataRow row=DaoBase.GetDataRow(_ctx);
            return row == null ? null : (SettingParameter)_helper.DataRowToObject(row, new SettingParameter());
        } 
        #endregion
        
        #region Modification Method(s)
        public int Insert(SettingParameter record)
        {
            _helper.Insert(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        
        public int Update(SettingParameter record)
        {
            _helper.Update(_ctx, record, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx, true);
        } 
        
        public int Delete(string app, string kode)
        {
			SettingParameter obj;
			// With no open transaction, the lookup runs on a fresh SetVarDao with its own context;
			// inside a transaction it runs on _ctx. An app and kode pair with no matching row
			// leaves obj null.
			if (_ctx.Transaction == null) obj = new SetVarDao().Get(app, kode); else obj = Get(app, kode);
			_helper.Delete(_ctx, obj, _isAuditLog);
            return DaoBase.ExecuteNonQuery(_ctx);
        } 
        #endregion
	}
}
