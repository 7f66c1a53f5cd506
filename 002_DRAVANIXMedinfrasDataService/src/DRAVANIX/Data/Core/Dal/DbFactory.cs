using DRAVANIX.Common;

namespace DRAVANIX.Data.Core.Dal
{
    public static class DbFactory
    {
        /// <summary>A new context on HisConfiguration.ConnectionString; no connection is opened here.</summary>
        public static IDbContext Configure()
        {
            return new SqlDbContext(HisConfiguration.ConnectionString);
        }
    }
}
