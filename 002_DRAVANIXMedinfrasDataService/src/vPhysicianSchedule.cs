/*
 * Holds one row of the vPhysicianSchedule source named by the Table attribute: a physician
 * identifier and nama, a clinic identifier and nmpoli, and one s-prefixed and one e-prefixed value
 * for each weekday from Mon to Sun. Every property is a string that stores and returns its backing
 * field with no parsing, comparison or validation, so the class never checks that a day's pair is
 * ordered or well-formed.
 */
using System;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Common;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vPhysicianSchedule")]
    public class vPhysicianSchedule
    {
        #region Variable Declaration
        /// <summary>
        /// Identifiers are kept as strings, so any comparison or lookup by them is textual.
        /// </summary>
        private string _physicianID;
        private string _nama;
        private string _clinicID;
        private string _nmpoli;
        /// <summary>
        /// Fourteen day fields follow in pairs, one s-prefixed and one e-prefixed field per weekday
        /// from Mon through Sun; each pair is independent, and nothing here relates one day to
        /// another.
        /// </summary>
        private string _sMon;
        /// <summary>
        /// Held as a string, so a missing or empty value passes through as it is; no default is
        /// substituted and no format is enforced.
        /// </summary>
        private string _eMon;
        private string _sTue;
        private string _eTue;
        private string _sWed;
        private string _eWed;
        private string _sThu;
        private string _eThu;
        private string _sFri;
        private string _eFri;
        private string _sSat;
        private string _eSat;
        private string _sSun;
        private string _eSun;
        #endregion

        #region Getter/Setter
        /// <summary>
        /// Each ColumnAttribute Name repeats its property name exactly, lowercase initials
        /// included, and declares DataType String for all of them.
        /// </summary>
        [ColumnAttribute(Name = "physicianID", DataType = "String")]
        public string physicianID
        {
            get { return _physicianID; }
            set { _physicianID = value; }
        }

        [ColumnAttribute(Name = "nama", DataType = "String")]
        public string nama
        {
            get { return _nama; }
            set { _nama = value; }
        }

        [ColumnAttribute(Name = "clinicID", DataType = "String")]
        public string clinicID
        {
            get { return _clinicID; }
            set { _clinicID = value; }
        }

        [ColumnAttribute(Name = "nmpoli", DataType = "String")]
        public string nmpoli
        {
            get { return _nmpoli; }
            set { _nmpoli = value; }
        }

        /// <summary>
        /// sMon and eMon are the first pair; the same pattern repeats for each later weekday down
        /// to sSun and eSun.
        /// </summary>
        [ColumnAttribute(Name = "sMon", DataType = "String")]
        public string sMon
        {
            get { return _sMon; }
            set { _sMon = value; }
        }

        [ColumnAttribute(Name = "eMon", DataType = "String")]
        public string eMon
        {
            get { return _eMon; }
            set { _eMon = value; }
        }

        [ColumnAttribute(Name = "sTue", DataType = "String")]
        public string sTue
        {
            get { return _sTue; }
            set { _sTue = value; }
        }

        [ColumnAttribute(Name = "eTue", DataType = "String")]
        public string eTue
        {
            get { return _eTue; }
            set { _eTue = value; }
        }

        [ColumnAttribute(Name = "sWed", DataType = "String")]
        public string sWed
        {
            get { return _sWed; }
            set { _sWed = value; }
        }

        [ColumnAttribute(Name = "eWed", DataType = "String")]
        public string eWed
        {
            get { return _eWed; }
            set { _eWed = value; }
        }

        [ColumnAttribute(Name = "sThu", DataType = "String")]
        public string sThu
        {
            get { return _sThu; }
            set { _sThu = value; }
        }

        [ColumnAttribute(Name = "eThu", DataType = "String")]
        public string eThu
        {
            get { return _eThu; }
            set { _eThu = value; }
        }

        [ColumnAttribute(Name = "sFri", DataType = "String")]
        public string sFri
        {
            get { return _sFri; }
            set { _sFri = value; }
        }

        [ColumnAttribute(Name = "eFri", DataType = "String")]
        public string eFri
        {
            get { return _eFri; }
            set { _eFri = value; }
        }

        [ColumnAttribute(Name = "sSat", DataType = "String")]
        public string sSat
        {
            get { return _sSat; }
            set { _sSat = value; }
        }

        [ColumnAttribute(Name = "eSat", DataType = "String")]
        public string eSat
        {
            get { return _eSat; }
            set { _eSat = value; }
        }

        [ColumnAttribute(Name = "sSun", DataType = "String")]
        public string sSun
        {
            get { return _sSun; }
            set { _sSun = value; }
        }

        /// <summary>
        /// eSun is the last field; the class has no computed members that combine the weekly
        /// values.
        /// </summary>
        [ColumnAttribute(Name = "eSun", DataType = "String")]
        public string eSun
        {
            get { return _eSun; }
            set { _eSun = value; }
        }
        #endregion
    }
}
