using System;

namespace DRAVANIX.Data.Core.Dal
{
    /// <summary>Base of the classes that map a table.</summary>
    [Serializable]
    public class DbDataModel
    {
    }
}
