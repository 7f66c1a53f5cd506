/*
 * Holds one row of the vEmergencyCarePatientExamination view as a serializable object that extends
 * vRegistrationIGD. Each column gets one private backing field and one public read-write property.
 * Each property is tagged with a Column attribute that names its view column and gives a DataType
 * string. The getters and setters only read or write their own field, with no validation,
 * conversion or links between fields. Range checks or consistency between related columns
 * therefore have to happen in the code that fills or reads these objects. A new instance holds the
 * C# defaults until it is set: false for bool, 0 for decimal and int, null for string, and
 * DateTime.MinValue for DateTime.
 */
using DRAVANIX.Data.Core.Dal;
using System;

namespace DRAVANIX.Medinfras.Data.Service
{
    /// <summary>
    /// Serializable lets .NET serializers that work on fields include the private backing fields
    /// below by name, so renaming a field can stop previously serialized data from loading back
    /// into it.
    /// </summary>
    [Serializable]
    [Table(Name = "vEmergencyCarePatientExamination")]
    public class vEmergencyCarePatientExamination : vRegistrationIGD
    {
        /// <summary>
        /// Starts out false, so a row whose column is never assigned reads the same as an explicit
        /// false.
        /// </summary>
        private bool _IsSimpleInstruction;
        /// <summary>
        /// The Name string has to match the view column exactly, and the DataType text is a
        /// separate string that this class never compares with the C# property type, so keep the
        /// two in step when editing.
        /// </summary>
        [Column(Name = "IsSimpleInstruction", DataType = "Boolean")]
        public bool IsSimpleInstruction
        {
            get { return _IsSimpleInstruction; }
            set { _IsSimpleInstruction = value; }
        }

        /// <summary>
        /// String columns such as Anamnesis can hold null as well as empty text, so readers should
        /// handle both.
        /// </summary>
        private string _Anamnesis;
        [Column(Name = "Anamnesis", DataType = "String")]
        public string Anamnesis
        {
            get { return _Anamnesis; }
            set { _Anamnesis = value; }
        }

        /// <summary>
        /// Allergy and IsAllergy, further down, are two separate Boolean columns with their own
        /// fields, so setting one leaves the other unchanged.
        /// </summary>
        private bool _Allergy;
        [Column(Name = "Allergy", DataType = "Boolean")]
        public bool Allergy
        {
            get { return _Allergy; }
            set { _Allergy = value; }
        }

        /// <summary>
        /// The three GCS parts are strings rather than numbers, and this class computes no total,
        /// so any code that combines Eye, Motor and Verbal must first parse each value and deal
        /// with null or non-numeric text.
        /// </summary>
        private string _GCSEye;
        [Column(Name = "GCSEye", DataType = "String")]
        public string GCSEye
        {
            get { return _GCSEye; }
            set { _GCSEye = value; }
        }

        private string _GCSMotor;
        [Column(Name = "GCSMotor", DataType = "String")]
        public string GCSMotor
        {
            get { return _GCSMotor; }
            set { _GCSMotor = value; }
        }

        private string _GCSVerbal;
        [Column(Name = "GCSVerbal", DataType = "String")]
        public string GCSVerbal
        {
            get { return _GCSVerbal; }
            set { _GCSVerbal = value; }
        }

        /// <summary>
        /// Systole and Diastole default to 0, so inside this object an unrecorded pressure cannot
        /// be told apart from a stored zero.
        /// </summary>
        private decimal _Systole;
        [Column(Name = "Systole", DataType = "Decimal")]
        public decimal Systole
        {
            get { return _Systole; }
            set { _Systole = value; }
        }

        private decimal _Diastole;
        [Column(Name = "Diastole", DataType = "Decimal")]
        public decimal Diastole
        {
            get { return _Diastole; }
            set { _Diastole = value; }
        }

        /// <summary>
        /// The count is a decimal, while PulseQuality next to it is free text, so only this pulse
        /// value can be compared numerically without parsing.
        /// </summary>
        private decimal _PulseCount;
        [Column(Name = "PulseCount", DataType = "Decimal")]
        public decimal PulseCount
        {
            get { return _PulseCount; }
            set { _PulseCount = value; }
        }

        private string _PulseQuality;
        [Column(Name = "PulseQuality", DataType = "String")]
        public string PulseQuality
        {
            get { return _PulseQuality; }
            set { _PulseQuality = value; }
        }

        /// <summary>
        /// Stored as text, so no numeric rule is applied to capillary refill here.
        /// </summary>
        private string _CapillaryRefill;
        [Column(Name = "CapillaryRefill", DataType = "String")]
        public string CapillaryRefill
        {
            get { return _CapillaryRefill; }
            set { _CapillaryRefill = value; }
        }

        /// <summary>
        /// IsBreathing is independent of the respiration strings that follow, and nothing here
        /// clears them when it is false.
        /// </summary>
        private bool _IsBreathing;
        [Column(Name = "IsBreathing", DataType = "Boolean")]
        public bool IsBreathing
        {
            get { return _IsBreathing; }
            set { _IsBreathing = value; }
        }

        private string _RespirationMovement;
        [Column(Name = "RespirationMovement", DataType = "String")]
        public string RespirationMovement
        {
            get { return _RespirationMovement; }
            set { _RespirationMovement = value; }
        }

        private string _RespirationCondition;
        [Column(Name = "RespirationCondition", DataType = "String")]
        public string RespirationCondition
        {
            get { return _RespirationCondition; }
            set { _RespirationCondition = value; }
        }

        private string _RespirationMethod;
        [Column(Name = "RespirationMethod", DataType = "String")]
        public string RespirationMethod
        {
            get { return _RespirationMethod; }
            set { _RespirationMethod = value; }
        }

        /// <summary>
        /// A plain flag with no link to RespirationCondition or RespirationMethod.
        /// </summary>
        private bool _IsChestRetraction;
        [Column(Name = "IsChestRetraction", DataType = "Boolean")]
        public bool IsChestRetraction
        {
            get { return _IsChestRetraction; }
            set { _IsChestRetraction = value; }
        }

        /// <summary>
        /// Unlike PulseCount, the respiration rate is a string, so numeric comparisons need parsing
        /// first.
        /// </summary>
        private string _RespirationRate;
        [Column(Name = "RespirationRate", DataType = "String")]
        public string RespirationRate
        {
            get { return _RespirationRate; }
            set { _RespirationRate = value; }
        }

        /// <summary>
        /// The axillary, rectal and auricular temperatures each have their own field, and none is
        /// derived from another, so a reading taken at one site leaves the other two at 0.
        /// </summary>
        private decimal _AxillaryTemperature;
        [Column(Name = "AxillaryTemperature", DataType = "Decimal")]
        public decimal AxillaryTemperature
        {
            get { return _AxillaryTemperature; }
            set { _AxillaryTemperature = value; }
        }

        private decimal _RectalTemperature;
        [Column(Name = "RectalTemperature", DataType = "Decimal")]
        public decimal RectalTemperature
        {
            get { return _RectalTemperature; }
            set { _RectalTemperature = value; }
        }

        private decimal _AuricularTemperature;
        [Column(Name = "AuricularTemperature", DataType = "Decimal")]
        public decimal AuricularTemperature
        {
            get { return _AuricularTemperature; }
            set { _AuricularTemperature = value; }
        }

        /// <summary>
        /// Oxygen saturation is kept as a string, not a decimal, so a percent sign or blank passes
        /// through unchanged.
        /// </summary>
        private string _OxygenSaturation;
        [Column(Name = "OxygenSaturation", DataType = "String")]
        public string OxygenSaturation
        {
            get { return _OxygenSaturation; }
            set { _OxygenSaturation = value; }
        }

        /// <summary>
        /// The GDS score is a string, and no arithmetic is done on it here.
        /// </summary>
        private string _GDSScore;
        [Column(Name = "GDSScore", DataType = "String")]
        public string GDSScore
        {
            get { return _GDSScore; }
            set { _GDSScore = value; }
        }

        /// <summary>
        /// Height and Weight are independent decimals, and no derived figure is calculated from
        /// them in this class.
        /// </summary>
        private decimal _Height;
        [Column(Name = "Height", DataType = "Decimal")]
        public decimal Height
        {
            get { return _Height; }
            set { _Height = value; }
        }

        private decimal _Weight;
        [Column(Name = "Weight", DataType = "Decimal")]
        public decimal Weight
        {
            get { return _Weight; }
            set { _Weight = value; }
        }

        private string _LastMedicationNote;
        [Column(Name = "LastMedicationNote", DataType = "String")]
        public string LastMedicationNote
        {
            get { return _LastMedicationNote; }
            set { _LastMedicationNote = value; }
        }

        private string _GeneralCondition;
        [Column(Name = "GeneralCondition", DataType = "String")]
        public string GeneralCondition
        {
            get { return _GeneralCondition; }
            set { _GeneralCondition = value; }
        }

        /// <summary>
        /// Each pupil measurement and reaction is a separate string per side, and left and right
        /// values are never compared or copied between each other.
        /// </summary>
        private string _LeftPupilDiameter;
        [Column(Name = "LeftPupilDiameter", DataType = "String")]
        public string LeftPupilDiameter
        {
            get { return _LeftPupilDiameter; }
            set { _LeftPupilDiameter = value; }
        }

        private string _RightPupilDiameter;
        [Column(Name = "RightPupilDiameter", DataType = "String")]
        public string RightPupilDiameter
        {
            get { return _RightPupilDiameter; }
            set { _RightPupilDiameter = value; }
        }

        private string _LeftPupilRetraction;
        [Column(Name = "LeftPupilRetraction", DataType = "String")]
        public string LeftPupilRetraction
        {
            get { return _LeftPupilRetraction; }
            set { _LeftPupilRetraction = value; }
        }

        private string _RightPupilRetraction;
        [Column(Name = "RightPupilRetraction", DataType = "String")]
        public string RightPupilRetraction
        {
            get { return _RightPupilRetraction; }
            set { _RightPupilRetraction = value; }
        }

        /// <summary>
        /// The thoracic, abdomen, extremity, diagnosis and therapy notes are free text with no
        /// length limit applied by these setters.
        /// </summary>
        private string _ThoracalNote;
        [Column(Name = "ThoracalNote", DataType = "String")]
        public string ThoracalNote
        {
            get { return _ThoracalNote; }
            set { _ThoracalNote = value; }
        }

        private string _AbdomenNote;
        [Column(Name = "AbdomenNote", DataType = "String")]
        public string AbdomenNote
        {
            get { return _AbdomenNote; }
            set { _AbdomenNote = value; }
        }

        private string _ExtremityNote;
        [Column(Name = "ExtremityNote", DataType = "String")]
        public string ExtremityNote
        {
            get { return _ExtremityNote; }
            set { _ExtremityNote = value; }
        }

        private string _DiagnoseNote;
        [Column(Name = "DiagnoseNote", DataType = "String")]
        public string DiagnoseNote
        {
            get { return _DiagnoseNote; }
            set { _DiagnoseNote = value; }
        }

        private string _TherapyNote;
        [Column(Name = "TherapyNote", DataType = "String")]
        public string TherapyNote
        {
            get { return _TherapyNote; }
            set { _TherapyNote = value; }
        }

        /// <summary>
        /// Defaults to 0 like the other decimals, so an unset loss reads as no loss.
        /// </summary>
        private decimal _BloodVolumeLoss;
        [Column(Name = "BloodVolumeLoss", DataType = "Decimal")]
        public decimal BloodVolumeLoss
        {
            get { return _BloodVolumeLoss; }
            set { _BloodVolumeLoss = value; }
        }

        private bool _IsAllergy;
        [Column(Name = "IsAllergy", DataType = "Boolean")]
        public bool IsAllergy
        {
            get { return _IsAllergy; }
            set { _IsAllergy = value; }
        }

        /// <summary>
        /// Chronology is free text, and no date or time is parsed out of it here.
        /// </summary>
        private string _Chronology;
        [Column(Name = "Chronology", DataType = "String")]
        public string Chronology
        {
            get { return _Chronology; }
            set { _Chronology = value; }
        }

        /// <summary>
        /// The history flags from IsAsthma to IsLiverDisease are independent Booleans, and setting
        /// one never changes another.
        /// </summary>
        private bool _IsAsthma;
        [Column(Name = "IsAsthma", DataType = "Boolean")]
        public bool IsAsthma
        {
            get { return _IsAsthma; }
            set { _IsAsthma = value; }
        }

        private bool _IsDiabetes;
        [Column(Name = "IsDiabetes", DataType = "Boolean")]
        public bool IsDiabetes
        {
            get { return _IsDiabetes; }
            set { _IsDiabetes = value; }
        }

        private bool _IsHipertency;
        [Column(Name = "IsHipertency", DataType = "Boolean")]
        public bool IsHipertency
        {
            get { return _IsHipertency; }
            set { _IsHipertency = value; }
        }

        private bool _IsHeartAttack;
        [Column(Name = "IsHeartAttack", DataType = "Boolean")]
        public bool IsHeartAttack
        {
            get { return _IsHeartAttack; }
            set { _IsHeartAttack = value; }
        }

        private bool _IsStroke;
        [Column(Name = "IsStroke", DataType = "Boolean")]
        public bool IsStroke
        {
            get { return _IsStroke; }
            set { _IsStroke = value; }
        }

        private bool _IsKidneyDisease;
        [Column(Name = "IsKidneyDisease", DataType = "Boolean")]
        public bool IsKidneyDisease
        {
            get { return _IsKidneyDisease; }
            set { _IsKidneyDisease = value; }
        }

        private bool _IsLiverDisease;
        [Column(Name = "IsLiverDisease", DataType = "Boolean")]
        public bool IsLiverDisease
        {
            get { return _IsLiverDisease; }
            set { _IsLiverDisease = value; }
        }

        /// <summary>
        /// SurgeryHistory and SurgeryType are independent, and this class neither requires a type
        /// when the flag is true nor clears it when the flag is false.
        /// </summary>
        private bool _SurgeryHistory;
        [Column(Name = "SurgeryHistory", DataType = "Boolean")]
        public bool SurgeryHistory
        {
            get { return _SurgeryHistory; }
            set { _SurgeryHistory = value; }
        }

        private string _SurgeryType;
        [Column(Name = "SurgeryType", DataType = "String")]
        public string SurgeryType
        {
            get { return _SurgeryType; }
            set { _SurgeryType = value; }
        }

        /// <summary>
        /// Each device flag is its own column with no combined value.
        /// </summary>
        private bool _IsFalseTeeth;
        [Column(Name = "IsFalseTeeth", DataType = "Boolean")]
        public bool IsFalseTeeth
        {
            get { return _IsFalseTeeth; }
            set { _IsFalseTeeth = value; }
        }

        private bool _IsProsthesis;
        [Column(Name = "IsProsthesis", DataType = "Boolean")]
        public bool IsProsthesis
        {
            get { return _IsProsthesis; }
            set { _IsProsthesis = value; }
        }

        private bool _IsContactLense;
        [Column(Name = "IsContactLense", DataType = "Boolean")]
        public bool IsContactLense
        {
            get { return _IsContactLense; }
            set { _IsContactLense = value; }
        }

        /// <summary>
        /// The last meal time is stored as a string, not a DateTime, and it is neither parsed nor
        /// formatted here.
        /// </summary>
        private string _LastMealsTime;
        [Column(Name = "LastMealsTime", DataType = "String")]
        public string LastMealsTime
        {
            get { return _LastMealsTime; }
            set { _LastMealsTime = value; }
        }

        /// <summary>
        /// DateTime is a value type and cannot be null, so an unset disposition date reads as
        /// DateTime.MinValue rather than null.
        /// </summary>
        private DateTime _DispositionDate;
        [Column(Name = "DispositionDate", DataType = "DateTime")]
        public DateTime DispositionDate
        {
            get { return _DispositionDate; }
            set { _DispositionDate = value; }
        }

        /// <summary>
        /// The time of disposition is a separate string column, and nothing in this class joins it
        /// with DispositionDate, so callers must combine them themselves.
        /// </summary>
        private string _DispositionTime;
        [Column(Name = "DispositionTime", DataType = "String")]
        public string DispositionTime
        {
            get { return _DispositionTime; }
            set { _DispositionTime = value; }
        }

        /// <summary>
        /// Held as a string, and no lookup or validation against other data is done here.
        /// </summary>
        private string _DispositionPhysician;
        [Column(Name = "DispositionPhysician", DataType = "String")]
        public string DispositionPhysician
        {
            get { return _DispositionPhysician; }
            set { _DispositionPhysician = value; }
        }

        /// <summary>
        /// CaseTypeCode and CaseTypeName are stored separately, and this class does not keep the
        /// name matched to the code.
        /// </summary>
        private string _CaseTypeCode;
        [Column(Name = "CaseTypeCode", DataType = "String")]
        public string CaseTypeCode
        {
            get { return _CaseTypeCode; }
            set { _CaseTypeCode = value; }
        }

        private string _CaseTypeName;
        [Column(Name = "CaseTypeName", DataType = "String")]
        public string CaseTypeName
        {
            get { return _CaseTypeName; }
            set { _CaseTypeName = value; }
        }

        /// <summary>
        /// An Int32 whose unit this class does not fix; it defaults to 0, and the setter accepts
        /// any int, negative values included.
        /// </summary>
        private int _ResponseTime;
        [Column(Name = "ResponseTime", DataType = "Int32")]
        public int ResponseTime
        {
            get { return _ResponseTime; }
            set { _ResponseTime = value; }
        }
    }
}
