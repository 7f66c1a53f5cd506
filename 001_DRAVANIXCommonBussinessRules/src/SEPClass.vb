''' <summary>
''' Property-only classes for SEP-related data, with no logic beyond getters and setters. SEPResult
''' pairs an SEPMetaData, which holds a string code and message, with a response kept as a raw
''' string. RiwayatKunjungan holds one visit history row, and SEPPropinsi, SEPFaskes2, SEPPoli,
''' SEPFaskes and SEPDiagnosa each hold code/name or referral fields. SEPMetaData and SEPResult have
''' no access modifier, so they are Friend and usable only inside this assembly, while the rest are
''' Public.
''' </summary>
Class SEPMetaData
    ''' <summary>
    ''' Code is a String here, so numeric comparisons need a parse, unlike MetaData.code in
    ''' BPJSClass, which is an Integer.
    ''' </summary>
    Private m_code As String
    Private m_message As String

    Public Property code() As String
        Get
            Return m_code
        End Get
        Set(ByVal value As String)
            m_code = value
        End Set
    End Property

    Public Property message() As String
        Get
            Return m_message
        End Get
        Set(ByVal value As String)
            m_message = value
        End Set
    End Property

End Class

Class SEPResult
    Private m_metadata As SEPMetaData
    ''' <summary>
    ''' The response body stays an unparsed String; any structure inside it must be read by the
    ''' caller.
    ''' </summary>
    Private m_response As String

    Public Property metadata() As SEPMetaData
        Get
            Return m_metadata
        End Get
        Set(value As SEPMetaData)
            m_metadata = value
        End Set
    End Property

    Public Property response() As String
        Get
            Return m_response
        End Get
        Set(value As String)
            m_response = value
        End Set
    End Property

End Class

Public Class RiwayatKunjungan
    Private _noSEP As String
    ''' <summary>
    ''' tglSEP and tglPulang are DateTime value types, so an unset date reads as DateTime.MinValue
    ''' rather than Nothing and cannot be told apart from a real minimum date.
    ''' </summary>
    Private _tglSEP As DateTime
    Private _tglPulang As DateTime
    ''' <summary>
    ''' jnsPelayanan, kdPoli and the other fields are free strings with no checks, so empty or
    ''' Nothing values pass through unchanged.
    ''' </summary>
    Private _jnsPelayanan As String
    Private _kdPoli As String
    Private _nmPoli As String
    Private _kdDiagnosa As String
    Private _nmDiagnosa As String

    Public Property noSEP As String
        Get
            Return _noSEP
        End Get
        Set(value As String)
            _noSEP = value
        End Set
    End Property
    Public Property tglSEP As DateTime
        Get
            Return _tglSEP
        End Get
        Set(value As DateTime)
            _tglSEP = value
        End Set
    End Property
    Public Property tglPulang As DateTime
        Get
            Return _tglPulang
        End Get
        Set(value As DateTime)
            _tglPulang = value
        End Set
    End Property
    Public Property jnsPelayanan As String
        Get
            Return _jnsPelayanan
        End Get
        Set(value As String)
            _jnsPelayanan = value
        End Set
    End Property
    Public Property kdPoli As String
        Get
            Return _kdPoli
        End Get
        Set(value As String)
            _kdPoli = value
        End Set
    End Property
    Public Property nmPoli As String
        Get
            Return _nmPoli
        End Get
        Set(value As String)
            _nmPoli = value
        End Set
    End Property
    Public Property kdDiagnosa As String
        Get
            Return _kdDiagnosa
        End Get
        Set(value As String)
            _kdDiagnosa = value
        End Set
    End Property
    Public Property nmDiagnosa As String
        Get
            Return _nmDiagnosa
        End Get
        Set(value As String)
            _nmDiagnosa = value
        End Set
    End Property
End Class

Public Class SEPPropinsi
    Private _kodePropinsi As String
    Private _namaPropinsi As String

    Public Property KodePropinsi As String
        Get
            Return _kodePropinsi
        End Get
        Set(value As String)
            _kodePropinsi = value
        End Set
    End Property
    Public Property NamaPropinsi As String
        Get
            Return _namaPropinsi
        End Get
        Set(value As String)
            _namaPropinsi = value
        End Set
    End Property
End Class

Public Class SEPFaskes2
    Private _noRujukan As String
    ''' <summary>
    ''' TglRujukan is a String, not a DateTime as in RiwayatKunjungan, so no date parsing or
    ''' checking happens on assignment.
    ''' </summary>
    Private _tglRujukan As String
    ''' <summary>
    ''' ppkPerujuk keeps its lowercase public name, unlike the PascalCase names of its neighbouring
    ''' properties.
    ''' </summary>
    Private _ppkPerujuk As String
    Private _spesialis As String

    Public Property NoRujukan As String
        Get
            Return _noRujukan
        End Get
        Set(value As String)
            _noRujukan = value
        End Set
    End Property
    Public Property TglRujukan As String
        Get
            Return _tglRujukan
        End Get
        Set(value As String)
            _tglRujukan = value
        End Set
    End Property
    Public Property ppkPerujuk As String
        Get
            Return _ppkPerujuk
        End Get
        Set(value As String)
            _ppkPerujuk = value
        End Set
    End Property
    Public Property Spesialis As String
        Get
            Return _spesialis
        End Get
        Set(value As String)
            _spesialis = value
        End Set
    End Property
End Class

Public Class SEPPoli
    ''' <summary>
    ''' The public names Kode and Nama drop the "Poli" suffix that the backing fields keep.
    ''' </summary>
    Private _kodePoli As String
    Private _namaPoli As String

    Public Property Kode As String
        Get
            Return _kodePoli
        End Get
        Set(value As String)
            _kodePoli = value
        End Set
    End Property
    Public Property Nama As String
        Get
            Return _namaPoli
        End Get
        Set(value As String)
            _namaPoli = value
        End Set
    End Property
End Class

Public Class SEPFaskes
    ''' <summary>
    ''' A facility as a code/name pair; nothing links it to SEPFaskes2.
    ''' </summary>
    Private _kodeFaskes As String
    Private _namaFaskes As String

    Public Property KodeFaskes As String
        Get
            Return _kodeFaskes
        End Get
        Set(value As String)
            _kodeFaskes = value
        End Set
    End Property
    Public Property NamaFaskes As String
        Get
            Return _namaFaskes
        End Get
        Set(value As String)
            _namaFaskes = value
        End Set
    End Property
End Class

Public Class SEPDiagnosa
    ''' <summary>
    ''' A diagnosis as a code/name pair with the same shape as Diagnosa in BPJSClass, but with
    ''' PascalCase names, so the two cannot be assigned to each other directly.
    ''' </summary>
    Private _kodeDiagnosa As String
    Private _namaDiagnosa As String

    Public Property KodeDiagnosa As String
        Get
            Return _kodeDiagnosa
        End Get
        Set(value As String)
            _kodeDiagnosa = value
        End Set
    End Property
    Public Property NamaDiagnosa As String
        Get
            Return _namaDiagnosa
        End Get
        Set(value As String)
            _namaDiagnosa = value
        End Set
    End Property
End Class
