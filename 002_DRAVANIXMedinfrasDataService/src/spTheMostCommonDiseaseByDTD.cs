/*
 * Holds one row shaped like spTheMostCommonDisease, with DTDNo and DTDName in place of
 * DiagnoseCode and DiagnoseName and with no WardName. The row is a StartDate/EndDate pair, two
 * strings and four Int32 counts, each behind a plain get/set property with a ColumnAttribute
 * giving its column name and type, and nothing is computed or checked.
 */
#region spTheMostCommonDiseaseByDTD
using System;
using System.Data.SqlClient;
using DRAVANIX.Data.Core.Dal;
using DRAVANIX.Medinfras.Data.Service;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable()]
    public class spTheMostCommonDiseaseByDTD
    {
        
        #region Properties
        /// <summary>
        /// Both dates default to DateTime.MinValue, and the end may be set before the start.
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
        /// <summary>
        /// DTDNo is a string, so leading zeros are kept and no numeric range applies.
        /// </summary>
        private string _DTDNo;
        [ColumnAttribute(Name ="DTDNo", DataType="String")]
        public string DTDNo 
        {
            get
            {
                return _DTDNo;
            }

            set
            {
                _DTDNo = value;
            }
        }
        private string _DTDName;
        [ColumnAttribute(Name ="DTDName", DataType="String")]
        public string DTDName 
        {
            get
            {
                return _DTDName;
            }

            set
            {
                _DTDName = value;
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
        /// SumAll is independent of SumOfMale and SumOfFemale: with those set to 10 and 12 it still
        /// holds 0 until a caller assigns 22 or any other value.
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
