/*
 * Maps one row of the vWard source: a ward code and name, four code-and-name pairs for pharmacy
 * and logistic warehouses and locations, and an active flag. Each property is tied by its Column
 * attribute to the column of the same name.
 */
using System;
using DRAVANIX.Data.Core;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    [Serializable]
    [Table(Name = "vWard")]
    public class vWard
    {
        /// <summary>
        /// Strings start as null, so a code that is never loaded or set stays null rather than
        /// empty.
        /// </summary>
        private string _WardCode;

        [Column(Name = "WardCode", DataType = "String")]
        public string WardCode
        {
            get { return _WardCode; }
            set { _WardCode = value; }
        }

        private string _WardName;

        [Column(Name = "WardName", DataType = "String")]
        public string WardName
        {
            get { return _WardName; }
            set { _WardName = value; }
        }

        /// <summary>
        /// Each warehouse or location is carried as both a code and a display name. The class keeps
        /// no link between them, so setting one leaves the other unchanged.
        /// </summary>
        private string _PharmacyWarehouseCode;

        [Column(Name = "PharmacyWarehouseCode", DataType = "String")]
        public string PharmacyWarehouseCode
        {
            get { return _PharmacyWarehouseCode; }
            set { _PharmacyWarehouseCode = value; }
        }

        private string _PharmacyWarehouseName;

        [Column(Name = "PharmacyWarehouseName", DataType = "String")]
        public string PharmacyWarehouseName
        {
            get { return _PharmacyWarehouseName; }
            set { _PharmacyWarehouseName = value; }
        }

        private string _PharmacyLocationCode;

        [Column(Name = "PharmacyLocationCode", DataType = "String")]
        public string PharmacyLocationCode
        {
            get { return _PharmacyLocationCode; }
            set { _PharmacyLocationCode = value; }
        }

        private string _PharmacyLocationName;

        [Column(Name = "PharmacyLocationName", DataType = "String")]
        public string PharmacyLocationName
        {
            get { return _PharmacyLocationName; }
            set { _PharmacyLocationName = value; }
        }

        /// <summary>
        /// The logistic fields mirror the pharmacy fields one for one, so a ward row can name
        /// different warehouses and locations for each side.
        /// </summary>
        private string _LogisticWarehouseCode;

        [Column(Name = "LogisticWarehouseCode", DataType = "String")]
        public string LogisticWarehouseCode
        {
            get { return _LogisticWarehouseCode; }
            set { _LogisticWarehouseCode = value; }
        }

        private string _LogisticWarehouseName;

        [Column(Name = "LogisticWarehouseName", DataType = "String")]
        public string LogisticWarehouseName
        {
            get { return _LogisticWarehouseName; }
            set { _LogisticWarehouseName = value; }
        }
        private string _LogisticLocationCode;

        [Column(Name = "LogisticLocationCode", DataType = "String")]
        public string LogisticLocationCode
        {
            get { return _LogisticLocationCode; }
            set { _LogisticLocationCode = value; }
        }

        private string _LogisticLocationName;

        [Column(Name = "LogisticLocationName", DataType = "String")]
        public string LogisticLocationName
        {
            get { return _LogisticLocationName; }
            set { _LogisticLocationName = value; }
        }

        /// <summary>
        /// Reads as false until set, so an instance built in code rather than loaded reads as
        /// inactive.
        /// </summary>
        private bool _IsActive;

        [Column(Name = "IsActive", DataType = "Boolean")]
        public bool IsActive
        {
            get { return _IsActive; }
            set { _IsActive = value; }
        }
    }
}
