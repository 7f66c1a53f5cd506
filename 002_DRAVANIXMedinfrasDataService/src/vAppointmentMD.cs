/*
 * Carries one row of vAppointmentMD, as named by its Table attribute, with the same
 * field-and-Column pattern as vAppointmentMCU. It adds two strings, AppointmentTime and
 * MedicalDiagnosticUnit. There is no logic beyond storing and returning each value as set.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serialization stores all private fields, including both strings that vAppointmentMCU lacks.
    /// </summary>
    [Serializable]
    [Table(Name = "vAppointmentMD")]
    public class vAppointmentMD
    {
        private string _AppointmentNo;
        [Column(Name = "AppointmentNo", DataType = "String")]
        public string AppointmentNo
        {
            get { return _AppointmentNo; }
            set { _AppointmentNo = value; }
        }

        private DateTime _AppointmentDate;
        [Column(Name = "AppointmentDate", DataType = "DateTime")]
        public DateTime AppointmentDate
        {
            get { return _AppointmentDate; }
            set { _AppointmentDate = value; }
        }

        /// <summary>
        /// This string is independent of AppointmentDate, and setting either one does not update
        /// the other.
        /// </summary>
        private string _AppointmentDateText;
        [Column(Name = "AppointmentDateText", DataType = "String")]
        public string AppointmentDateText
        {
            get { return _AppointmentDateText; }
            set { _AppointmentDateText = value; }
        }

        /// <summary>
        /// The time is held as its own string. The time-of-day part of AppointmentDate is not
        /// derived from it, and it is not parsed or validated here.
        /// </summary>
        private string _AppointmentTime;
        [Column(Name = "AppointmentTime", DataType = "String")]
        public string AppointmentTime
        {
            get { return _AppointmentTime; }
            set { _AppointmentTime = value; }
        }

        private string _MedicalNo;
        [Column(Name = "MedicalNo", DataType = "String")]
        public string MedicalNo
        {
            get { return _MedicalNo; }
            set { _MedicalNo = value; }
        }

        private string _FirstName;
        [Column(Name = "FirstName", DataType = "String")]
        public string FirstName
        {
            get { return _FirstName; }
            set { _FirstName = value; }
        }

        private string _LastName;
        [Column(Name = "LastName", DataType = "String")]
        public string LastName
        {
            get { return _LastName; }
            set { _LastName = value; }
        }

        private string _Gender;
        [Column(Name = "Gender", DataType = "String")]
        public string Gender
        {
            get { return _Gender; }
            set { _Gender = value; }
        }

        /// <summary>
        /// DateOfBirth is non-nullable, so an unset value reads as DateTime.MinValue.
        /// </summary>
        private DateTime _DateOfBirth;
        [Column(Name = "DateOfBirth", DataType = "DateTime")]
        public DateTime DateOfBirth
        {
            get { return _DateOfBirth; }
            set { _DateOfBirth = value; }
        }

        private string _Telephone;
        [Column(Name = "Telephone", DataType = "String")]
        public string Telephone
        {
            get { return _Telephone; }
            set { _Telephone = value; }
        }

        private string _MobilePhone;
        [Column(Name = "MobilePhone", DataType = "String")]
        public string MobilePhone
        {
            get { return _MobilePhone; }
            set { _MobilePhone = value; }
        }

        /// <summary>
        /// This is a plain string with no lookup or validation, and it defaults to null when unset.
        /// </summary>
        private string _MedicalDiagnosticUnit;
        [Column(Name = "MedicalDiagnosticUnit", DataType = "String")]
        public string MedicalDiagnosticUnit
        {
            get { return _MedicalDiagnosticUnit; }
            set { _MedicalDiagnosticUnit = value; }
        }
        
        /// <summary>
        /// IsVoid defaults to false. Void rows are not excluded by this class, so callers must
        /// check the flag.
        /// </summary>
        private bool _IsVoid;
        [Column(Name = "IsVoid", DataType = "Boolean")]
        public bool IsVoid
        {
            get { return _IsVoid; }
            set { _IsVoid = value; }
        }
    }
}
