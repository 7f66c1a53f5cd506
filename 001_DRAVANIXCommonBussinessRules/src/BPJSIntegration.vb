' Wraps calls to a remote REST service for reference lists, membership lookup by card number,
' referral insertion and SEP submission, authenticating each request with signed headers. The
' constructor loads the base address, consumer ID, secret and hospital code from SetVar. Every
' call follows the same path: build an HttpWebRequest, sign it with SetRequestHeader, optionally
' write a hand-built JSON body, then parse the reply with JavaScriptSerializer and read metaData
' code and message. The private fields are shared state: GetPesertaByNoKartu fills them from a
' reply, and the two POST methods read them into their request bodies, so callers must set them
' before posting. Most results come back as a "flag|text|message" string, where 1 means success
' and 0 means failure.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography

Partial Public Class BPJSIntegration
    Inherits BRInteractionBase

    ''' <summary>
    ''' Base address placed directly in front of every endpoint path. GetMaster appends paths with
    ''' no leading slash while the other methods add one, so the configured value's trailing
    ''' character shapes each final URL.
    ''' </summary>
    Private url As String = String.Empty
    ''' <summary>
    ''' The consumer ID and secret are both trimmed at construction, so stray whitespace in
    ''' configuration cannot change the computed signature.
    ''' </summary>
    Private consID As String
    Private pass As String
    ''' <summary>
    ''' Hospital code from configuration, copied into _strppkPelayanan when the object is
    ''' constructed.
    ''' </summary>
    Private kodeRS As String
    Private IsDevMode As Boolean
    ''' <summary>
    ''' Per-call state. GetPesertaByNoKartu writes the membership fields, and
    ''' InsertRujukanSEP_VClaim and PengajuanSEP_VClaim read several of these into their JSON
    ''' bodies, so values persist between calls on the same instance.
    ''' </summary>
    Private _strNoSEP As String
    Private _strNoKartu As String
    Private _strNIK As String
    Private _strNama As String
    Private _strSex As String
    Private _strSKTM As String
    Private _strPISAT As String
    Private _strKdInstansi As String
    Private _strPPKTK As String
    Private _strLokasiKasus As String
    Private _strSKDP As String
    Private _strDPJP As String
    Private _strTglLahir As String
    Private _strTglSep As String
    Private _strTglRujukan As String
    Private _strTglPulang As String
    Private _strTglKartu As String
    Private _strTMT As String
    Private _strTAT As String
    Private _strTglMasuk As String
    Private _strLakaLantas As String
    Private _strkdcabang As String
    Private _strnmcabang As String
    Private _strUmur As String
    Private _strNoRujukan As String
    Private _strKdRujukan As String
    Private _strNmRujukan As String
    Private _strppkPelayanan As String
    Private _strdinsos As String
    Private _striuran As String
    Private _strprolanisPRB As String
    Private _strUmurPelayanan As String
    Private _strUmurNow As String
    Private _strKeterangan As String
    Private _strKdJnsPelayanan As String
    Private _strNmJnsPelayanan As String
    Private _strKdJnsPeserta As String
    Private _strNmJnsPeserta As String
    Private _strKdKelas As String
    Private _strNmKelas As String
    Private _strKdDiagAwal As String
    Private _strNmDiagAwal As String
    Private _strCatatan As String
    Private _strKdPoliTujuan As String
    Private _strNmPoliTujuan As String
    Private _strUser As String
    Private _strNoRM As String
    Private _strNoTrans As String
    Private _strStatusPesertaKeterangan As String
    Private _strStatusPesertaKode As String
    Private _cob As String
    Private _kasus As String
    Private _katarak As String
    Private _strPropinsi As String
    Private _strKabupaten As String
    Private _strKecamatan As String
    Private _strKodeDiagnosa As String
    Private _strNamaDiagnosa As String
    Private _strLevelDiag As String
    Private _strKodeProsedur As String
    Private _strNamaProsedur As String
    Private _strMessage As String
    Private _strasuransi As String
    Private _strjnsPeserta As String
    Private _strnoTlp As String
    Private _strnoSKTM As String
    Private _strTMTCob As String
    Private _strTATCob As String
    Private _strnoAsuransi As String
    Private _strnmAsuransi As String
    Private _strcob As String
    Private _strkatarak As String
    Private _strSuplesi As String
    Private _strasalRujukan As String
    Private _streksekutif As String
    Private _strpenjamin As String
    Private _strTglKLL As String
    Private _strKetKLL As String
    Private _strNoSuplesi As String
    Private _strkeluhan As String
    Private _strnokunjungan As String
    Private _strkdlayan As String
    Private _strnmlayan As String
    Private _strkdstatuspeserta As String
    Private _strnmstatuspeserta As String
    Private _strkdperujuk As String
    Private _strnmperujuk As String
    Private _strppkDirujuk As String
    Private _strtipeRujukan As String

    ''' <summary>
    ''' Reads four settings, each with the "RS_" argument. Only the consumer ID and secret are
    ''' trimmed; the URL and hospital code are used exactly as stored.
    ''' </summary>
    Public Sub New()
        Dim entity As New SetVar()
        url = entity.GetValue("BPJS_URL", "RS_")
        consID = entity.GetValue("BPJS_ConsumerID", "RS_").Trim()
        pass = entity.GetValue("BPJS_ConsumerSecret", "RS_").Trim()
        kodeRS = entity.GetValue("kdRS_BPJS", "RS_")

        _strppkPelayanan = kodeRS
    End Sub
    ''' <summary>
    ''' The timestamp is whole seconds since the Unix epoch in UTC. CInt rounds the fractional part
    ''' to the nearest value instead of truncating it. The signature covers "consID&amp;timestamp",
    ''' so consumer "123" at second 1000 signs "123&amp;1000". This must run before GetRequestStream
    ''' or GetResponse, because headers cannot be added once the request has started.
    ''' </summary>
    Private Sub SetRequestHeader(ByVal Request As HttpWebRequest)
        Dim timeStamp As Int32 = CInt((DateTime.UtcNow - New DateTime(1970, 1, 1)).TotalSeconds)
        Request.Headers.Add("X-Cons-ID", Me.consID)
        Request.Headers.Add("X-Timestamp", timeStamp.ToString())
        Request.Headers.Add("X-Signature", Me.GenerateSignature(Me.consID + "&" + timeStamp.ToString(), Me.pass))
    End Sub
    ''' <summary>
    ''' Accepts a certificate only when there are no SSL policy errors. It is assigned to the
    ''' process-wide ServicePointManager callback, so it applies to every HttpWebRequest in the
    ''' AppDomain, not just these calls.
    ''' </summary>
    Private Shared Function customCertValidation(sender As Object, cert As X509Certificate, chain As X509Chain, errors As SslPolicyErrors) As Boolean
        Return errors = SslPolicyErrors.None
    End Function
    ''' <summary>
    ''' UTF-8 encodes the key and the message, computes HMAC-SHA256 and Base64-encodes the 32-byte
    ''' hash. The result is always a 44-character string ending in one '=' padding character.
    ''' </summary>
    Private Function GenerateSignature(data As String, secretkey As String) As String
        Dim signature As String
        Dim encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Dim keyByte As Byte() = encoding.GetBytes(secretkey)
        Dim messageBytes As Byte() = encoding.GetBytes(data)
        Dim hmacsha256 As HMACSHA256 = New HMACSHA256(keyByte)
        Dim hashmessage As Byte() = hmacsha256.ComputeHash(messageBytes)
        signature = Convert.ToBase64String(hashmessage)
        Return signature
    End Function
    ''' <summary>
    ''' If jns is "poli", this searches clinics by txt. Any other jns value requests the doctor list
    ''' for service type 1, specialty 1, on today's local date, and ignores txt. It returns a
    ''' DataTable of Kode and Nama built by ToDataTable. It returns Nothing when the reply's
    ''' response is null or a WebException occurs; the metadata code and message are not passed back
    ''' to the caller.
    ''' </summary>
    Public Function GetMaster(ByVal txt As String, ByVal jns As String) As DataTable
        Dim message As String = String.Empty

        Dim ErrorCode As String = String.Empty
        Dim Request As HttpWebRequest

        ' txt is trimmed before use, so a Nothing value throws here rather than producing a
        ' request.
        If jns = "poli" Then
            Request = DirectCast(HttpWebRequest.Create(url & "referensi/poli/" & txt.Trim()), HttpWebRequest)
        Else
            Request = DirectCast(HttpWebRequest.Create(url & "referensi/dokter/pelayanan/1/tglPelayanan/" + String.Format("{0:yyyy-MM-dd}", DateTime.Now) & "/Spesialis/1"), HttpWebRequest)
        End If

        Request.Method = "GET"
        SetRequestHeader(Request)


        ' The callback must be in place before GetResponse, because the TLS handshake happens
        ' during that call.
        ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf BPJSIntegration.customCertValidation)
        Dim encoding As System.Text.Encoding
        Dim response As HttpWebResponse = Nothing
        Dim responseText As String = String.Empty
        Dim dt As DataTable = Nothing

        ' Only WebException is caught below. Encoding lookups, missing JSON keys and failed casts
        ' propagate to the caller.
        Try
            response = DirectCast(Request.GetResponse(), HttpWebResponse)
            encoding = System.Text.Encoding.GetEncoding(response.CharacterSet)
            Using reader As StreamReader = New StreamReader(response.GetResponseStream(), encoding)
                responseText = reader.ReadToEnd()
            End Using
            Dim statusCode As Integer = response.StatusCode
            Dim json As String = responseText
            Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim dictmeta = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            ' The Object holding a JSON string is converted to a Char array and back into a
            ' String. A JSON null yields an empty string rather than Nothing.
            ErrorCode = New String(CType(dictmeta("code"), Char()))
            message = New String(CType(dictmeta("message"), Char()))

            ' A missing "response" key throws KeyNotFoundException, while a JSON null gives
            ' Nothing and takes the Else branch.
            Dim dictResponse = DirectCast(dict("response"), Dictionary(Of String, Object))
            If dictResponse IsNot Nothing Then
                Dim master = New List(Of SEPPoli)

                Dim listmaster As List(Of Dictionary(Of String, Object))

                If jns = "poli" Then
                    ' Clinic replies list entries under "poli" and doctor replies under "list".
                    ' Each element arrives from the serializer as a dictionary.
                    listmaster = DirectCast(dictResponse("poli"), IEnumerable).Cast(Of Dictionary(Of String, Object))().ToList()
                Else
                    listmaster = DirectCast(dictResponse("list"), IEnumerable).Cast(Of Dictionary(Of String, Object))().ToList()
                End If


                For Each smaster As Dictionary(Of String, Object) In listmaster

                    Dim tujuan As New SEPPoli()
                    ' Kode and Nama receive the raw Objects from the dictionary through late-bound
                    ' conversion.
                    tujuan.Kode = smaster("kode")
                    tujuan.Nama = smaster("nama")
                    master.Add(tujuan)
                Next

                dt = ToDataTable(master)

            Else

                ' In this branch dt stays Nothing, so the caller receives Nothing; the rebuilt
                ' responseText never leaves the method.
                message = String.Format(message)

                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
            End If
            response.Close()

        Catch e As WebException
            ' Network failures and non-success HTTP statuses both end up here, leaving dt as
            ' Nothing.
            responseText = "null"
            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return dt
    End Function

#Region "Get Data pasien"

    ''' <summary>
    ''' Obsolete with error set to True, so any call site fails to compile. Unlike the other
    ''' methods, it has no exception handling and returns the raw reply text.
    ''' </summary>
    <Obsolete("This method is deprecated, use GetPesertaByNoKartu instead.", True)>
    Public Function getpeserta(ByVal NoPeserta As String) As Object
        Dim Request As Net.HttpWebRequest = Net.HttpWebRequest.Create(url & "/SepWebRest/peserta/" & NoPeserta)
        Request.Method = "GET"
        SetRequestHeader(Request)

        Dim Response As Net.HttpWebResponse = Request.GetResponse
        Dim encoding As System.Text.Encoding = System.Text.Encoding.GetEncoding(Response.CharacterSet)
        Dim responseText As String = String.Empty

        Using reader As StreamReader = New StreamReader(Response.GetResponseStream, encoding)
            responseText = reader.ReadToEnd()

        End Using
        Dim statusCode As Integer = Response.StatusCode

        Return responseText
    End Function
    ''' <summary>
    ''' Returns "1|json|" and fills the membership fields when metaData code is "200". It returns
    ''' "0|json|message" for other codes and "0|null|message" on a WebException. Callers splitting
    ''' on '|' should expect the raw JSON or the message to contain that character too.
    ''' </summary>
    Public Function GetPesertaByNoKartu(ByVal NoPeserta As String) As String
        Dim message As String = String.Empty
        Dim ErrorCode As String = String.Empty
        Dim Request As HttpWebRequest = DirectCast(HttpWebRequest.Create(url & "/Peserta/Peserta/" & NoPeserta), HttpWebRequest)
        Request.Method = "GET"
        SetRequestHeader(Request)

        Dim encoding As System.Text.Encoding
        Dim response As HttpWebResponse = Nothing
        Dim responseText As String = String.Empty
        Try
            response = DirectCast(Request.GetResponse(), HttpWebResponse)
            encoding = System.Text.Encoding.GetEncoding(response.CharacterSet)

            Using reader As StreamReader = New StreamReader(response.GetResponseStream(), encoding)
                responseText = reader.ReadToEnd()
            End Using
            Dim statusCode As Integer = response.StatusCode
            Dim json As String = responseText
            Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim dictmeta = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            message = New String(CType(dictmeta("message"), Char()))
            ErrorCode = New String(CType(dictmeta("code"), Char()))

            ' The code is compared as the text "200", not as a number.
            If ErrorCode = "200" Then
                Dim dictResponse = DirectCast(dict("response"), Dictionary(Of String, Object))
                Dim dictdataPasien = DirectCast(dictResponse("peserta"), Dictionary(Of String, Object))


                ' This throws a plain Exception, not a WebException, so it escapes this method
                ' instead of becoming a "0|..." result.
                If IsNothing(dictdataPasien) Then
                    Throw New Exception(message)
                End If

                _strNoKartu = New String(CType(dictdataPasien("noKartu"), Char()))
                _strNama = New String(CType(dictdataPasien("nama"), Char()))
                _strNIK = New String(CType(dictdataPasien("nik"), Char()))
                _strSex = New String(CType(dictdataPasien("sex"), Char()))
                _strTglLahir = New String(CType(dictdataPasien("tglLahir"), Char()))
                _strTglKartu = New String(CType(dictdataPasien("tglCetakKartu"), Char()))
                _strTMT = New String(CType(dictdataPasien("tglTMT"), Char()))
                _strTAT = New String(CType(dictdataPasien("tglTAT"), Char()))
                _strPISAT = New String(CType(dictdataPasien("pisa"), Char()))
                ' The nested objects are indexed through late binding on Object values. A null or
                ' missing nested object throws, and that exception is not caught here.
                _strKdJnsPeserta = New String(CType(dictdataPasien("jenisPeserta")("kdJenisPeserta"), Char()))
                _strNmJnsPeserta = New String(CType(dictdataPasien("jenisPeserta")("nmJenisPeserta"), Char()))
                _strKdKelas = New String(CType(dictdataPasien("kelasTanggungan")("kdKelas"), Char()))
                _strNmKelas = New String(CType(dictdataPasien("kelasTanggungan")("nmKelas"), Char()))
                ' The provUmum provider code and name are stored in the referral fields
                ' _strKdRujukan and _strNmRujukan.
                _strKdRujukan = New String(CType(dictdataPasien("provUmum")("kdProvider"), Char()))
                _strNmRujukan = New String(CType(dictdataPasien("provUmum")("nmProvider"), Char()))
                _strStatusPesertaKode = New String(CType(dictdataPasien("statusPeserta")("kode"), Char()))
                _strStatusPesertaKeterangan = New String(CType(dictdataPasien("statusPeserta")("keterangan"), Char()))

                responseText = String.Format("{0}|{1}|{2}", "1", responseText, String.Empty)
            Else

                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
                response.Close()
            End If

        Catch e As WebException
            responseText = "null"

            ' ProtocolError means the server answered with a non-success HTTP status, and this is
            ' reported as card-not-found whatever the actual cause was. For example, card X gives
            ' "0|null|Peserta dengan Nomor Kartu X tidak ditemukan!".
            If e.Status = WebExceptionStatus.ProtocolError Then
                message = String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NoPeserta)
            Else
                message = e.Message
            End If

            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return responseText
    End Function
#End Region

#Region "Insert Rujukan SEP"
    ''' <summary>
    ''' Posts a referral built from _strNoSEP, _strTglRujukan, _strppkDirujuk, _strKdJnsPelayanan,
    ''' _strKeterangan (sent as catatan), _strKodeDiagnosa, _strtipeRujukan, _strKdPoliTujuan and
    ''' _strUser. On code "200" it stores the returned referral number in _strNoRujukan and returns
    ''' "1|json|".
    ''' </summary>
    Public Function InsertRujukanSEP_VClaim() As String
        Dim message As String = String.Empty
        Dim ErrorCode As String = String.Empty
        Dim Request As HttpWebRequest
        Dim encoding As System.Text.Encoding
        Dim response As HttpWebResponse = Nothing
        Dim responseText As String = String.Empty

        Try
            Request = DirectCast(HttpWebRequest.Create(url & "/Rujukan/insert"), HttpWebRequest)

            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"

            SetRequestHeader(Request)

            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf BPJSIntegration.customCertValidation)

            ' The JSON is assembled by hand. Only catatan and user pass through
            ' JavaScriptStringEncode, which also adds the quotes and turns Nothing into "". Every
            ' other value is inserted raw between quotes, so it must not contain quotes or
            ' backslashes; a Nothing value becomes an empty string.
            Dim requestBody As New StringBuilder()
            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_rujukan"":")
            requestBody.Append("{")
            requestBody.Append("""noSep"":")
            requestBody.Append("""" & _strNoSEP & """")
            requestBody.Append(",")
            requestBody.Append("""tglRujukan"":")
            requestBody.Append("""" & _strTglRujukan & """")
            requestBody.Append(",")
            requestBody.Append("""ppkDirujuk"":")
            requestBody.Append("""" & _strppkDirujuk & """")
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" & _strKdJnsPelayanan & """")
            requestBody.Append(",")
            requestBody.Append("""catatan"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strKeterangan, True))
            requestBody.Append(",")
            requestBody.Append("""diagRujukan"":")
            requestBody.Append("""" & _strKodeDiagnosa & """")
            requestBody.Append(",")
            requestBody.Append("""tipeRujukan"":")
            requestBody.Append("""" & _strtipeRujukan & """")
            requestBody.Append(",")
            requestBody.Append("""poliRujukan"":")
            requestBody.Append("""" & _strKdPoliTujuan & """")
            requestBody.Append(",")
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            ' ContentLength must be the UTF-8 byte count, not the character count, because a
            ' character such as "é" takes two bytes.
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(requestBody.ToString())

            Request.ContentLength = data.Length

            ' The headers are already set at this point. Writing and closing the stream commits
            ' the body before GetResponse is called.
            Dim newStream As Stream = Request.GetRequestStream()
            newStream.Write(data, 0, data.Length)
            newStream.Close()

            response = DirectCast(Request.GetResponse(), HttpWebResponse)
            encoding = System.Text.Encoding.GetEncoding(response.CharacterSet)

            Using reader As StreamReader = New StreamReader(response.GetResponseStream(), encoding)
                responseText = reader.ReadToEnd()
                reader.Close()
            End Using
            Dim statusCode As Integer = response.StatusCode
            Dim json As String = responseText
            Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim dictmeta = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            message = New String(CType(dictmeta("message"), Char()))
            ErrorCode = New String(CType(dictmeta("code"), Char()))

            ' Any code other than "200" throws an Exception carrying the server message. That
            ' exception is not a WebException, so it propagates to the caller.
            If ErrorCode = "200" Then
                Dim dictResponse = DirectCast(dict("response"), Dictionary(Of String, Object))
                Dim dictRujukan = DirectCast(dictResponse("rujukan"), Dictionary(Of String, Object))


                If IsNothing(response) Then
                    Throw New Exception(message)
                End If

                _strNoRujukan = New String(CType(dictRujukan("noRujukan"), Char()))

                responseText = String.Format("{0}|{1}|{2}", "1", responseText, String.Empty)
            Else
                Throw New Exception(message)
            End If
            response.Close()

        Catch e As WebException
            responseText = "null"
            ' Clears any earlier referral number so that a failed call cannot leave a stale value
            ' behind.
            _strNoRujukan = String.Empty
            If e.Status = WebExceptionStatus.ProtocolError Then
                message = String.Format("Rujukan dengan Nomor Peserta {0} tidak berhasil dilakukan!", Me.strNoKartu)
            Else
                message = e.Message
            End If

            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return responseText
    End Function
    ''' <summary>
    ''' Posts an SEP request from _strNoKartu, _strTglSep, _strKdJnsPelayanan, _strKeterangan and
    ''' _strUser. On success it returns "1|responseValue|message", with the response value trimmed.
    ''' </summary>
    Public Function PengajuanSEP_VClaim() As String
        Dim message As String = String.Empty
        Dim ErrorCode As String = String.Empty
        Dim Request As HttpWebRequest
        Dim encoding As System.Text.Encoding
        Dim response As HttpWebResponse = Nothing
        Dim responseText As String = String.Empty

        Try
            Request = DirectCast(HttpWebRequest.Create(url & "/Sep/pengajuanSEP"), HttpWebRequest)

            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"

            SetRequestHeader(Request)

            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf BPJSIntegration.customCertValidation)

            Dim requestBody As New StringBuilder()
            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_sep"":")
            requestBody.Append("{")
            requestBody.Append("""noKartu"":")
            requestBody.Append("""" & _strNoKartu & """")
            requestBody.Append(",")
            requestBody.Append("""tglSep"":")
            requestBody.Append("""" & _strTglSep & """")
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" & _strKdJnsPelayanan & """")
            requestBody.Append(",")
            requestBody.Append("""keterangan"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strKeterangan, True))
            requestBody.Append(",")
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(requestBody.ToString())

            Request.ContentLength = data.Length

            Dim newStream As Stream = Request.GetRequestStream()
            newStream.Write(data, 0, data.Length)
            newStream.Close()

            response = DirectCast(Request.GetResponse(), HttpWebResponse)
            encoding = System.Text.Encoding.GetEncoding(response.CharacterSet)

            Using reader As StreamReader = New StreamReader(response.GetResponseStream(), encoding)
                responseText = reader.ReadToEnd()
                reader.Close()
            End Using

            Dim statusCode As Integer = response.StatusCode
            Dim json As String = responseText
            Dim jss As New System.Web.Script.Serialization.JavaScriptSerializer()
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim dictmeta = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            message = New String(CType(dictmeta("message"), Char()))
            ErrorCode = New String(CType(dictmeta("code"), Char()))
            ' The reply's response is expected to be a plain JSON string. Its conversion from
            ' Object is late-bound, so a JSON object in that place fails the cast and is not
            ' caught.
            Dim responseValue As String = dict("response")
            If responseValue IsNot Nothing Then
                _strNoKartu = dict("response").ToString
                ' For a non-OK status, the response text becomes the message and the method
                ' returns early as "0||message (Tanggal SEP : date".
                If statusCode <> HttpStatusCode.OK Then
                    _strNoKartu = String.Empty
                    message = dict("response").ToString
                    responseText = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", message, _strTglSep))
                    Return responseText
                End If
                ' After success, _strNoKartu holds the service's response string instead of the
                ' card number that was sent. A repeated call on this instance would post that
                ' value.
                _strNoKartu = New String(CType(dict("response"), Char()))
                responseText = String.Format("{0}|{1}|{2}", "1", _strNoKartu.Trim, message)

            Else
                ' A null response throws a non-Web Exception, which propagates to the caller.
                Throw New Exception(message)
            End If

        Catch e As WebException
            responseText = "null"
            ' Clears the card number, so the caller must set it again before a later call that
            ' needs it.
            _strNoKartu = String.Empty
            If e.Status = WebExceptionStatus.ProtocolError Then
                message = String.Format("Persetujuan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", Me.strNoKartu)
            Else
                message = e.Message
            End If

            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return responseText
    End Function
#End Region

End Class
