/*
 * Holds no members; it is only marked serializable, with no table or columns.
 */
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    public class vRegistrationIGD
    {
    }
}
