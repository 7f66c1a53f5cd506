/*
 * Holds one row of vGeneralLogisticServiceRealization as a plain record. Each private field backs
 * a public property, and each property's Column attribute pairs it with a column name and a type
 * string, while the Table attribute on the class names the source. The accessors only read and
 * write their field, with no checks, conversion or side effects. Whatever is assigned, including
 * null or empty strings, comes back unchanged. Value-typed members keep their C# defaults until
 * set: tglservice reads as DateTime.MinValue, cekstock as false, and faktor, harga and qtyservice
 * as 0.
 */
using System;
using DRAVANIX.Data.Core.Dal;
namespace DRAVANIX.Medinfras.Data.Service
{
	/// <summary>
	/// Serializable lets the .NET formatters copy this object through its private fields. Renaming
	/// or retyping a field therefore changes the serialized shape even when the public property
	/// stays the same.
	/// </summary>
	[Serializable]
	[Table(Name="vGeneralLogisticServiceRealization")]
	public class vGeneralLogisticServiceRealization
	{
		private string _noservice;
		/// <summary>
		/// The Column Name string is independent of the property name, so renaming noservice in
		/// code leaves this string as it is. The DataType string is not checked against the
		/// property type by the compiler, so changing one does not change the other.
		/// </summary>
		[Column(Name="noservice", DataType="String")]
		public string noservice
		{
			get
			{
				return _noservice;
			}
			set
			{
				_noservice=value;
			}
		}	
		
		/// <summary>
		/// DateTime is a value type, so this field can never hold null. A tglservice that was never
		/// assigned reads as DateTime.MinValue rather than as an empty value.
		/// </summary>
		private System.DateTime _tglservice;
		[Column(Name="tglservice", DataType="DateTime")]
		public System.DateTime tglservice
		{
			get
			{
				return _tglservice;
			}
			set
			{
				_tglservice=value;
			}
		}	
		
		private string _nobukti;
		[Column(Name="nobukti", DataType="String")]
		public string nobukti
		{
			get
			{
				return _nobukti;
			}
			set
			{
				_nobukti=value;
			}
		}	
		
		private string _nmgudang;
		[Column(Name="nmgudang", DataType="String")]
		public string nmgudang
		{
			get
			{
				return _nmgudang;
			}
			set
			{
				_nmgudang=value;
			}
		}	
		
		private string _Pemakai;
		[Column(Name="Pemakai", DataType="String")]
		public string Pemakai
		{
			get
			{
				return _Pemakai;
			}
			set
			{
				_Pemakai=value;
			}
		}	
		
		private string _ServiceName;
		[Column(Name="ServiceName", DataType="String")]
		public string ServiceName
		{
			get
			{
				return _ServiceName;
			}
			set
			{
				_ServiceName=value;
			}
		}	
		
		/// <summary>
		/// cekstock is a plain bool with no third state, and it reads false until something sets
		/// it.
		/// </summary>
		private bool _cekstock;
		[Column(Name="cekstock", DataType="Boolean")]
		public bool cekstock
		{
			get
			{
				return _cekstock;
			}
			set
			{
				_cekstock=value;
			}
		}	
		
		private string _kettindakan;
		[Column(Name="kettindakan", DataType="String")]
		public string kettindakan
		{
			get
			{
				return _kettindakan;
			}
			set
			{
				_kettindakan=value;
			}
		}	
		
		private string _Status;
		[Column(Name="Status", DataType="String")]
		public string Status
		{
			get
			{
				return _Status;
			}
			set
			{
				_Status=value;
			}
		}	
		
		private string _pelaksana;
		[Column(Name="pelaksana", DataType="String")]
		public string pelaksana
		{
			get
			{
				return _pelaksana;
			}
			set
			{
				_pelaksana=value;
			}
		}	
		
		private string _kdbarang;
		[Column(Name="kdbarang", DataType="String")]
		public string kdbarang
		{
			get
			{
				return _kdbarang;
			}
			set
			{
				_kdbarang=value;
			}
		}	
		
		private string _nmbarang;
		[Column(Name="nmbarang", DataType="String")]
		public string nmbarang
		{
			get
			{
				return _nmbarang;
			}
			set
			{
				_nmbarang=value;
			}
		}	
		
		private string _kdsatuan;
		[Column(Name="kdsatuan", DataType="String")]
		public string kdsatuan
		{
			get
			{
				return _kdsatuan;
			}
			set
			{
				_kdsatuan=value;
			}
		}	
		
		/// <summary>
		/// faktor, harga and qtyservice are all decimal, so arithmetic among them needs no cast and
		/// keeps exact decimal digits. For example, qtyservice 2.5 times harga 4000 gives 10000.0.
		/// </summary>
		private decimal _faktor;
		[Column(Name="faktor", DataType="Decimal")]
		public decimal faktor
		{
			get
			{
				return _faktor;
			}
			set
			{
				_faktor=value;
			}
		}	
		
		private decimal _harga;
		[Column(Name="harga", DataType="Decimal")]
		public decimal harga
		{
			get
			{
				return _harga;
			}
			set
			{
				_harga=value;
			}
		}	
		
		private decimal _qtyservice;
		[Column(Name="qtyservice", DataType="Decimal")]
		public decimal qtyservice
		{
			get
			{
				return _qtyservice;
			}
			set
			{
				_qtyservice=value;
			}
		}	
		
		/// <summary>
		/// updater is a free string with no format or length rule here; any value assigned is kept
		/// as given.
		/// </summary>
		private string _updater;
		[Column(Name="updater", DataType="String")]
		public string updater
		{
			get
			{
				return _updater;
			}
			set
			{
				_updater=value;
			}
		}	
		
		private string _kdjenis;
		[Column(Name="kdjenis", DataType="String")]
		public string kdjenis
		{
			get
			{
				return _kdjenis;
			}
			set
			{
				_kdjenis=value;
			}
		}	
		
		private string _nmjenis;
		[Column(Name="nmjenis", DataType="String")]
		public string nmjenis
		{
			get
			{
				return _nmjenis;
			}
			set
			{
				_nmjenis=value;
			}
		}	
		
		private string _kdbengkel;
		[Column(Name="kdbengkel", DataType="String")]
		public string kdbengkel
		{
			get
			{
				return _kdbengkel;
			}
			set
			{
				_kdbengkel=value;
			}
		}	
		
		private string _nmbengkel;
		[Column(Name="nmbengkel", DataType="String")]
		public string nmbengkel
		{
			get
			{
				return _nmbengkel;
			}
			set
			{
				_nmbengkel=value;
			}
		}	
		
		private string _keterangan;
		[Column(Name="keterangan", DataType="String")]
		public string keterangan
		{
			get
			{
				return _keterangan;
			}
			set
			{
				_keterangan=value;
			}
		}	
		
		/// <summary>
		/// satuan and kdsatuan are separate columns, and setting one does not touch the other.
		/// </summary>
		private string _satuan;
		[Column(Name="satuan", DataType="String")]
		public string satuan
		{
			get
			{
				return _satuan;
			}
			set
			{
				_satuan=value;
			}
		}	
		
	}
}
