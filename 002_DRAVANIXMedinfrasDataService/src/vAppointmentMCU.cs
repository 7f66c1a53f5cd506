/*
 * Carries one row of vAppointmentMCU, as named by its Table attribute. Each property is held in a
 * private field and tagged with a Column attribute of the same name and a DataType string matching
 * its type. The class has no logic of its own, so values are held exactly as set.
 */
using System;
using DRAVANIX.Data.Core.Dal;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serialization stores every private field, including IsVoid, so a deserialized copy keeps the
    /// same void state.
    /// </summary>
    [Serializable]
    [Table(Name = "vAppointmentMCU")]
    public class vAppointmentMCU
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
        /// This string is kept separately from AppointmentDate, and nothing here keeps the two in
        /// step. Setting one leaves the other unchanged.
        /// </summary>
        private string _AppointmentDateText;
        [Column(Name = "AppointmentDateText", DataType = "String")]
        public string AppointmentDateText
        {
            get { return _AppointmentDateText; }
            set { _AppointmentDateText = value; }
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
        /// DateOfBirth is non-nullable, so an unset value reads as DateTime.MinValue rather than
        /// null.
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
        /// IsVoid defaults to false. The class does no filtering of its own, so callers must check
        /// IsVoid themselves.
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
