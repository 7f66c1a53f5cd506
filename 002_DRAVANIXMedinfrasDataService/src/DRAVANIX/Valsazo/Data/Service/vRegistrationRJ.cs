/*
 * Serializable class with no members, base type or table mapping.
 */
using System;

namespace DRAVANIX.Valsazo.Data.Service
{
    [Serializable]
    public class vRegistrationRJ
    {
    }
}
