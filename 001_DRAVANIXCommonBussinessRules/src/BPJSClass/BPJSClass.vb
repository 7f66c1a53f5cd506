' Plain data classes laid out as a nested response envelope. BPJSResp pairs a metaData, which
' holds a message and an integer code, with a response body. The Response body can carry a single
' Peserta, a single Rujukan in item, or an array of Rujukan in list next to start, limit and
' count. Peserta and Rujukan reuse the small code/name classes Prov, JenisPeserta,
' KelasTanggungan, Diagnosa and PoliRujukan. The only logic is in nmpeserta.
Imports DRAVANIX.Common.BussinessRules
Namespace Global.BPJSClass
    Public Class BPJSResp

        Public Property response As Response
        Public Property metaData As MetaData

    End Class

    Public Class MetaData

        Public Property message As String
        ''' <summary>
        ''' An Integer here, whereas SEPMetaData in SEPClass keeps its code as a String.
        ''' </summary>
        Public Property code As Integer

    End Class

    Public Class Response

        Public Property peserta As Peserta
        ''' <summary>
        ''' item holds one Rujukan, while list holds many; both are typed the same way.
        ''' </summary>
        Public Property item As Rujukan
        Public Property start As Integer
        Public Property limit As Integer
        Public Property count As Integer
        Public Property list As Rujukan()

    End Class

    Public Class Peserta

        Public Property noKartu As String
        Public Property nik As String
        Public Property nama As String
        Public Property pisa As String
        Public Property sex As String
        Public Property tglLahir As String
        Public Property tglCetakKartu As String
        Public Property provUmum As Prov
        Public Property jenisPeserta As JenisPeserta
        Public Property kelasTanggungan As KelasTanggungan

    End Class

    Public Class Prov

        Public Property kdProvider As String
        Public Property nmProvider As String
        Public Property kdCabang As String
        Public Property nmCabang As String

    End Class

    Public Class JenisPeserta

        Public Property kdJenisPeserta As String
        Public Property nmJenisPeserta As String

    End Class

    Public Class KelasTanggungan

        Public Property kdKelas As String
        Public Property nmKelas As String

    End Class

    Public Class Diagnosa

        Public Property kdDiag As String
        Public Property nmDiag As String

    End Class

    Public Class PoliRujukan

        Public Property kdPoli As String
        Public Property nmPoli As String

    End Class

    Public Class Rujukan

        Public Property noKunjungan As String
        Public Property tglKunjungan As String
        ''' <summary>
        ''' Both provKunjungan and provRujukan reuse Prov, so a provider and its branch come as two
        ''' code/name pairs in each.
        ''' </summary>
        Public Property provKunjungan As Prov
        Public Property peserta As Peserta
        Public Property keluhan As String
        Public Property diagnosa As Diagnosa

        ''' <summary>
        ''' Forwards to peserta.nama rather than keeping its own field, so both the getter and the
        ''' setter throw NullReferenceException while peserta is Nothing; assign peserta first.
        ''' </summary>
        Public Property nmpeserta As String
            Get
                Return peserta.nama
            End Get
            Set(value As String)
                peserta.nama = value
            End Set
        End Property

        Public Property catatan As String
        Public Property pemFisikLain As String
        Public Property provRujukan As Prov
        Public Property poliRujukan As PoliRujukan

    End Class
End Namespace
