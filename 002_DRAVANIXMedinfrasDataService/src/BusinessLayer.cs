namespace DRAVANIX.Medinfras.Data.Service
{
    public static class BusinessLayer
    {
        /// <summary>The setvar row of app and kode, or null.</summary>
        public static SettingParameter GetSetVar(string app, string kode)
        {
            return new SetVarDao().Get(app, kode);
        }
    }
}
