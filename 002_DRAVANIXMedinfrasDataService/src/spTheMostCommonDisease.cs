/*
 * Holds one row: a StartDate/EndDate pair, three strings and four Int32 counts. Each value is a
 * private field behind a get/set property tagged with a ColumnAttribute that names its column and
 * type, and the class does no arithmetic or checking, so every value reads back exactly as it was
 * set.
 */
#region spTheMostCommonDisease
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spTheMostCommonDisease
    {
        
        #region Properties
        /// <summary>
        /// StartDate and EndDate default to DateTime.MinValue and are not checked against each
        /// other.
        /// </summary>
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
        private string _WardName;
        [ColumnAttribute(Name ="WardName", DataType="String")]
        public string WardName 
        {
            get
            {
                return _WardName;
            }

            set
            {
                _WardName = value;
            }
        }
        /// <summary>
        /// SumAll is not computed from SumOfMale and SumOfFemale: after setting those to 3 and 4,
        /// SumAll still reads 0 until it is assigned, so the three can disagree if a caller sets
        /// only some of them.
        /// </summary>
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
        /// SumOfDeath is likewise stored as given; nothing keeps it at or below SumAll, and
        /// negative counts are accepted.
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
