Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Web

Partial Public Class BPJSIntegration
    Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

    'Peserta


    'VCLAIM BARU 

    'VCLAIM BARU 



#Region "Create SEP"
    ''' <summary>
    ''' Looks up the participant behind an SEP number with a GET and copies the participant block
    ''' into the class fields. It returns "flag|payload|message": "1|&lt;raw JSON&gt;|" on success,
    ''' or "0|null|&lt;message&gt;" on a transport or HTTP error. A non-200 metaData code or a
    ''' missing peserta block raises a plain Exception. The WebException handler does not catch it,
    ''' so it reaches the caller, while Finally still closes the response.
    ''' </summary>
    Public Function GetPesertaByNoSEP(ByVal NoSEP As String) As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty

        ' NoSEP is appended to the path exactly as given, without URL encoding, so it must already
        ' be a value that is valid inside a URL path.
        Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/SEP/" & NoSEP), HttpWebRequest)

        request.Method = "GET"
        ' SetRequestHeader adds the service headers to the request; it has to run before
        ' GetResponse, because headers can no longer be changed once the request has been sent.
        SetRequestHeader(request)
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer

            ' GetResponse raises a WebException for error statuses such as 404 or 500, which
            ' routes those cases into the Catch below instead of through the metaData checks.
            response = CType(request.GetResponse(), HttpWebResponse)
            ' The reader decodes with the charset the server declared in its Content-Type header
            ' rather than assuming UTF-8.
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)

            Using sr As New StreamReader(response.GetResponseStream(), responseEncoding)
                result = sr.ReadToEnd()
            End Using
            ' The HTTP status is recorded, but this method decides success or failure from
            ' metaData.code below, not from this value.
            status = response.StatusCode

            Dim jsonData As String = result
            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
            ' JavaScriptSerializer turns every JSON object into a Dictionary(Of String, Object),
            ' which is why each nested level is reached by casting to that type; a missing key
            ' raises KeyNotFoundException, which is not a WebException and so escapes to the
            ' caller.
            Dim dict As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(jsonData)
            Dim metadata As Dictionary(Of String, Object) = CType(dict("metaData"), Dictionary(Of String, Object))
            Dim data As Dictionary(Of String, Object)

            ' Each text value is converted to a Char array and back into a new String; a JSON null
            ' becomes Nothing, and New String over a null Char array yields an empty string, so
            ' absent values end up stored as "" rather than Nothing.
            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            ' The code is compared as text, so only "200" passes; any other value, including
            ' "201", goes to the Else branch and throws with the server's message.
            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("peserta"), Dictionary(Of String, Object))

                If IsNothing(data) Then
                    Throw New Exception(Message)
                End If

                ' These fields are state shared across the class: GenerateSEP later sends
                ' _strNoKartu, _strKdKelas and _strKdRujukan (taken here from
                ' provUmum.kdProvider), so running this lookup first supplies them unless the
                ' caller sets them some other way.
                _strNoKartu = New String(CType(data("noKartu"), Char()))
                _strNama = New String(CType(data("nama"), Char()))
                _strNIK = New String(CType(data("nik"), Char()))
                _strSex = New String(CType(data("sex"), Char()))
                _strTglLahir = New String(CType(data("tglLahir"), Char()))
                _strTglKartu = New String(CType(data("tglCetakKartu"), Char()))
                _strTMT = New String(CType(data("tglTMT"), Char()))
                _strTAT = New String(CType(data("tglTAT"), Char()))
                _strPISAT = New String(CType(data("pisa"), Char()))
                ' jenisPeserta, kelasTanggungan and provUmum are nested JSON objects; indexing the
                ' Object value a second time relies on late binding into the inner dictionary.
                _strKdJnsPeserta = New String(CType(data("jenisPeserta")("kdJenisPeserta"), Char()))
                _strNmJnsPeserta = New String(CType(data("jenisPeserta")("nmJenisPeserta"), Char()))
                _strKdKelas = New String(CType(data("kelasTanggungan")("kdKelas"), Char()))
                _strNmKelas = New String(CType(data("kelasTanggungan")("nmKelas"), Char()))
                _strKdRujukan = New String(CType(data("provUmum")("kdProvider"), Char()))
                _strNmRujukan = New String(CType(data("provUmum")("nmProvider"), Char()))

                ' The middle segment is the whole raw response text, which can itself contain pipe
                ' characters, so a caller must not assume a plain split on "|" gives exactly three
                ' pieces.
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            ' The literal text "null" marks the missing payload in the middle segment of a failure
            ' result.
            result = "null"

            ' ProtocolError means the server answered with an error status, which is reported as
            ' "participant not found" for this SEP number; connection failures and timeouts keep
            ' the framework's own message. Example: NoSEP "X1" answered with 404 gives
            ' "0|null|Peserta dengan Nomor Sep X1 tidak ditemukan!".
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Message = String.Format("Peserta dengan Nomor Sep {0} tidak ditemukan!", NoSEP)
            Else
                Message = ex.Message
            End If

            result = String.Format("{0}|{1}|{2}", "0", result, Message)
        Finally
            ' Finally runs on every exit, including the plain Exceptions thrown above, so the
            ' connection is released even when the error propagates; on the success path the
            ' response was already closed once before this.
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result

    End Function


    ''' <summary>
    ''' Creates an SEP by POSTing a t_sep JSON object, built from class fields, to /SEP/insert, and
    ''' stores the returned SEP number in _strNoSEP. Success yields "1|&lt;SEP
    ''' number&gt;|&lt;metaData message&gt;"; an HTTP or transport error yields
    ''' "0|null|&lt;message&gt;" and clears _strNoSEP. Every value sent comes from fields, so the
    ''' caller must fill them first: card, dates, referral, service type, diagnosis, clinic, class,
    ''' location, user and record number.
    ''' </summary>
    Public Function GenerateSEP() As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer
            ' Request creation sits inside Try here, but only WebException is caught, so failures
            ' of any other type still reach the caller.
            Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/SEP/insert"), HttpWebRequest)

            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            SetRequestHeader(request)

            ''create input json
            Dim requestBody As New StringBuilder()

            ' The JSON is written by hand, nested as {"request":{"t_sep":{...}}}; each opening
            ' brace here is matched by one of the three closing braces at the end, so any added
            ' nested object needs its own closing brace.
            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_sep"":")
            requestBody.Append("{")
            requestBody.Append("""noKartu"":")
            requestBody.Append("""" & _strNoKartu & """") 'noKartu
            requestBody.Append(",")
            requestBody.Append("""tglSep"":")
            requestBody.Append("""" & _strTglSep & """") 'tglSep
            requestBody.Append(",")
            requestBody.Append("""tglRujukan"":")
            requestBody.Append("""" & _strTglRujukan & """") 'tglRujukan
            requestBody.Append(",")
            requestBody.Append("""noRujukan"":")
            requestBody.Append("""" & _strNoRujukan & """") 'noRujukan
            requestBody.Append(",")
            requestBody.Append("""ppkRujukan"":")
            requestBody.Append("""" & _strKdRujukan & """") 'ppkRujukan
            requestBody.Append(",")
            requestBody.Append("""ppkPelayanan"":")
            requestBody.Append("""" & _strppkPelayanan & """") 'ppkpelayanan
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            requestBody.Append(",")
            requestBody.Append("""catatan"":")
            ' JavaScriptStringEncode with True escapes quotes, backslashes and control characters
            ' and adds the surrounding quotes itself, so catatan and user need no extra quotes;
            ' the other fields are wrapped in literal quotes without escaping, so they must not
            ' contain a double quote.
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strCatatan, True)) 'catatan
            requestBody.Append(",") 'diagnosa awal
            requestBody.Append("""diagAwal"":")
            requestBody.Append("""" & _strKdDiagAwal & """")
            requestBody.Append(",") 'Poli Tujuan
            requestBody.Append("""poliTujuan"":")
            requestBody.Append("""" & _strKdPoliTujuan & """")
            requestBody.Append(",") 'Kelas Perawatan
            requestBody.Append("""klsRawat"":")
            requestBody.Append("""" & _strKdKelas & """")
            requestBody.Append(",")
            ' Together with the next line, this writes "lakaLantas":"", an empty string, whatever
            ' any field holds.
            requestBody.Append("""lakaLantas"":""")
            requestBody.Append("""")
            requestBody.Append(",")
            requestBody.Append("""lokasiLaka"":")
            requestBody.Append("""" & _strLokasiKasus & """")
            requestBody.Append(",") 'User
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            requestBody.Append(",") 'NoRM
            requestBody.Append("""noMr"":")
            requestBody.Append("""" & _strNoRM & """")
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            ' ContentLength must be the UTF-8 byte count, not the character count; a catatan
            ' containing "é" adds two bytes for that one character, so a length taken from the
            ' string would cut the body short.
            Dim sendData As Byte() = Encoding.UTF8.GetBytes(requestBody.ToString())
            request.ContentLength = sendData.Length
            ' ContentLength has to be set before GetRequestStream, and the body has to be written
            ' and the stream closed before GetResponse sends the request.
            Dim writeStream As Stream = request.GetRequestStream()
            writeStream.Write(sendData, 0, sendData.Length)
            writeStream.Close()


            ''''post
            response = CType(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)

            Using sr As New StreamReader(response.GetResponseStream(), responseEncoding)
                result = sr.ReadToEnd()
                sr.Close()
            End Using

            ' The status is kept here because the branch below compares it with OK, unlike the
            ' other methods, which decide by metaData.code.
            status = response.StatusCode()

            Dim jsonData As String = result
            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
            Dim dict As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(jsonData)
            Dim metadata As Dictionary(Of String, Object) = CType(dict("metaData"), Dictionary(Of String, Object))

            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            ' The cast expects "response" to be a string holding the SEP number; when it is null,
            ' the method throws a plain Exception with the metaData message, and that reaches the
            ' caller.
            Dim response1 As String = CType(dict("response"), String)
            If Not response1 Is Nothing Then
                _strNoSEP = dict("response").ToString()
                ' GetResponse already throws for error statuses, so this branch runs only for a
                ' status that did not raise but is not 200; the response text then becomes the
                ' error message, with the SEP date appended, and the middle segment stays empty.
                If status <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    Message = dict("response").ToString()
                    result = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", Message, _strTglSep))
                Else
                    ' Trim is applied only when building the result, so the number in the result
                    ' is trimmed while _strNoSEP keeps whatever padding the server sent.
                    _strNoSEP = New String(CType(dict("response"), Char()))
                    result = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, Message)
                End If
            Else
                Throw New Exception(Message)
            End If

        Catch ex As WebException

            result = "null"
            ' The SEP number is cleared so that a number left over from an earlier call is not
            ' mistaken for the outcome of this one.
            _strNoSEP = String.Empty
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' The message uses strNoKartu, while the request body was built from _strNoKartu.
                Message = String.Format("Pembuatan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                Message = ex.Message
            End If

            result = String.Format("{0}|{1}|{2}", "0", result, Message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Updates a referral by POSTing a t_rujukan object to /Rujukan/update and, on metaData code
    ''' "200", copies noRujukan back from response.rujukan. Success returns "1|&lt;raw JSON&gt;|";
    ''' HTTP or transport errors return "0|null|&lt;message&gt;" and clear _strNoRujukan. The same
    ''' _strtipeRujukan value is sent as both tipe and tipeRujukan, and _strKdPoliTujuan fills
    ''' poliRujukan.
    ''' </summary>
    Public Function UpdateRujukanSEP_VClaim() As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer
            Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/Rujukan/update"), HttpWebRequest)

            'Request Method
            request.Method = "POST"
            'Request content type
            request.ContentType = "application/x-www-form-urlencoded"
            'Set request header
            SetRequestHeader(request)
            ' ServicePointManager holds this certificate check for the whole process, so it also
            ' applies to every later HTTPS request the application makes, not only this one; it is
            ' set before GetResponse so that it takes effect for this call.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
            'create input json
            Dim requestBody As New StringBuilder()

            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_rujukan"":")
            requestBody.Append("{")
            requestBody.Append("""noRujukan"":")
            requestBody.Append("""" & _strNoRujukan & """") 'noRujukan

            requestBody.Append(",")
            requestBody.Append("""ppkDirujuk"":")
            requestBody.Append("""" & _strppkDirujuk & """") 'ppkDirujuk
            requestBody.Append(",")
            requestBody.Append("""tipe"":")
            requestBody.Append("""" & _strtipeRujukan & """") 'tipe
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            requestBody.Append(",")
            requestBody.Append("""catatan"":")
            ' catatan is taken from _strKeterangan here, not from _strCatatan as in the two
            ' SEP-creating methods.
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strKeterangan, True)) 'catatan
            requestBody.Append(",")
            requestBody.Append("""diagRujukan"":")
            requestBody.Append("""" & _strKodeDiagnosa & """") 'diagRujukan
            requestBody.Append(",")
            requestBody.Append("""tipeRujukan"":")
            requestBody.Append("""" & _strtipeRujukan & """") 'tipeRujukan
            requestBody.Append(",")
            requestBody.Append("""poliRujukan"":")
            requestBody.Append("""" & _strKdPoliTujuan & """") 'poliRujukan
            requestBody.Append(",")
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True)) 'user
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            Dim sendData As Byte() = Encoding.UTF8.GetBytes(requestBody.ToString())
            request.ContentLength = sendData.Length
            Dim writeStream As Stream = request.GetRequestStream()
            writeStream.Write(sendData, 0, sendData.Length)
            writeStream.Close()


            ''''post
            response = CType(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)

            Using sr As New StreamReader(response.GetResponseStream(), responseEncoding)
                result = sr.ReadToEnd()
                sr.Close()
            End Using

            ' The status is captured, but as in the participant lookup, the outcome is decided by
            ' metaData.code.
            status = response.StatusCode()

            Dim jsonData As String = result
            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
            Dim dict As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(jsonData)
            Dim metadata As Dictionary(Of String, Object) = CType(dict("metaData"), Dictionary(Of String, Object))
            Dim data As Dictionary(Of String, Object)

            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("rujukan"), Dictionary(Of String, Object))

                If IsNothing(response) Then
                    Throw New Exception(Message)
                End If

                ' Only noRujukan is written back into the class; the rest of the response reaches
                ' the caller as raw text in the middle segment.
                _strNoRujukan = New String(CType(data("noRujukan"), Char()))
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            result = "null"
            ' The referral number is cleared on an HTTP or transport error, so it no longer holds
            ' the number that was just sent.
            _strNoRujukan = String.Empty
            If ex.Status = WebExceptionStatus.ProtocolError Then
                Message = String.Format("Rujukan dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                Message = ex.Message
            End If

            result = String.Format("{0}|{1}|{2}", "0", result, Message)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result

    End Function


    ''' <summary>
    ''' Creates an SEP through /SEP/1.1/insert with a deeper body than GenerateSEP: referral data
    ''' sits inside rujukan, the clinic and executive flag inside poli, and accident guarantee data
    ''' inside jaminan with nested penjamin, suplesi and lokasiLaka. On code "200" it overwrites
    ''' many class fields with the values from response.sep, including fields that were inputs to
    ''' this request. The result format matches the other methods, but a failure does not clear
    ''' _strNoSEP.
    ''' </summary>
    Public Function GenerateVclaim() As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer
            Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/SEP/1.1/insert"), HttpWebRequest)

            'Request Method
            request.Method = "POST"
            'Request content type
            request.ContentType = "application/x-www-form-urlencoded"
            'Set request header
            SetRequestHeader(request)
            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
            'create input json
            Dim requestBody As New StringBuilder()

            ' The nesting as built is request > t_sep > rujukan, poli, cob, katarak, jaminan >
            ' penjamin > suplesi > lokasiLaka, plus skdp; every "{" appended below must stay
            ' paired with its "}".
            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_sep"":")
            requestBody.Append("{")
            requestBody.Append("""noKartu"":")
            requestBody.Append("""" & _strNoKartu & """") 'noKartu
            requestBody.Append(",")
            requestBody.Append("""tglSep"":")
            requestBody.Append("""" & _strTglSep & """") 'tglSep
            requestBody.Append(",")
            requestBody.Append("""ppkPelayanan"":")
            requestBody.Append("""" & _strppkPelayanan & """") 'ppkpelayanan
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            requestBody.Append(",")
            requestBody.Append("""klsRawat"":")
            requestBody.Append("""" & _strKdKelas & """") 'klsRawat
            requestBody.Append(",") 'NoRM
            requestBody.Append("""noMR"":")
            requestBody.Append("""" & _strNoRM & """")
            requestBody.Append(",")
            ' rujukan groups the referral origin, date, number and referring provider;
            ' _strKdRujukan can come from GetPesertaByNoSEP.
            requestBody.Append("""rujukan"":")
            requestBody.Append("{")
            requestBody.Append("""asalRujukan"":")
            requestBody.Append("""" & _strasalRujukan & """") 'asalRujukan
            requestBody.Append(",")
            requestBody.Append("""tglRujukan"":")
            requestBody.Append("""" & _strTglRujukan & """") 'tglRujukan
            requestBody.Append(",")
            requestBody.Append("""noRujukan"":")
            requestBody.Append("""" & _strNoRujukan & """") 'noRujukan
            requestBody.Append(",")
            requestBody.Append("""ppkRujukan"":")
            requestBody.Append("""" & _strKdRujukan & """") 'ppkRujukan
            requestBody.Append("}")
            requestBody.Append(",")
            requestBody.Append("""catatan"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strCatatan, True)) 'catatan
            requestBody.Append(",") 'diagnosa awal
            requestBody.Append("""diagAwal"":")
            requestBody.Append("""" & _strKdDiagAwal & """")
            requestBody.Append(",") 'Poli Tujuan
            requestBody.Append("""poli"":")
            requestBody.Append("{")
            requestBody.Append("""tujuan"":")
            requestBody.Append("""" & _strKdPoliTujuan & """") 'tujuan
            requestBody.Append(",")
            requestBody.Append("""eksekutif"":")
            requestBody.Append("""" & _streksekutif & """") 'eksekutif
            requestBody.Append("}")
            requestBody.Append(",") 'cob
            requestBody.Append("""cob"":")
            requestBody.Append("{")
            requestBody.Append("""cob"":")
            requestBody.Append("""" & _strcob & """") 'cob
            requestBody.Append("}")
            requestBody.Append(",") 'katarak
            requestBody.Append("""katarak"":")
            requestBody.Append("{")
            requestBody.Append("""katarak"":")
            requestBody.Append("""" & _strkatarak & """") 'katarak
            requestBody.Append("}")
            requestBody.Append(",") 'jaminan
            requestBody.Append("""jaminan"":")
            requestBody.Append("{")
            requestBody.Append("""lakaLantas"":")
            ' lakaLantas here comes from _strLakaLantas, whereas GenerateSEP always sends an empty
            ' string.
            requestBody.Append("""" & _strLakaLantas & """") 'lakaLantas
            requestBody.Append(",") 'penjamin
            requestBody.Append("""penjamin"":")
            requestBody.Append("{")
            requestBody.Append("""penjamin"":")
            requestBody.Append("""" & _strpenjamin & """") 'penjamin
            requestBody.Append(",") 'tglKejadian
            requestBody.Append("""tglKejadian"":")
            requestBody.Append("""" & _strTglKLL & """") 'tglKejadian
            requestBody.Append(",")
            requestBody.Append("""keterangan"":")
            ' keterangan is free text and goes through JavaScriptStringEncode; the region codes
            ' under lokasiLaka are inserted without escaping.
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strKetKLL, True)) 'keterangan
            requestBody.Append(",") 'suplesi
            requestBody.Append("""suplesi"":")
            requestBody.Append("{")
            requestBody.Append("""suplesi"":")
            requestBody.Append("""" & _strSuplesi & """") 'suplesi
            requestBody.Append(",") 'noSepSuplesi
            requestBody.Append("""noSepSuplesi"":")
            requestBody.Append("""" & _strNoSuplesi & """") 'noSepSuplesi
            requestBody.Append(",") 'lokasiLaka
            requestBody.Append("""lokasiLaka"":")
            requestBody.Append("{")
            requestBody.Append("""kdPropinsi"":")
            requestBody.Append("""" & _strPropinsi & """") 'lokasiLaka.kdPropinsi
            requestBody.Append(",") 'lokasiLaka.kdKabupaten
            requestBody.Append("""kdKabupaten"":")
            requestBody.Append("""" & _strKabupaten & """") 'lokasiLaka.kdKabupaten
            requestBody.Append(",") 'lokasiLaka.kdKecamatan
            requestBody.Append("""kdKecamatan"":")
            requestBody.Append("""" & _strKecamatan & """") 'lokasiLaka.kdKecamatan
            ' These four braces close lokasiLaka, suplesi, penjamin and jaminan, in that order.
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append(",") 'skdp
            requestBody.Append("""skdp"":")
            requestBody.Append("{")
            requestBody.Append("""noSurat"":")
            requestBody.Append("""" & _strSKDP & """") 'skdp.noSurat
            requestBody.Append(",") 'skdp.kodeDPJP
            requestBody.Append("""kodeDPJP"":")
            requestBody.Append("""" & _strDPJP & """") 'skdp.kodeDPJP
            requestBody.Append("}")
            requestBody.Append(",")
            requestBody.Append("""noTelp"":")
            requestBody.Append("""" & _strnoTlp & """") 'noTelp
            requestBody.Append(",")
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True)) 'User
            ' The last three braces close t_sep, request and the outer object.
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            Dim sendData As Byte() = Encoding.UTF8.GetBytes(requestBody.ToString())
            request.ContentLength = sendData.Length
            Dim writeStream As Stream = request.GetRequestStream()
            writeStream.Write(sendData, 0, sendData.Length)
            writeStream.Close()


            ''''post
            response = CType(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)

            Using sr As New StreamReader(response.GetResponseStream(), responseEncoding)
                result = sr.ReadToEnd()
                sr.Close()
            End Using

            status = response.StatusCode()

            Dim jsonData As String = result
            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
            Dim dict As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(jsonData)
            Dim metadata As Dictionary(Of String, Object) = CType(dict("metaData"), Dictionary(Of String, Object))
            Dim data As Dictionary(Of String, Object)

            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            ' As in the participant lookup, any code other than "200" throws a plain Exception
            ' with the server's message, which reaches the caller.
            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("sep"), Dictionary(Of String, Object))

                If IsNothing(response) Then
                    Throw New Exception(Message)
                End If

                ' These assignments replace caller-set inputs with the server's view of the new
                ' SEP, so _strCatatan, _strTglSep and others now hold response values that a
                ' second call on the same object would send back. kelasRawat goes into
                ' _strKdJnsPeserta and peserta.hakKelas into _strKdKelas; a JSON null in any of
                ' them becomes "".
                _strCatatan = New String(CType(data("catatan"), Char()))
                _strNmDiagAwal = New String(CType(data("diagnosa"), Char()))
                _strNmJnsPelayanan = New String(CType(data("jnsPelayanan"), Char()))
                _strKdJnsPeserta = New String(CType(data("kelasRawat"), Char()))
                _strNoSEP = New String(CType(data("noSep"), Char()))
                _strpenjamin = New String(CType(data("penjamin"), Char()))
                _strasuransi = New String(CType(data("peserta")("asuransi"), Char()))
                _strKdKelas = New String(CType(data("peserta")("hakKelas"), Char()))
                _strjnsPeserta = New String(CType(data("peserta")("jnsPeserta"), Char()))
                _strSex = New String(CType(data("peserta")("kelamin"), Char()))
                _strNama = New String(CType(data("peserta")("nama"), Char()))
                _strNoKartu = New String(CType(data("peserta")("noKartu"), Char()))
                _strNoRM = New String(CType(data("peserta")("noMr"), Char()))
                _strTglLahir = New String(CType(data("peserta")("tglLahir"), Char()))

                ' The poli and poliEksekutif values from the response overwrite the codes that
                ' were sent in poli.tujuan and poli.eksekutif.
                _strKdPoliTujuan = New String(CType(data("poli"), Char()))
                _streksekutif = New String(CType(data("poliEksekutif"), Char()))
                _strTglSep = New String(CType(data("tglSep"), Char()))


                ' As in the other methods, the middle segment carries the whole raw response text.
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            ' Unlike GenerateSEP, this handler leaves _strNoSEP holding whatever it held before
            ' the call.
            result = "null"

            If ex.Status = WebExceptionStatus.ProtocolError Then
                Message = String.Format("Pembuatan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                Message = ex.Message
            End If

            result = String.Format("{0}|{1}|{2}", "0", result, Message)
        Finally
            ' The response is closed on every exit path, including the plain Exceptions thrown for
            ' a non-200 code.
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result

    End Function
#End Region

End Class
