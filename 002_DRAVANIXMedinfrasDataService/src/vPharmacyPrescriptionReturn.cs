/*
 * Holds one line of vPharmacyPrescriptionReturn. A line has a return document with facility,
 * number, date and approval flag, the prescription it refers to, and the returned item with its
 * quantity, unit, sales price and amount. Each property is a plain field-backed get/set tied to a
 * column by its Column attribute, and no member computes anything from the others.
 */
using System;

using DRAVANIX.Medinfras.Data.Service;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    #region vPharmacyPrescriptionReturn
    [Serializable]
    [Table(Name = "vPharmacyPrescriptionReturn")]
    public class vPharmacyPrescriptionReturn
    {
        private string _FacilityCode;
        private string _Facility;
        private string _PrescriptionReturnNo;
        /// <summary>
        /// Defaults to DateTime.MinValue, and IsApproved defaults to false, so a new instance reads
        /// as unapproved with no real date.
        /// </summary>
        private DateTime _PrescriptionReturnDate;
        /// <summary>
        /// A separate column that the class never derives from PrescriptionReturnDate, so the two
        /// agree only if the source supplies matching values.
        /// </summary>
        private string _PrescriptionReturnDateText;
        private bool _IsApproved;
        /// <summary>
        /// Kept as a plain string next to PrescriptionReturnNo, and the class does not check that
        /// it matches any prescription.
        /// </summary>
        private string _PrescriptionNo;
        private string _ItemCode;
        private string _ItemName;
        /// <summary>
        /// ReturnQty, SalesPrice and Amount are all double, so amounts here carry binary
        /// floating-point rounding, unlike the decimal prices in the production and consumption
        /// rows.
        /// </summary>
        private double _ReturnQty;
        private string _ItemUnit;
        private double _SalesPrice;
        /// <summary>
        /// Amount is stored, not computed: unlike LineAmount and TotalComponentPrice, setting
        /// ReturnQty or SalesPrice leaves it unchanged. For example, ReturnQty 2 and SalesPrice
        /// 7500 do not by themselves make Amount 15000; it stays at whatever was assigned, or 0 by
        /// default.
        /// </summary>
        private double _Amount;

        [Column(Name = "FacilityCode", DataType = "String")]
        public string FacilityCode
        {
            set
            {
                _FacilityCode = value;
            }
            get
            {
                return _FacilityCode;
            }
        }
        [Column(Name = "Facility", DataType = "String")]
        public string Facility
        {
            set
            {
                _Facility = value;
            }
            get
            {
                return _Facility;
            }
        }
        [Column(Name = "PrescriptionReturnNo", DataType = "String")]
        public string PrescriptionReturnNo
        {
            set
            {
                _PrescriptionReturnNo = value;
            }
            get
            {
                return _PrescriptionReturnNo;
            }
        }
        [Column(Name = "PrescriptionReturnDate", DataType = "DateTime")]
        public DateTime PrescriptionReturnDate
        {
            set
            {
                _PrescriptionReturnDate = value;
            }
            get
            {
                return _PrescriptionReturnDate;
            }
        }
        [Column(Name = "PrescriptionReturnDateText", DataType = "String")]
        public string PrescriptionReturnDateText
        {
            set
            {
                _PrescriptionReturnDateText = value;
            }
            get
            {
                return _PrescriptionReturnDateText;
            }
        }
        [Column(Name = "IsApproved", DataType = "Boolean")]
        public bool IsApproved
        {
            set
            {
                _IsApproved = value;
            }
            get
            {
                return _IsApproved;
            }
        }
        [Column(Name = "PrescriptionNo", DataType = "String")]
        public string PrescriptionNo
        {
            set
            {
                _PrescriptionNo = value;
            }
            get
            {
                return _PrescriptionNo;
            }
        }
        [Column(Name = "ItemCode", DataType = "String")]
        public string ItemCode
        {
            set
            {
                _ItemCode = value;
            }
            get
            {
                return _ItemCode;
            }
        }
        [Column(Name = "ItemName", DataType = "String")]
        public string ItemName
        {
            set
            {
                _ItemName = value;
            }
            get
            {
                return _ItemName;
            }
        }
        [Column(Name = "ReturnQty", DataType = "Double")]
        public double ReturnQty
        {
            set
            {
                _ReturnQty = value;
            }
            get
            {
                return _ReturnQty;
            }
        }
        [Column(Name = "ItemUnit", DataType = "String")]
        public string ItemUnit
        {
            set
            {
                _ItemUnit = value;
            }
            get
            {
                return _ItemUnit;
            }
        }
        [Column(Name = "SalesPrice", DataType = "Double")]
        public double SalesPrice
        {
            set
            {
                _SalesPrice = value;
            }
            get
            {
                return _SalesPrice;
            }
        }
        [Column(Name = "Amount", DataType = "Double")]
        public double Amount
        {
            set
            {
                _Amount = value;
            }
            get
            {
                return _Amount;
            }
        }
    }
    #endregion
}
