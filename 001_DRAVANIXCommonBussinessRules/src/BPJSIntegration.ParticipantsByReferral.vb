Imports System
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Web.Script.Serialization

Partial Public Class BPJSIntegration
    Inherits BRInteractionBase

#Region "Properties"

#End Region

#Region "Get Peserta"

    ''' <summary>
    ''' Fetches a referral by its number and copies the referral, diagnosis, service, polyclinic,
    ''' provider and participant details into the class's _str fields, where later code reads them.
    ''' The result is a pipe-joined "flag|body|message" string. A metaData code of "200" gives
    ''' "1|&lt;raw JSON&gt;|". Any other code gives "0|&lt;raw JSON&gt;|&lt;service message&gt;". A
    ''' failed HTTP call gives "0|null|&lt;message&gt;".
    ''' </summary>
    Public Function GetPesertaVclaimByNoRujukan(ByVal Norujukan As String, faskes As Integer)

        Dim myHttpWebResponse As HttpWebResponse = Nothing
        Dim MyHttpWebRequest As HttpWebRequest

        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim IsSuccess As Boolean = False

        ' A faskes of 0 queries the plain Rujukan path. Any other value, such as 1 or 2, queries
        ' the Rujukan/RS path.
        If faskes = 0 Then
            MyHttpWebRequest = WebRequest.Create(url & "/Rujukan/" & Norujukan)
        Else
            MyHttpWebRequest = WebRequest.Create(url & "/Rujukan/RS/" & Norujukan)
        End If
        MyHttpWebRequest.Method = "GET"
        ' SetRequestHeader must run before GetResponse, because GetResponse is what sends the
        ' request.
        SetRequestHeader(MyHttpWebRequest)

        ' The callback is assigned to the shared ServicePointManager, so it governs every later
        ' HTTPS request in the process, not only this one.
        Net.ServicePointManager.ServerCertificateValidationCallback =
            New System.Net.Security.RemoteCertificateValidationCallback(AddressOf customCertValidation)
        Dim responseData As String = String.Empty

        Try

            ' An HTTP error status makes GetResponse throw a WebException, which the Catch below
            ' handles. The body is parsed only after a successful status.
            myHttpWebResponse = MyHttpWebRequest.GetResponse()
            Dim enc As Encoding = System.Text.Encoding.GetEncoding(myHttpWebResponse.CharacterSet)
            Using responseStream As StreamReader = New StreamReader(myHttpWebResponse.GetResponseStream(), enc)
                responseData = responseStream.ReadToEnd()
            End Using

            Dim tempStatus As Integer = myHttpWebResponse.StatusCode
            Dim json As String = responseData
            Dim jss As New JavaScriptSerializer()
            ' Each JSON object becomes a nested Dictionary(Of String, Object), which is why nested
            ' values below are reached by chained indexing. A missing key throws
            ' KeyNotFoundException, and the WebException handler does not catch it.
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)

            Dim metadata = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            ' CType turns the deserialized string into a Char array, and New String builds a
            ' string from it. A JSON null gives an empty string rather than Nothing.
            code = New String(CType(metadata("code"), Char()))
            message = New String(CType(metadata("message"), Char()))

            ' The service reports its own status in metaData.code, separately from the HTTP
            ' status. Only the exact string "200" counts as success here.
            If code = "200" Then


                Dim response = DirectCast(dict("response"), Dictionary(Of String, Object))

                Dim rujukan = DirectCast(response("rujukan"), Dictionary(Of String, Object))
                ' This is a plain Exception, not a WebException, so it leaves the method as an
                ' exception instead of becoming a "0|..." string.
                If IsNothing(rujukan) Then
                    Throw New Exception(message)
                End If

                'diagnosa
                _strKdDiagAwal = New String(CType(rujukan("diagnosa")("kode"), Char()))
                _strNmDiagAwal = New String(CType(rujukan("diagnosa")("nama"), Char()))
                ' The complaint and visit number sit directly on the rujukan object. Most
                ' participant data below sits one or two levels deeper, under peserta.
                _strkeluhan = New String(CType(rujukan("keluhan"), Char()))
                _strnokunjungan = New String(CType(rujukan("noKunjungan"), Char()))


                _strkdlayan = New String(CType(rujukan("pelayanan")("kode"), Char()))
                _strnmlayan = New String(CType(rujukan("pelayanan")("nama"), Char()))

                '' cob
                _strnmAsuransi = New String(CType(rujukan("peserta")("cob")("nmAsuransi"), Char()))
                _strnoAsuransi = New String(CType(rujukan("peserta")("cob")("noAsuransi"), Char()))
                _strTATCob = New String(CType(rujukan("peserta")("cob")("tglTAT"), Char()))
                _strTMTCob = New String(CType(rujukan("peserta")("cob")("tglTMT"), Char()))

                _strNmKelas = New String(CType(rujukan("peserta")("hakKelas")("keterangan"), Char()))
                _strKdKelas = New String(CType(rujukan("peserta")("hakKelas")("kode"), Char()))

                '' informasi
                _strdinsos = New String(CType(rujukan("peserta")("informasi")("dinsos"), Char()))
                _strnoSKTM = New String(CType(rujukan("peserta")("informasi")("noSKTM"), Char()))
                _strprolanisPRB = New String(CType(rujukan("peserta")("informasi")("prolanisPRB"), Char()))

                _strNmJnsPeserta = New String(CType(rujukan("peserta")("jenisPeserta")("keterangan"), Char()))
                _strKdJnsPeserta = New String(CType(rujukan("peserta")("jenisPeserta")("kode"), Char()))
                _strNoRM = New String(CType(rujukan("peserta")("mr")("noMR"), Char()))
                _strnoTlp = New String(CType(rujukan("peserta")("mr")("noTelepon"), Char()))


                _strNama = New String(CType(rujukan("peserta")("nama"), Char()))
                _strNIK = New String(CType(rujukan("peserta")("nik"), Char()))
                _strNoKartu = New String(CType(rujukan("peserta")("noKartu"), Char()))
                _strPISAT = New String(CType(rujukan("peserta")("pisa"), Char()))

                ' These two provider fields are assigned again from provPerujuk further down. When
                ' the method returns they hold the referring provider, not the provUmum values.
                _strKdRujukan = New String(CType(rujukan("peserta")("provUmum")("kdProvider"), Char()))
                _strNmRujukan = New String(CType(rujukan("peserta")("provUmum")("nmProvider"), Char()))

                _strSex = New String(CType(rujukan("peserta")("sex"), Char()))
                _strStatusPesertaKeterangan = New String(CType(rujukan("peserta")("statusPeserta")("keterangan"), Char()))
                _strStatusPesertaKode = New String(CType(rujukan("peserta")("statusPeserta")("kode"), Char()))
                _strTglKartu = New String(CType(rujukan("peserta")("tglCetakKartu"), Char()))
                _strTglLahir = New String(CType(rujukan("peserta")("tglLahir"), Char()))
                _strTAT = New String(CType(rujukan("peserta")("tglTAT"), Char()))
                _strTMT = New String(CType(rujukan("peserta")("tglTMT"), Char()))


                _strUmurPelayanan = New String(CType(rujukan("peserta")("umur")("umurSaatPelayanan"), Char()))
                _strUmurNow = New String(CType(rujukan("peserta")("umur")("umurSekarang"), Char()))

                _strKdPoliTujuan = New String(CType(rujukan("poliRujukan")("kode"), Char()))
                _strNmPoliTujuan = New String(CType(rujukan("poliRujukan")("nama"), Char()))

                ' This assignment replaces the provUmum values set above, and it is the one
                ' callers see.
                _strKdRujukan = New String(CType(rujukan("provPerujuk")("kode"), Char()))
                _strNmRujukan = New String(CType(rujukan("provPerujuk")("nama"), Char()))
                _strTglRujukan = New String(CType(rujukan("tglKunjungan"), Char()))


                ' On success the third segment is empty. Callers tell the outcomes apart by the
                ' leading flag, for example "1|{...}|" versus "0|{...}|<message>".
                responseData = String.Format("{0}|{1}|{2}", "1", responseData, String.Empty)
            Else
                responseData = String.Format("{0}|{1}|{2}", "0", responseData, message)
                myHttpWebResponse.Close()
            End If
            myHttpWebResponse.Close()

        Catch ex As WebException
            ' The raw body is replaced by the literal text "null", so on an HTTP or transport
            ' failure the middle segment carries no JSON.
            responseData = "null"

            ' ProtocolError means the server answered with an error status, such as 404. That case
            ' gets a fixed not-found text containing the requested number. Connection-level
            ' failures pass on the exception's own message.
            If ex.Status = System.Net.WebExceptionStatus.ProtocolError Then
                message = String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", Norujukan)
            Else
                message = ex.Message
            End If

            responseData = String.Format("{0}|{1}|{2}", "0", responseData, message)
        Finally
            ' The Finally block closes the response whether parsing succeeded or threw. The
            ' response is still Nothing when GetResponse itself failed, so the check avoids a null
            ' call.
            If Not IsNothing(myHttpWebResponse) Then
                myHttpWebResponse.Close()
            End If
        End Try
        Return responseData


    End Function


    ''' <summary>
    ''' Looks up a participant by national ID number and fills the identity, card, class, provider
    ''' and status fields. It returns the same "flag|body|message" format as
    ''' GetPesertaVclaimByNoRujukan.
    ''' </summary>
    Public Function GetPesertaByNIK(ByVal NIK As String)

        Dim myHttpWebResponse As HttpWebResponse = Nothing
        Dim MyHttpWebRequest As HttpWebRequest

        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim IsSuccess As Boolean = False

        ' No certificate callback is assigned here, so this request uses whatever
        ' ServicePointManager holds from earlier calls.
        MyHttpWebRequest = WebRequest.Create(url & "/peserta/peserta/nik/" & NIK)
        MyHttpWebRequest.Method = "GET"
        SetRequestHeader(MyHttpWebRequest)

        Dim responseData As String = String.Empty

        Try

            myHttpWebResponse = MyHttpWebRequest.GetResponse()
            Dim enc As Encoding = System.Text.Encoding.GetEncoding(myHttpWebResponse.CharacterSet)
            Using responseStream As StreamReader = New StreamReader(myHttpWebResponse.GetResponseStream(), enc)
                responseData = responseStream.ReadToEnd()
            End Using

            Dim tempStatus As Integer = myHttpWebResponse.StatusCode
            Dim json As String = responseData
            Dim jss As New JavaScriptSerializer()
            Dim dict = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim metadata = DirectCast(dict("metaData"), Dictionary(Of String, Object))
            message = New String(CType(metadata("message"), Char()))
            code = New String(CType(metadata("code"), Char()))

            ' Here the metaData code is never compared with "200". Success depends on whether
            ' response is present. A JSON null response returns "0|<body>|<message>" early, and
            ' the Finally block still closes the HTTP response.
            Dim response = DirectCast(dict("response"), Dictionary(Of String, Object))
            If IsNothing(response) Then
                responseData = String.Format("{0}|{1}|{2}", "0", responseData, message)
                Return responseData
            End If
            Dim peserta = DirectCast(response("peserta"), Dictionary(Of String, Object))

            ' This plain Exception bypasses the WebException handler, so a missing peserta reaches
            ' the caller as an exception.
            If IsNothing(peserta) Then
                Throw New Exception(message)
            End If

            _strNoKartu = New String(CType(peserta("noKartu"), Char()))
            _strNama = New String(CType(peserta("nama"), Char()))
            _strNIK = New String(CType(peserta("nik"), Char()))
            _strSex = New String(CType(peserta("sex"), Char()))
            _strTglLahir = New String(CType(peserta("tglLahir"), Char()))
            _strTglKartu = New String(CType(peserta("tglCetakKartu"), Char()))
            _strTMT = New String(CType(peserta("tglTMT"), Char()))
            _strTAT = New String(CType(peserta("tglTAT"), Char()))
            _strPISAT = New String(CType(peserta("pisa"), Char()))

            ' The NIK lookup's JSON uses different key names than the referral lookup, such as
            ' kdJenisPeserta and kelasTanggungan.kdKelas. The same fields are therefore filled
            ' from differently named keys.
            _strKdJnsPeserta = New String(CType(peserta("jenisPeserta")("kdJenisPeserta"), Char()))
            _strNmJnsPeserta = New String(CType(peserta("jenisPeserta")("nmJenisPeserta"), Char()))

            _strKdKelas = New String(CType(peserta("kelasTanggungan")("kdKelas"), Char()))
            _strNmKelas = New String(CType(peserta("kelasTanggungan")("nmKelas"), Char()))

            _strKdRujukan = New String(CType(peserta("provUmum")("kdProvider"), Char()))
            _strNmRujukan = New String(CType(peserta("provUmum")("nmProvider"), Char()))

            _strStatusPesertaKode = New String(CType(peserta("statusPeserta")("kode"), Char()))
            _strStatusPesertaKeterangan = New String(CType(peserta("statusPeserta")("keterangan"), Char()))

            ' The message segment is left empty on success, even when metaData carries a message.
            responseData = String.Format("{0}|{1}|{2}", "1", responseData, String.Empty)
            myHttpWebResponse.Close()

        Catch ex As WebException
            responseData = "null"

            ' Same split as in the referral lookup: an HTTP error status gets the fixed not-found
            ' text built from the NIK, and any other failure keeps the exception message.
            If ex.Status = System.Net.WebExceptionStatus.ProtocolError Then
                message = String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NIK)
            Else
                message = ex.Message
            End If

            responseData = String.Format("{0}|{1}|{2}", "0", responseData, message)
        Finally
            If Not IsNothing(myHttpWebResponse) Then
                myHttpWebResponse.Close()
            End If
        End Try
        Return responseData


    End Function

#End Region

End Class
