/*
 * Extends vPatientBase with a patient's contact, identity, demographic, emergency-contact, family
 * and province details. Every member added here is a private field behind a get/set property that
 * reads or writes it directly, and each carries a Column attribute with a name and type string.
 * Nothing is validated, formatted or derived, so all values come back exactly as assigned. The
 * class-level Table attribute names vPatientBase, so code reading that attribute sees the same
 * source name as the base type's name while getting these extra members.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	/// <summary>
	/// Serializable is not inherited, and formatter serialization of a vPatient works only if
	/// vPatientBase is marked serializable too. The private fields declared here are part of the
	/// serialized data.
	/// </summary>
	[Serializable]
    [Table(Name = "vPatientBase")]
    public class vPatient : vPatientBase
    {
        /// <summary>
        /// GenderLabel is stored as plain text. It is not computed from any code value in this
        /// class.
        /// </summary>
        private string _GenderLabel;
        [Column(Name = "GenderLabel", DataType = "String")]
        public string GenderLabel
        {
            get
            {
                return _GenderLabel;
            }
            set
            {
                _GenderLabel = value;
            }
        }

        /// <summary>
        /// PhoneNo and MobileNo are two independent string columns. Neither is required, and
        /// neither falls back to the other.
        /// </summary>
        private string _PhoneNo;
        [Column(Name = "PhoneNo", DataType = "String")]
        public string PhoneNo
        {
            get
            {
                return _PhoneNo;
            }
            set
            {
                _PhoneNo = value;
            }
        }

        private string _MobileNo;
        [Column(Name = "MobileNo", DataType = "String")]
        public string MobileNo
        {
            get
            {
                return _MobileNo;
            }
            set
            {
                _MobileNo = value;
            }
        }

        private string _PlaceOfBirth;
        [Column(Name = "PlaceOfBirth", DataType = "String")]
        public string PlaceOfBirth
        {
            get
            {
                return _PlaceOfBirth;
            }
            set
            {
                _PlaceOfBirth = value;
            }
        }

        /// <summary>
        /// Photo holds text, not bytes, and the class neither loads nor decodes it.
        /// </summary>
        private string _Photo;
        [Column(Name = "Photo", DataType = "String")]
        public string Photo
        {
            get
            {
                return _Photo;
            }
            set
            {
                _Photo = value;
            }
        }

        /// <summary>
        /// Email is stored as given with no format check. A null, an empty string or a malformed
        /// value are all kept.
        /// </summary>
        private string _Email;
        [Column(Name = "Email", DataType = "String")]
        public string Email
        {
            get
            {
                return _Email;
            }
            set
            {
                _Email = value;
            }
        }

        /// <summary>
        /// IDCard is a string, so leading zeros are kept, which an integer column would drop.
        /// </summary>
        private string _IDCard;
        [Column(Name = "IDCard", DataType = "String")]
        public string IDCard
        {
            get
            {
                return _IDCard;
            }
            set
            {
                _IDCard = value;
            }
        }

        private string _Education;
        [Column(Name = "Education", DataType = "String")]
        public string Education
        {
            get
            {
                return _Education;
            }
            set
            {
                _Education = value;
            }
        }

        private string _Job;
        [Column(Name = "Job", DataType = "String")]
        public string Job
        {
            get
            {
                return _Job;
            }
            set
            {
                _Job = value;
            }
        }

        private string _Religion;
        [Column(Name = "Religion", DataType = "String")]
        public string Religion
        {
            get
            {
                return _Religion;
            }
            set
            {
                _Religion = value;
            }
        }

        private string _MaritalStatus;
        [Column(Name = "MaritalStatus", DataType = "String")]
        public string MaritalStatus
        {
            get
            {
                return _MaritalStatus;
            }
            set
            {
                _MaritalStatus = value;
            }
        }

        private string _BloodType;
        [Column(Name = "BloodType", DataType = "String")]
        public string BloodType
        {
            get
            {
                return _BloodType;
            }
            set
            {
                _BloodType = value;
            }
        }

        /// <summary>
        /// City, PostalCode, ProvinceCode and ProvinceName are separate columns, and setting one
        /// does not update the others.
        /// </summary>
        private string _City;
        [Column(Name = "City", DataType = "String")]
        public string City
        {
            get
            {
                return _City;
            }
            set
            {
                _City = value;
            }
        }

        /// <summary>
        /// PostalCode as a string keeps a value such as 01234 intact. Stored as an int, it would
        /// become 1234.
        /// </summary>
        private string _PostalCode;
        [Column(Name = "PostalCode", DataType = "String")]
        public string PostalCode
        {
            get
            {
                return _PostalCode;
            }
            set
            {
                _PostalCode = value;
            }
        }

        private string _Nationality;
        [Column(Name = "Nationality", DataType = "String")]
        public string Nationality
        {
            get
            {
                return _Nationality;
            }
            set
            {
                _Nationality = value;
            }
        }

        /// <summary>
        /// EmergencyContactName, EmergencyContactRelation, EmergencyContactAddr and
        /// EmergencyContactPhone are four independent strings. Any of them may be null while the
        /// others are set, because the class does not keep them together.
        /// </summary>
        private string _EmergencyContactName;
        [Column(Name = "EmergencyContactName", DataType = "String")]
        public string EmergencyContactName
        {
            get
            {
                return _EmergencyContactName;
            }
            set
            {
                _EmergencyContactName = value;
            }
        }

        private string _EmergencyContactRelation;
        [Column(Name = "EmergencyContactRelation", DataType = "String")]
        public string EmergencyContactRelation
        {
            get
            {
                return _EmergencyContactRelation;
            }
            set
            {
                _EmergencyContactRelation = value;
            }
        }

        private string _EmergencyContactAddr;
        [Column(Name = "EmergencyContactAddr", DataType = "String")]
        public string EmergencyContactAddr
        {
            get
            {
                return _EmergencyContactAddr;
            }
            set
            {
                _EmergencyContactAddr = value;
            }
        }

        private string _EmergencyContactPhone;
        [Column(Name = "EmergencyContactPhone", DataType = "String")]
        public string EmergencyContactPhone
        {
            get
            {
                return _EmergencyContactPhone;
            }
            set
            {
                _EmergencyContactPhone = value;
            }
        }

        /// <summary>
        /// FatherOrHusband and MotherOrWife each form a group of name, age and job. The groups are
        /// independent of each other and of MaritalStatus.
        /// </summary>
        private string _FatherOrHusband;
        [Column(Name = "FatherOrHusband", DataType = "String")]
        public string FatherOrHusband
        {
            get
            {
                return _FatherOrHusband;
            }
            set
            {
                _FatherOrHusband = value;
            }
        }

        /// <summary>
        /// FatherOrHusbandAge is an int, not a nullable int. An age that was never assigned reads
        /// as 0, the same as a recorded age of zero on this object.
        /// </summary>
        private int _FatherOrHusbandAge;
        [Column(Name = "FatherOrHusbandAge", DataType = "Int32")]
        public int FatherOrHusbandAge
        {
            get
            {
                return _FatherOrHusbandAge;
            }
            set
            {
                _FatherOrHusbandAge = value;
            }
        }

        private string _FatherOrHusbandJob;
        [Column(Name = "FatherOrHusbandJob", DataType = "String")]
        public string FatherOrHusbandJob
        {
            get
            {
                return _FatherOrHusbandJob;
            }
            set
            {
                _FatherOrHusbandJob = value;
            }
        }

        private string _MotherOrWife;
        [Column(Name = "MotherOrWife", DataType = "String")]
        public string MotherOrWife
        {
            get
            {
                return _MotherOrWife;
            }
            set
            {
                _MotherOrWife = value;
            }
        }

        /// <summary>
        /// MotherOrWifeAge has the same int type as FatherOrHusbandAge. It reads 0 until set, and
        /// no range check stops negative values.
        /// </summary>
        private int _MotherOrWifeAge;
        [Column(Name = "MotherOrWifeAge", DataType = "Int32")]
        public int MotherOrWifeAge
        {
            get
            {
                return _MotherOrWifeAge;
            }
            set
            {
                _MotherOrWifeAge = value;
            }
        }

        private string _MotherOrWifeJob;
        [Column(Name = "MotherOrWifeJob", DataType = "String")]
        public string MotherOrWifeJob
        {
            get
            {
                return _MotherOrWifeJob;
            }
            set
            {
                _MotherOrWifeJob = value;
            }
        }

        /// <summary>
        /// ProvinceCode and ProvinceName sit side by side but are not linked. Changing the code
        /// leaves the previous name in place until ProvinceName is set as well.
        /// </summary>
        private string _ProvinceCode;
        [Column(Name = "ProvinceCode", DataType = "String")]
        public string ProvinceCode
        {
            get
            {
                return _ProvinceCode;
            }
            set
            {
                _ProvinceCode = value;
            }
        }

        private string _ProvinceName;
        [Column(Name = "ProvinceName", DataType = "String")]
        public string ProvinceName
        {
            get
            {
                return _ProvinceName;
            }
            set
            {
                _ProvinceName = value;
            }
        }
    }
}
