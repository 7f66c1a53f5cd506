Imports System.Net
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Web

Partial Public Class BPJSIntegration
    Inherits BRInteractionBase

#Region "Field"
#End Region

#Region "Business Process for BPJS Integration"

#Region "Rujukan"
    ''' <summary>
    ''' Fetches a referral by number, fills the referral and participant fields, and returns a
    ''' "flag|body|message" string. Unlike the integer-flag variant, it stores the referring
    ''' provider in its own _strkdperujuk/_strnmperujuk fields, so _strKdRujukan keeps the provUmum
    ''' values. It also puts the service message into the success result and substitutes a date when
    ''' the card print date is empty.
    ''' </summary>
    Public Function getRujukanByNoRujukan(ByVal NoRujukan As String, ByVal Faskes As String)
        ' No initial value is given. If GetResponse throws, the variable is still Nothing in
        ' Finally and the Close call is skipped.
        Dim hwrResponse As HttpWebResponse
        Dim hwrRequest As HttpWebRequest
        Dim strResponseMessage As String = String.Empty
        Dim strResponseStatus As String = String.Empty

        ' Faskes "1" selects the Rujukan path. Any other string, including "2" or "", selects the
        ' Rujukan/RS path.
        If Faskes = "1" Then
            hwrRequest = HttpWebRequest.Create(url + "Rujukan/" + NoRujukan)
        Else
            hwrRequest = HttpWebRequest.Create(url + "Rujukan/RS/" + NoRujukan)
        End If
        hwrRequest.Method = "GET"


        'set Header
        SetRequestHeader(hwrRequest)

        ' This assigns the same process-wide callback as the other lookups, so it stays in effect
        ' for later requests as well.
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.customCertValidation
        Dim strBody As String = String.Empty
        Try
            hwrResponse = hwrRequest.GetResponse()
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(hwrResponse.CharacterSet)
            Using srReader As New StreamReader(hwrResponse.GetResponseStream, enc)
                strBody = srReader.ReadToEnd
            End Using

            'Get JSON Response
            Dim strResult As String = strBody
            Dim ser As New JavaScriptSerializer()
            ' The metaData and response values are typed Object. Assigning them straight into
            ' Dictionary variables, as below, relies on implicit run-time conversion with Option
            ' Strict off, and so does the chained indexing.
            Dim dataResult As Dictionary(Of String, Object) = ser.Deserialize(Of Dictionary(Of String, Object))(strResult)

            'Get Metadata
            Dim dataMeta As Dictionary(Of String, Object) = dataResult("metaData")
            strResponseStatus = New String(dataMeta("code"))
            strResponseMessage = New String(dataMeta("message"))

            'Get Response
            If strResponseStatus <> "200" Then
                ' Any code other than "200" returns at once with the raw body and the service
                ' message. The Finally block still runs and closes the response.
                Return String.Format("{0}|{1}|{2}", "0", strBody, strResponseMessage)
            End If
            Dim dataResponse As Dictionary(Of String, Object) = dataResult("response")

            Dim dataRujukan As Dictionary(Of String, Object) = dataResponse("rujukan")
            If IsNothing(dataRujukan) Then
                ' This plain Exception is not caught by the WebException handler, so a missing
                ' rujukan reaches the caller as an exception.
                Throw New Exception(strResponseMessage)
            End If
            _strKdDiagAwal = New String(dataRujukan("diagnosa")("kode"))
            _strNmDiagAwal = New String(dataRujukan("diagnosa")("nama"))
            _strkeluhan = New String(dataRujukan("keluhan"))
            _strnokunjungan = New String(dataRujukan("noKunjungan"))
            _strkdlayan = New String(dataRujukan("pelayanan")("kode"))
            _strnmlayan = New String(dataRujukan("pelayanan")("nama"))
            _strnmAsuransi = New String(dataRujukan("peserta")("cob")("nmAsuransi"))
            _strnoAsuransi = New String(dataRujukan("peserta")("cob")("noAsuransi"))
            _strTATCob = New String(dataRujukan("peserta")("cob")("tglTAT"))
            _strTMTCob = New String(dataRujukan("peserta")("cob")("tglTMT"))
            _strNmKelas = New String(dataRujukan("peserta")("hakKelas")("keterangan"))
            _strKdKelas = New String(dataRujukan("peserta")("hakKelas")("kode"))
            _strdinsos = New String(dataRujukan("peserta")("informasi")("dinsos"))
            _strnoSKTM = New String(dataRujukan("peserta")("informasi")("noSKTM"))
            _strprolanisPRB = New String(dataRujukan("peserta")("informasi")("prolanisPRB"))
            _strNmJnsPeserta = New String(dataRujukan("peserta")("jenisPeserta")("keterangan"))
            _strKdJnsPeserta = New String(dataRujukan("peserta")("jenisPeserta")("kode"))
            _strnoTlp = New String(dataRujukan("peserta")("mr")("noTelepon"))
            _strNama = New String(dataRujukan("peserta")("nama"))
            _strNIK = New String(dataRujukan("peserta")("nik"))
            _strNoKartu = New String(dataRujukan("peserta")("noKartu"))
            _strPISAT = New String(dataRujukan("peserta")("pisa"))
            _strKdRujukan = New String(dataRujukan("peserta")("provUmum")("kdProvider"))
            _strNmRujukan = New String(dataRujukan("peserta")("provUmum")("nmProvider"))
            _strSex = New String(dataRujukan("peserta")("sex"))
            _strStatusPesertaKeterangan = New String(dataRujukan("peserta")("statusPeserta")("keterangan"))
            _strStatusPesertaKode = New String(dataRujukan("peserta")("statusPeserta")("kode"))
            _strTglKartu = New String(dataRujukan("peserta")("tglCetakKartu"))
            ' A JSON null or empty print date becomes "", because New String of Nothing is empty.
            ' The field then gets DateTime.Now, implicitly converted to text in the current
            ' culture's format.
            If _strTglKartu = "" Then
                _strTglKartu = DateTime.Now
            End If
            _strTglLahir = New String(dataRujukan("peserta")("tglLahir"))
            _strTAT = New String(dataRujukan("peserta")("tglTAT"))
            _strTMT = New String(dataRujukan("peserta")("tglTMT"))
            _strUmurPelayanan = New String(dataRujukan("peserta")("umur")("umurSaatPelayanan"))
            _strUmurNow = New String(dataRujukan("peserta")("umur")("umurSekarang"))
            _strKdPoliTujuan = New String(dataRujukan("poliRujukan")("kode"))
            _strNmPoliTujuan = New String(dataRujukan("poliRujukan")("nama"))
            ' Keeping the referring provider in separate fields leaves the provUmum provider in
            ' _strKdRujukan/_strNmRujukan intact.
            _strkdperujuk = New String(dataRujukan("provPerujuk")("kode"))
            _strnmperujuk = New String(dataRujukan("provPerujuk")("nama"))
            _strTglRujukan = New String(dataRujukan("tglKunjungan"))
            ' Unlike the integer-flag variant, the success string ends with the service message,
            ' for example "1|{...}|<message>".
            strBody = String.Format("{0}|{1}|{2}", "1", strBody, strResponseMessage)

            hwrResponse.Close()
        Catch ex As WebException
            ' On failure the JSON body is replaced by the literal "null", giving
            ' "0|null|<message>".
            strBody = "null"
            ' An HTTP error status gets a fixed not-found text naming the referral number. Other
            ' failures keep the exception's own message.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                strResponseMessage = String.Format("Data Rujukan dengan Nomor Rujukan {0} tidak ditemukan!", NoRujukan)
            Else
                strResponseMessage = ex.Message
            End If
            strBody = String.Format("{0}|{1}|{2}", "0", strBody, strResponseMessage)
        Finally
            If Not IsNothing(hwrResponse) Then
                hwrResponse.Close()
            End If
        End Try

        Return strBody
    End Function

    ''' <summary>
    ''' Looks up the referral for a participant card number. It keeps only the visit number, in
    ''' _strnokunjungan, so every other field keeps whatever an earlier call stored. The return
    ''' format is "flag|body|message".
    ''' </summary>
    Public Function getRujukanByNoPeserta(ByVal NoPeserta As String)
        Dim strResponseMessage As String = String.Empty
        Dim strResponseStatus As String = String.Empty
        Dim hwrRequest As HttpWebRequest = HttpWebRequest.Create(url + "Rujukan/Peserta/" + NoPeserta)
        hwrRequest.Method = "GET"

        'set Header
        SetRequestHeader(hwrRequest)

        'Get Response
        Dim hwrResponse As HttpWebResponse
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.customCertValidation
        Dim strBody As String = String.Empty
        Try
            hwrResponse = hwrRequest.GetResponse()
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(hwrResponse.CharacterSet)

            Using srReader As New StreamReader(hwrResponse.GetResponseStream, enc)
                strBody = srReader.ReadToEnd
            End Using

            'Get JSON Response
            Dim strResult As String = strBody
            Dim ser As New JavaScriptSerializer()
            Dim dataResult As Dictionary(Of String, Object) = ser.Deserialize(Of Dictionary(Of String, Object))(strResult)

            'Get Metadata
            Dim dataMeta As Dictionary(Of String, Object) = dataResult("metaData")

            strResponseStatus = New String(dataMeta("code"))
            strResponseMessage = New String(dataMeta("message"))

            'Get Response
            If strResponseStatus = "200" Then
                Dim dataResponse As Dictionary(Of String, Object) = dataResult("response")
                Dim dataRujukan As Dictionary(Of String, Object) = dataResponse("rujukan")
                If IsNothing(dataRujukan) Then
                    Throw New Exception(strResponseMessage)
                End If
                ' Only the visit number is copied. Callers that need other referral details must
                ' call getRujukanByNoRujukan.
                _strnokunjungan = New String(dataRujukan("noKunjungan"))
                strBody = String.Format("{0}|{1}|{2}", "1", strBody, strResponseMessage)
            Else
                strBody = String.Format("{0}|{1}|{2}", "0", strBody, strResponseMessage)
            End If

            hwrResponse.Close()

        Catch ex As WebException
            strBody = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' The fixed not-found text for an HTTP error status names the participant number.
                strResponseMessage = String.Format("Data Rujukan dengan Nomor Peserta {0} tidak ditemukan!", NoPeserta)
            Else
                strResponseMessage = ex.Message
            End If
            strBody = String.Format("{0}|{1}|{2}", "0", strBody, strResponseMessage)
        Finally
            If Not IsNothing(hwrResponse) Then
                hwrResponse.Close()
            End If
        End Try

        Return strBody
    End Function

#End Region

#Region "SEP"
    ''' <summary>
    ''' Fetches an issued SEP by number and fills the SEP and participant fields, returning
    ''' "1|&lt;body&gt;|" on success. A metaData code other than "200" throws a plain Exception,
    ''' which leaves the method uncaught. Only HTTP and transport failures come back as
    ''' "0|null|&lt;message&gt;".
    ''' </summary>
    Public Function GetPesertaVclaimByNoSEP(ByVal NoSEP As String) As String

        Dim strResponseMessage As String = String.Empty
        Dim strResponseStatus As String = String.Empty


        Dim hwrRequest As HttpWebRequest = HttpWebRequest.Create(url + "/SEP/" + NoSEP)
        hwrRequest.Method = "GET"

        SetRequestHeader(hwrRequest)

        Dim hwrResponse As HttpWebResponse
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf Me.customCertValidation
        Dim strBody As String = String.Empty
        Try
            hwrResponse = hwrRequest.GetResponse()
            Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding(hwrResponse.CharacterSet)

            Using srReader As New StreamReader(hwrResponse.GetResponseStream, enc)
                strBody = srReader.ReadToEnd
            End Using

            'Get JSON Response
            Dim strResult As String = strBody
            Dim ser As New JavaScriptSerializer()
            Dim dataResult As Dictionary(Of String, Object) = ser.Deserialize(Of Dictionary(Of String, Object))(strResult)

            'Get Metadata
            Dim dataMeta As Dictionary(Of String, Object) = dataResult("metaData")
            strResponseMessage = New String(dataMeta("message"))
            strResponseStatus = New String(dataMeta("code"))

            If strResponseStatus = "200" Then
                'Get Response
                Dim dataResponse As Dictionary(Of String, Object) = dataResult("response")
                ' The participant is a nested object under response. The SEP-level values below
                ' are read from response itself.
                Dim dataPeserta As Dictionary(Of String, Object) = dataResponse("peserta")
                If IsNothing(dataPeserta) Then
                    Throw New Exception(strResponseMessage)
                End If
                ' Several SEP values land in fields that other lookups use for other data. The
                ' diagnosis text goes to _strNmDiagAwal, kelasRawat to _strKdJnsPeserta, hakKelas
                ' to _strKdKelas and poli to _strNmPoliTujuan. Fields this method does not set
                ' keep their earlier values.
                _strCatatan = New String(dataResponse("catatan"))
                _strNmDiagAwal = New String(dataResponse("diagnosa"))
                _strNmJnsPelayanan = New String(dataResponse("jnsPelayanan"))
                _strKdJnsPeserta = New String(dataResponse("kelasRawat"))
                _strNoSEP = New String(dataResponse("noSep"))
                _strpenjamin = New String(dataResponse("penjamin"))
                _strasuransi = New String(dataPeserta("asuransi"))
                _strKdKelas = New String(dataPeserta("hakKelas"))
                _strNmJnsPeserta = New String(dataPeserta("jnsPeserta"))
                _strSex = New String(dataPeserta("kelamin"))
                _strNama = New String(dataPeserta("nama"))
                _strNoKartu = New String(dataPeserta("noKartu"))
                _strNoRM = New String(dataPeserta("noMr"))
                _strTglLahir = New String(dataPeserta("tglLahir"))
                _strNmPoliTujuan = New String(dataResponse("poli"))
                _streksekutif = New String(dataResponse("poliEksekutif"))
                _strTglSep = New String(dataResponse("tglSep"))

                strBody = String.Format("{0}|{1}|{2}", "1", strBody, String.Empty)
            Else
                ' Unlike the referral lookups, a non-"200" code is raised as an exception here.
                ' The Catch below handles only WebException, so this reaches the caller.
                Throw New Exception(strResponseMessage)
            End If

            hwrResponse.Close()
        Catch ex As WebException
            strBody = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' The fixed not-found text for an HTTP error status names the SEP number.
                strResponseMessage = String.Format("Peserta dengan Nomor Sep {0} tidak ditemukan!", NoSEP)
            Else
                strResponseMessage = ex.Message
            End If
            strBody = String.Format("{0}|{1}|{2}", "0", strBody, strResponseMessage)
        Finally
            If Not IsNothing(hwrResponse) Then
                hwrResponse.Close()
            End If
        End Try

        Return strBody
    End Function

#End Region

#End Region
End Class
