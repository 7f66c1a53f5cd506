/*
 * Holds one row combining a date range in two forms, a FilterType number, three strings and four
 * Int32 counts. The range appears both as StartDate/EndDate and as separate Int32 year, month and
 * day properties, and the class keeps no link between the two forms. Every property simply stores
 * and returns its value through a private field and carries a ColumnAttribute naming its column
 * and type; nothing is validated, derived or shared between instances.
 */
#region spTheMostCommonDiseaseByAge
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spTheMostCommonDiseaseByAge
    {
        
        #region Properties
        private DateTime _StartDate;
        [ColumnAttribute(Name ="StartDate", DataType="DateTime")]
        public DateTime StartDate 
        {
            get
            {
                return _StartDate;
            }

            set
            {
                _StartDate = value;
            }
        }
        private DateTime _EndDate;
        [ColumnAttribute(Name ="EndDate", DataType="DateTime")]
        public DateTime EndDate 
        {
            get
            {
                return _EndDate;
            }

            set
            {
                _EndDate = value;
            }
        }
        /// <summary>
        /// FilterType is a bare Int32 with no set of allowed values defined here, so any integer is
        /// accepted, including the default 0.
        /// </summary>
        private Int32 _FilterType;
        [ColumnAttribute(Name ="FilterType", DataType="Int32")]
        public Int32 FilterType 
        {
            get
            {
                return _FilterType;
            }

            set
            {
                _FilterType = value;
            }
        }
        /// <summary>
        /// StartYear, StartMonth and StartDay are not derived from StartDate: setting StartDate
        /// alone leaves all three at 0, and a StartMonth of 13 or a StartDay of 31 in a 30-day
        /// month is accepted, because no date is ever built from them.
        /// </summary>
        private Int32 _StartYear;
        [ColumnAttribute(Name ="StartYear", DataType="Int32")]
        public Int32 StartYear 
        {
            get
            {
                return _StartYear;
            }

            set
            {
                _StartYear = value;
            }
        }
        private Int32 _StartMonth;
        [ColumnAttribute(Name ="StartMonth", DataType="Int32")]
        public Int32 StartMonth 
        {
            get
            {
                return _StartMonth;
            }

            set
            {
                _StartMonth = value;
            }
        }
        private Int32 _StartDay;
        [ColumnAttribute(Name ="StartDay", DataType="Int32")]
        public Int32 StartDay 
        {
            get
            {
                return _StartDay;
            }

            set
            {
                _StartDay = value;
            }
        }
        /// <summary>
        /// EndYear, EndMonth and EndDay likewise default to 0 and are independent of EndDate and of
        /// the start parts, so an end before the start is stored unchanged.
        /// </summary>
        private Int32 _EndYear;
        [ColumnAttribute(Name ="EndYear", DataType="Int32")]
        public Int32 EndYear 
        {
            get
            {
                return _EndYear;
            }

            set
            {
                _EndYear = value;
            }
        }
        private Int32 _EndMonth;
        [ColumnAttribute(Name ="EndMonth", DataType="Int32")]
        public Int32 EndMonth 
        {
            get
            {
                return _EndMonth;
            }

            set
            {
                _EndMonth = value;
            }
        }
        private Int32 _EndDay;
        [ColumnAttribute(Name ="EndDay", DataType="Int32")]
        public Int32 EndDay 
        {
            get
            {
                return _EndDay;
            }

            set
            {
                _EndDay = value;
            }
        }
        /// <summary>
        /// DepartmentName, DiagnoseCode and DiagnoseName start as null, so reading a row that never
        /// set them gives null rather than an empty string.
        /// </summary>
        private string _DepartmentName;
        [ColumnAttribute(Name ="DepartmentName", DataType="String")]
        public string DepartmentName 
        {
            get
            {
                return _DepartmentName;
            }

            set
            {
                _DepartmentName = value;
            }
        }
        private string _DiagnoseCode;
        [ColumnAttribute(Name ="DiagnoseCode", DataType="String")]
        public string DiagnoseCode 
        {
            get
            {
                return _DiagnoseCode;
            }

            set
            {
                _DiagnoseCode = value;
            }
        }
        private string _DiagnoseName;
        [ColumnAttribute(Name ="DiagnoseName", DataType="String")]
        public string DiagnoseName 
        {
            get
            {
                return _DiagnoseName;
            }

            set
            {
                _DiagnoseName = value;
            }
        }
        private Int32 _SumOfMale;
        [ColumnAttribute(Name ="SumOfMale", DataType="Int32")]
        public Int32 SumOfMale 
        {
            get
            {
                return _SumOfMale;
            }

            set
            {
                _SumOfMale = value;
            }
        }
        private Int32 _SumOfFemale;
        [ColumnAttribute(Name ="SumOfFemale", DataType="Int32")]
        public Int32 SumOfFemale 
        {
            get
            {
                return _SumOfFemale;
            }

            set
            {
                _SumOfFemale = value;
            }
        }
        /// <summary>
        /// SumAll is stored, not summed: with SumOfMale 5 and SumOfFemale 2 it still reads 0 until
        /// set, and a later change to either part does not update it.
        /// </summary>
        private Int32 _SumAll;
        [ColumnAttribute(Name ="SumAll", DataType="Int32")]
        public Int32 SumAll 
        {
            get
            {
                return _SumAll;
            }

            set
            {
                _SumAll = value;
            }
        }
        /// <summary>
        /// SumOfDeath has no bound against SumAll or against zero.
        /// </summary>
        private Int32 _SumOfDeath;
        [ColumnAttribute(Name ="SumOfDeath", DataType="Int32")]
        public Int32 SumOfDeath 
        {
            get
            {
                return _SumOfDeath;
            }

            set
            {
                _SumOfDeath = value;
            }
        }
        #endregion
    }
    #endregion
}
