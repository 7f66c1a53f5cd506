/*
 * Holds one row of the vPatientConsultVisit view on top of the members inherited from vPatient.
 * Each private field backs a property tagged with its column name and data type. The only computed
 * member is RegistrationDateInString, which formats RegistrationDate with the DATE_FORMAT_1
 * constant. Unassigned strings stay null, the two flags false, and RegistrationDate is
 * DateTime.MinValue.
 */
using System;
using DRAVANIX.Medinfras.Data.Service;
namespace DRAVANIX.Valsazo.Data.Service
{
    [Serializable]
    [DRAVANIX.Data.Core.Dal.TableAttribute(Name = "vPatientConsultVisit")]
    public class vPatientConsultVisit : vPatient
    {
        #region Private Members, property prototype: TABLE COLUMN NAME
        /// <summary>
        /// RegistrationDate is a DateTime and RegistrationTime a string. They are stored separately
        /// and never merged here.
        /// </summary>
        private DateTime _RegistrationDate;
        private string _RegistrationTime;
        private string _RegistrationNo;
        private string _ServiceUnitCode;
        private string _ServiceUnitName;
        /// <summary>
        /// Codes and their display names are stored independently: ParamedicCode and Doctor,
        /// PayerCode and Payer, ServiceUnitCode and ServiceUnitName. Nothing keeps a name in step
        /// with its code.
        /// </summary>
        private string _ParamedicCode;
        private string _Doctor;
        private string _NoBukti;
        private string _NoPaket;
        private string _PayerCode;
        private string _Payer;
        private string _PhotoUrl;
        private bool _IsVoid;
        private bool _IsClosed;
        #endregion

        #region Public Property
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationDate", DataType = "DateTime")]
        public DateTime RegistrationDate
        {
            get { return this._RegistrationDate; }
            set { this._RegistrationDate = value; }
        }
        
        /// <summary>
        /// Computed on every read from the current RegistrationDate, so it changes whenever that
        /// property is set. Before any assignment it formats DateTime.MinValue rather than failing.
        /// It has no setter and no ColumnAttribute. DateTime.ToString with a format string uses the
        /// current culture for any culture-sensitive parts of the output.
        /// </summary>
        public String RegistrationDateInString
        {
            get { return this._RegistrationDate.ToString(Constant.ConstantDate.DATE_FORMAT_1); }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationTime", DataType = "String")]
        public string RegistrationTime
        {
            get { return this._RegistrationTime; }
            set { this._RegistrationTime = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "RegistrationNo", DataType = "String")]
        public string RegistrationNo
        {
            get { return this._RegistrationNo; }
            set { this._RegistrationNo = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceUnitCode", DataType = "String")]
        public string ServiceUnitCode
        {
            get { return this._ServiceUnitCode; }
            set { this._ServiceUnitCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ServiceUnitName", DataType = "String")]
        public string ServiceUnitName
        {
            get { return this._ServiceUnitName; }
            set { this._ServiceUnitName = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NoBukti", DataType = "String")]
        public string NoBukti
        {
            get { return this._NoBukti; }
            set { this._NoBukti = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "NoPaket", DataType = "String")]
        public string NoPaket
        {
            get { return this._NoPaket; }
            set { this._NoPaket = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "ParamedicCode", DataType = "String")]
        public string ParamedicCode
        {
            get { return this._ParamedicCode; }
            set { this._ParamedicCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Doctor", DataType = "String")]
        public string Doctor
        {
            get { return this._Doctor; }
            set { this._Doctor = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PayerCode", DataType = "String")]
        public string PayerCode
        {
            get { return this._PayerCode; }
            set { this._PayerCode = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "Payer", DataType = "String")]
        public string Payer
        {
            get { return this._Payer; }
            set { this._Payer = value; }
        }

        /// <summary>
        /// PhotoUrl is kept as a raw string and is neither checked nor resolved here.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "PhotoUrl", DataType = "String")]
        public string PhotoUrl
        {
            get { return this._PhotoUrl; }
            set { this._PhotoUrl = value; }
        }

        /// <summary>
        /// IsVoid and IsClosed are true bools with a Boolean DataType, unlike the int flags in
        /// vOutpatientTransaction.
        /// </summary>
        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsVoid", DataType = "Boolean")]
        public bool IsVoid
        {
            get { return this._IsVoid; }
            set { this._IsVoid = value; }
        }

        [DRAVANIX.Data.Core.Dal.ColumnAttribute(Name = "IsClosed", DataType = "Boolean")]
        public bool IsClosed
        {
            get { return this._IsClosed; }
            set { this._IsClosed = value; }
        }
        #endregion
    }
}
