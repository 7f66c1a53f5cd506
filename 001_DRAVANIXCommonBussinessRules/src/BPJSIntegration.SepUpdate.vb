Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Web


Partial Public Class BPJSIntegration
    Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

    ''' <summary>
    ''' Sends the member fields that describe an existing SEP to "/SEP/1.1/Update" as a PUT and
    ''' reduces the reply to a pipe-separated string "flag|value|message", where flag "1" means an
    ''' OK status with a non-null response value. On success the response value also replaces
    ''' _strNoSEP, so callers reading that field afterwards see the server's text rather than the
    ''' number they sent. Only WebException is caught; a malformed reply, a missing key or an
    ''' unknown character set propagates to the caller after the Finally block closes any received
    ''' response.
    ''' </summary>
    Public Function UpdateVclaim() As String
        Dim strError As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim str As String = String.Empty
        Dim reader As StreamReader
        Dim encodingType As Encoding
        Dim statusCode As Integer
        Dim response As String
        Dim x As JavaScriptSerializer
        Dim dict As Dictionary(Of String, Object)
        Dim vResult As String
        Try

            ' WebRequest.Create returns the base WebRequest type, and the implicit conversion to
            ' HttpWebRequest holds only for http or https URLs built from the url field. Any other
            ' exception from this conversion is not a WebException, so it leaves the method.
            Dim httpReq As HttpWebRequest = WebRequest.Create(url + "/SEP/1.1/Update")
            Dim sParam As String
            Dim objStream As Stream
            httpReq.Method = Net.WebRequestMethods.Http.Put
            httpReq.ContentType = "application/x-www-form-urlencoded"
            ' SetRequestHeader has to run before GetRequestStream is called, because
            ' HttpWebRequest refuses header changes once the body stream has been opened.
            Me.SetRequestHeader(httpReq)

            ' ServerCertificateValidationCallback is one process-wide setting, so this assignment
            ' makes customCertValidation govern every later HTTPS request in the application
            ' domain. That includes UpdateSEP and DeleteSEP, which never assign it themselves.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

            ' The JSON body is assembled by hand with request at the root, t_sep inside it, and
            ' inside t_sep the fields noSep, klsRawat, noMR, rujukan, catatan, diagAwal, poli,
            ' cob, katarak, skdp, jaminan, noTelp and user. Each opening brace needs a matching
            ' closing Append in nesting order, and each added field needs its separating comma.
            Dim builder1 As New System.Text.StringBuilder
            builder1.Append("{")
            builder1.Append("""request"":")
            builder1.Append("{")
            builder1.Append("""t_sep"":")
            builder1.Append("{")
            builder1.Append("""noSep"":")
            ' Plain values are wrapped in literal quotes without escaping, so to keep the body
            ' valid JSON they must not contain a double quote or a backslash. Only catatan,
            ' keterangan and user go through JavaScriptStringEncode.
            builder1.Append("""" + _strNoSEP + """")
            builder1.Append(",")
            builder1.Append("""klsRawat"":")
            builder1.Append("""" + _strKdKelas + """")
            builder1.Append(",")
            builder1.Append("""noMR"":")
            builder1.Append("""" + _strNoRM + """")
            builder1.Append(",")
            builder1.Append("""rujukan"":")
            builder1.Append("{")
            builder1.Append("""asalRujukan"":")
            builder1.Append("""" + _strasalRujukan + """")
            builder1.Append(",")
            builder1.Append("""tglRujukan"":")
            builder1.Append("""" + _strTglRujukan + """")
            builder1.Append(",")
            builder1.Append("""noRujukan"":")
            builder1.Append("""" + _strNoRujukan + """")
            builder1.Append(",")
            builder1.Append("""ppkRujukan"":")
            builder1.Append("""" + _strKdRujukan + """")
            builder1.Append("}")
            builder1.Append(",")
            builder1.Append("""catatan"":")
            ' With addDoubleQuotes set to True, JavaScriptStringEncode escapes the text and adds
            ' the surrounding quotes itself, which is why no quote literals are appended around
            ' it. For example, the text He said "ok" is written as "He said \"ok\"".
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strCatatan, True))
            builder1.Append(",")
            builder1.Append("""diagAwal"":")
            builder1.Append("""" + _strKdDiagAwal + """")
            builder1.Append(",")
            builder1.Append("""poli"":")
            builder1.Append("{")
            builder1.Append("""eksekutif"":")
            builder1.Append("""" + _streksekutif + """")
            builder1.Append("}")
            builder1.Append(",")
            builder1.Append("""cob"":")
            builder1.Append("{")
            builder1.Append("""cob"":")
            builder1.Append("""" + _strcob + """")
            builder1.Append("}")
            builder1.Append(",")
            builder1.Append("""katarak"":")
            builder1.Append("{")
            builder1.Append("""katarak"":")
            builder1.Append("""" + _strkatarak + """")
            builder1.Append("}")
            builder1.Append(",")
            builder1.Append("""skdp"":")
            builder1.Append("{")
            builder1.Append("""noSurat"":")
            builder1.Append("""" + _strSKDP + """")
            builder1.Append(",")
            builder1.Append("""kodeDPJP"":")
            builder1.Append("""" + _strDPJP + """")
            builder1.Append("}")
            builder1.Append(",")
            ' jaminan holds lakaLantas at its own level and a penjamin object. That object holds
            ' penjamin, tglKejadian, the escaped keterangan and a suplesi object, which in turn
            ' holds lokasiLaka with three region codes.
            builder1.Append("""jaminan"":")
            builder1.Append("{")
            builder1.Append("""lakaLantas"":")
            builder1.Append("""" + _strLakaLantas + """")
            builder1.Append(",")
            builder1.Append("""penjamin"":")
            builder1.Append("{")
            builder1.Append("""penjamin"":")
            builder1.Append("""" + _strpenjamin + """")
            builder1.Append(",")
            builder1.Append("""tglKejadian"":")
            builder1.Append("""" + _strTglKLL + """")
            builder1.Append(",")
            builder1.Append("""keterangan"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strKetKLL, True))
            builder1.Append(",")
            builder1.Append("""suplesi"":")
            builder1.Append("{")
            builder1.Append("""suplesi"":")
            builder1.Append("""" + _strSuplesi + """")
            builder1.Append(",")
            builder1.Append("""noSepSuplesi"":")
            builder1.Append("""" + _strNoSuplesi + """")
            builder1.Append(",")
            builder1.Append("""lokasiLaka"":")
            builder1.Append("{")
            builder1.Append("""kdPropinsi"":")
            builder1.Append("""" + _strPropinsi + """")
            builder1.Append(",")
            builder1.Append("""kdKabupaten"":")
            builder1.Append("""" + _strKabupaten + """")
            builder1.Append(",")
            builder1.Append("""kdKecamatan"":")
            builder1.Append("""" + _strKecamatan + """")
            ' These four closing braces end lokasiLaka, suplesi, penjamin and jaminan, innermost
            ' first, so the noTelp and user fields that follow are members of t_sep.
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append(",")
            builder1.Append("""noTelp"":")
            builder1.Append("""" + _strnoTlp + """")
            builder1.Append(",")
            builder1.Append("""user"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            ' The final three braces close t_sep, request and the root object, in that order.
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")

            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            ' The body is encoded as UTF-8, and ContentLength takes the byte count rather than the
            ' character count. A note containing "é" therefore adds two bytes for that character;
            ' a length that does not match the bytes written makes the write or the request fail.
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            ' Closing the request stream completes the body. GetResponse then sends the request
            ' and blocks until the server answers.
            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            ' GetResponse raises a WebException for 4xx and 5xx statuses, so the parsing below
            ' runs only for statuses it accepts. The non-OK branch further down handles those
            ' other accepted codes.
            objWebResponse = httpReq.GetResponse

            ' The reply's declared character set chooses the decoder. An empty or unrecognised
            ' name makes GetEncoding throw an ArgumentException, which is not caught here.
            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                str = reader.ReadToEnd()
                reader.Close()
            End Using
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = str
            x = New JavaScriptSerializer()
            ' The reply must be a JSON object with a "metaData" object holding "message" and a
            ' top-level "response" key. If either key is absent, a KeyNotFoundException is raised
            ' to the caller.
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            Dim metaData As Dictionary(Of String, Object) = CType(dict.Item("metaData"), Dictionary(Of String, Object))
            ' strError carries the server message even on success and becomes the third field of
            ' the result.
            strError = New String(metaData("message"))
            response = dict("response")
            ' A null "response" gives flag "0" with an empty middle field and the server message.
            ' For example, the message "not found" gives "0||not found".
            If response IsNot Nothing Then
                ' _strNoSEP is overwritten before the status test. Each branch below then sets it
                ' again: empty for a non-OK status, or the response text for OK.
                _strNoSEP = dict("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    strError = dict("response").ToString
                    ' For a non-OK accepted status, the response text replaces the server message
                    ' and the SEP date from _strTglSep is appended. With response R and date D,
                    ' the result is "0||R (Tanggal SEP : D".
                    str = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", strError, _strTglSep))
                Else
                    _strNoSEP = New String(dict("response"))
                    ' On OK the middle field is the trimmed response, so the response " 123 " with
                    ' message "ok" gives "1|123|ok". _strNoSEP itself keeps the untrimmed text.
                    str = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, strError)
                End If
            Else
                str = String.Format("{0}|{1}|{2}", "0", "", strError)
            End If
        Catch ex As WebException
            str = "null"
            ' ProtocolError means the server answered with an error status. Its body is discarded
            ' and a fixed Indonesian message naming strNoKartu is used instead. Transport failures
            ' such as timeouts or unresolved hosts keep the framework's own message.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                strError = String.Format("Pembuatan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                strError = ex.Message
            End If
            ' Both exception paths produce flag "0" with the literal "null" in the middle, for
            ' example "0|null|The operation has timed out".
            str = String.Format("{0}|{1}|{2}", "0", str, strError)
        Finally
            ' objWebResponse is still Nothing when GetResponse threw, so only a response that was
            ' actually received is closed here.
            If Not IsNothing(objWebResponse) Then
                objWebResponse.Close()
            End If
        End Try

        vResult = str
        Return vResult
    End Function

    ''' <summary>
    ''' Follows the same request, parse and result mapping as UpdateVclaim, but sends a flat t_sep
    ''' object to "/Sep/Update". Besides noSep it carries noKartu, tglSep, the referral fields,
    ''' ppkPelayanan, jnsPelayanan, catatan, diagAwal, poliTujuan, klsRawat, lakaLantas, lokasiLaka,
    ''' user and noMr. It never assigns the certificate callback, so HTTPS validation uses whatever
    ''' callback the process holds at call time. On success it overwrites _strNoSEP in the same way.
    ''' </summary>
    Public Function UpdateSEP() As String
        Dim strError As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim str As String = String.Empty
        Dim reader As StreamReader
        Dim encodingType As Encoding
        Dim statusCode As Integer
        Dim response As String
        Dim x As JavaScriptSerializer
        Dim dict As Dictionary(Of String, Object)
        Dim vResult As String
        Try

            Dim httpReq As HttpWebRequest = WebRequest.Create(url + "/Sep/Update")
            Dim sParam As String
            Dim objStream As Stream
            httpReq.Method = Net.WebRequestMethods.Http.Put
            httpReq.ContentType = "application/x-www-form-urlencoded"
            ' The headers are set before the body stream is opened, for the same reason as in
            ' UpdateVclaim.
            Me.SetRequestHeader(httpReq)

            ' Only catatan and user are escaped in this body. Every other value is inserted
            ' verbatim between quotes and must stay free of quotes and backslashes.
            Dim builder1 As New System.Text.StringBuilder
            builder1.Append("{")
            builder1.Append("""request"":")
            builder1.Append("{")
            builder1.Append("""t_sep"":")
            builder1.Append("{")
            builder1.Append("""noSep"":")
            builder1.Append("""" + _strNoSEP + """")
            builder1.Append(",")
            builder1.Append("""noKartu"":")
            builder1.Append("""" + _strNoKartu + """")
            builder1.Append(",")
            builder1.Append("""tglSep"":")
            builder1.Append("""" + _strTglSep + """")
            builder1.Append(",")
            builder1.Append("""tglRujukan"":")
            builder1.Append("""" + _strTglRujukan + """")
            builder1.Append(",")
            builder1.Append("""noRujukan"":")
            builder1.Append("""" + _strNoRujukan + """")
            builder1.Append(",")
            builder1.Append("""ppkRujukan"":")
            builder1.Append("""" + _strKdRujukan + """")
            builder1.Append(",")
            builder1.Append("""ppkPelayanan"":")
            builder1.Append("""" + _strppkPelayanan + """")
            builder1.Append(",")
            builder1.Append("""jnsPelayanan"":")
            builder1.Append("""" + _strKdJnsPelayanan + """")
            builder1.Append(",")
            builder1.Append("""catatan"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strCatatan, True))
            builder1.Append(",")
            builder1.Append("""diagAwal"":")
            builder1.Append("""" + _strKdDiagAwal + """")
            builder1.Append(",")
            builder1.Append("""poliTujuan"":")
            builder1.Append("""" + _strKdPoliTujuan + """")
            builder1.Append(",")
            builder1.Append("""klsRawat"":")
            builder1.Append("""" + _strKdKelas + """")
            builder1.Append(",")
            ' Together these two Appends produce "lakaLantas":"", so this field is always sent as
            ' an empty string. lokasiLaka, by contrast, takes _strLokasiKasus.
            builder1.Append("""lakaLantas"":""")
            builder1.Append("""")
            builder1.Append(",")
            builder1.Append("""lokasiLaka"":")
            builder1.Append("""" + _strLokasiKasus + """")
            builder1.Append(",")
            builder1.Append("""user"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            builder1.Append(",")
            builder1.Append("""noMr"":")
            builder1.Append("""" + _strNoRM + """")
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")

            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            ' As in UpdateVclaim, ContentLength is the UTF-8 byte count and has to be assigned
            ' before GetRequestStream opens the body.
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            objWebResponse = httpReq.GetResponse

            ' The same rule applies here: an empty or unknown CharacterSet raises an exception
            ' that this method does not catch.
            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                str = reader.ReadToEnd()
                reader.Close()
            End Using
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = str
            x = New JavaScriptSerializer()
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            Dim metaData As Dictionary(Of String, Object) = CType(dict.Item("metaData"), Dictionary(Of String, Object))
            strError = New String(metaData("message"))
            response = dict("response")
            ' The outcome mapping matches UpdateVclaim. A null response gives "0||message", an OK
            ' status gives "1|trimmed response|message", and another accepted status gives flag
            ' "0" with the response text and SEP date.
            If response IsNot Nothing Then
                _strNoSEP = dict("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    strError = dict("response").ToString
                    str = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", strError, _strTglSep))
                Else
                    _strNoSEP = New String(dict("response"))
                    str = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, strError)
                End If
            Else
                str = String.Format("{0}|{1}|{2}", "0", "", strError)
            End If
        Catch ex As WebException
            str = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' This message reads strNoKartu, which is a different member from the _strNoKartu
                ' sent in the body above.
                strError = String.Format("Pembuatan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                strError = ex.Message
            End If
            str = String.Format("{0}|{1}|{2}", "0", str, strError)
        Finally
            If Not IsNothing(objWebResponse) Then
                objWebResponse.Close()
            End If
        End Try

        vResult = str
        Return vResult
    End Function

    ''' <summary>
    ''' Posts a small XML document holding only _strNoRM to "/gruper/grouper/save" and maps the
    ''' reply's "response" value into the same "flag|value|message" form. It never reads metaData,
    ''' so strError stays empty on an accepted reply and the result ends with an empty field. For
    ''' example, response "G1" gives "1|G1|". The response text is also written into _strNoSEP.
    ''' </summary>
    Public Function SaveGrouper() As String
        Dim strError As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim str As String = String.Empty
        Dim reader As StreamReader
        Dim encodingType As Encoding
        Dim statusCode As Integer
        Dim x As JavaScriptSerializer
        Dim dict As Dictionary(Of String, Object)
        Try

            Dim httpReq As HttpWebRequest = WebRequest.Create(url + "/gruper/grouper/save")
            Dim sParam As String
            Dim objStream As Stream
            httpReq.Method = Net.WebRequestMethods.Http.Post
            httpReq.ContentType = "Application/x-www-form-urlencoded"
            Me.SetRequestHeader(httpReq)

            Dim builder1 As New System.Text.StringBuilder
            ' _strNoRM is inserted without XML escaping, so to keep the document well formed the
            ' value must not contain characters such as < or &.
            builder1.Append("<request>")
            builder1.Append("<noMR>")
            builder1.Append(_strNoRM)
            builder1.Append("</noMR>")
            builder1.Append("</request>")

            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            objWebResponse = httpReq.GetResponse

            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                str = reader.ReadToEnd()
                reader.Close()
            End Using
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = str
            x = New JavaScriptSerializer()
            ' The reply is still parsed with JavaScriptSerializer, so the server must answer in
            ' JSON even though the request is XML. A reply without a "response" key raises a
            ' KeyNotFoundException to the caller.
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            ' No null check on "response" exists here, unlike the update methods. Both branches
            ' read it directly.
            If statusCode <> HttpStatusCode.OK Then
                _strNoSEP = String.Empty
                strError = dict("response").ToString
                str = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", strError, _strTglSep))
            Else
                _strNoSEP = New String(dict("response"))
                str = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, strError)
            End If
        Catch ex As WebException
            str = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                strError = String.Format("Pembuatan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                strError = ex.Message
            End If
            str = String.Format("{0}|{1}|{2}", "0", str, strError)
        Finally
            ' Closes the response only if GetResponse returned one, matching the other methods.
            If Not IsNothing(objWebResponse) Then
                objWebResponse.Close()
            End If
        End Try

        Return str
    End Function

    ''' <summary>
    ''' PUTs noSep, tglPulang and the escaped user to "/Sep/updtglplg". Its error handling differs
    ''' from the other methods. On a WebException that carries a response, it returns the error
    ''' body's "response" value as bare text, not in pipe form. With no response at all, it returns
    ''' "0|null|" followed by the exception message. A null "response" on an accepted status throws
    ''' a plain Exception with the server message, which is not caught here.
    ''' </summary>
    Public Function UpdateTanggalPulang() As String
        Dim httpReq As HttpWebRequest
        Dim errordesc As String = String.Empty
        Dim errorcode As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim encodingType As Encoding
        Dim str As String = String.Empty

        Try

            httpReq = WebRequest.Create(url + "/Sep/updtglplg")
            Dim sParam As String
            Dim objStream As Stream
            Dim statusCode As Integer
            Dim response As String
            Dim x As JavaScriptSerializer
            Dim dict As Dictionary(Of String, Object)
            Dim reader As StreamReader
            httpReq.Method = Net.WebRequestMethods.Http.Put
            httpReq.ContentType = "Application/x-www-form-urlencoded"
            Me.SetRequestHeader(httpReq)

            ' This call again replaces the process-wide certificate callback, as in UpdateVclaim.
            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

            Dim builder1 As New System.Text.StringBuilder
            builder1.Append("{")
            builder1.Append("""request"":")
            builder1.Append("{")
            builder1.Append("""t_sep"":")
            builder1.Append("{")
            builder1.Append("""noSep"":")
            builder1.Append("""" + _strNoSEP + """")
            builder1.Append(",")
            builder1.Append("""tglPulang"":")
            builder1.Append("""" + _strTglPulang + """")
            builder1.Append(",")
            builder1.Append("""user"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            ' The three closing braces end t_sep, request and the root object.
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")
            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            objWebResponse = httpReq.GetResponse
            ' The same CharacterSet rule applies: an unusable name raises an exception that
            ' escapes the method.
            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                str = reader.ReadToEnd()
                reader.Close()
            End Using
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = str

            x = New JavaScriptSerializer()
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            Dim metaData As Dictionary(Of String, Object) = CType(dict.Item("metaData"), Dictionary(Of String, Object))
            errordesc = New String(metaData("message"))
            ' metaData must also contain "code". A reply without it raises a KeyNotFoundException
            ' before the response is examined.
            errorcode = New String(metaData("code"))
            response = dict("response")

            If response IsNot Nothing Then
                _strNoSEP = dict("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    errordesc = dict("response").ToString
                    ' For a non-OK accepted status, the result reuses the SEP date from _strTglSep
                    ' rather than the discharge date that was sent.
                    str = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", errordesc, _strTglSep))
                Else
                    _strNoSEP = New String(dict("response"))
                    str = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, errordesc)
                End If
            Else
                ' Only WebException is caught below, so this Exception leaves the method and the
                ' caller receives the server message as its Message.
                Throw New Exception(errordesc)
            End If

        Catch ex As WebException
            'WebException is thrown when an error occurs while the WebRequest is processing a request. You catch
            'the exception in the standard fashion.
            objWebResponse = CType(ex.Response, Net.HttpWebResponse)
            ' ex.Response is Nothing when no HTTP answer arrived, such as after a connection or
            ' name-resolution failure. The method then returns at once in pipe form.
            If IsNothing(objWebResponse) Then Return String.Format("{0}|{1}|{2}", "0", "null", ex.Message)
            ' For an HTTP error status, the body is decoded with StreamReader's default UTF-8
            ' rather than the declared character set.
            Dim responseStream As Stream = objWebResponse.GetResponseStream()
            Using reader = New StreamReader(responseStream)
                str = reader.ReadToEnd()
                reader.Close()
            End Using

            Dim jsonString As String = str
            Dim x As JavaScriptSerializer = New JavaScriptSerializer()
            ' The error body must itself be JSON with a "response" key. Otherwise the parsing
            ' exception escapes from inside the catch block.
            Dim dict As Dictionary(Of String, Object) = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            str = New String(dict("response"))
            errordesc = str

        End Try
        ' The return value is pipe-separated on success but bare text after an HTTP error status.
        ' Callers have to tell the two forms apart, for example by the presence of the "|"
        ' separators.
        Return str
    End Function


    ''' <summary>
    ''' Sends a DELETE with a JSON body of noSep and the escaped user to "/SEP/Delete". It reports
    ''' "1|OK|message" for an OK status, "0|ERROR|message" for another accepted status, and
    ''' "0|null|message" for a WebException. In both status branches _strNoSEP ends up holding the
    ''' server's response text, so after a delete the field no longer holds the number that was
    ''' sent. A null response throws an Exception carrying the server message, and that Exception
    ''' propagates to the caller.
    ''' </summary>
    Public Function DeleteVclaimSEP() As String
        Dim strError As String = String.Empty
        Dim ErrorCode As String = String.Empty
        Dim result As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim reader As StreamReader
        Dim encodingType As Encoding
        Try

            Dim httpReq As HttpWebRequest
            httpReq = WebRequest.Create(url + "/SEP/Delete")
            Dim sParam As String
            Dim objStream As Stream

            Dim statusCode As Integer
            Dim response As String
            Dim x As JavaScriptSerializer
            Dim dict As Dictionary(Of String, Object)
            ' HttpWebRequest permits a request body on DELETE, so the JSON is written through the
            ' request stream just as for PUT.
            httpReq.Method = "DELETE"
            httpReq.ContentType = "application/x-www-form-urlencoded"
            Me.SetRequestHeader(httpReq)

            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

            Dim builder1 As New System.Text.StringBuilder
            builder1.Append("{")
            builder1.Append("""request"":")
            builder1.Append("{")
            builder1.Append("""t_sep"":")
            builder1.Append("{")
            builder1.Append("""noSep"":")
            builder1.Append("""" + _strNoSEP + """")
            builder1.Append(",")
            builder1.Append("""user"":")
            builder1.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")
            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            objWebResponse = httpReq.GetResponse
            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            ' Using disposes the reader, which also closes the underlying response stream. The
            ' Finally block still closes the response object itself.
            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                result = reader.ReadToEnd()
            End Using
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = result
            x = New JavaScriptSerializer()
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            Dim metaData As Dictionary(Of String, Object) = CType(dict.Item("metaData"), Dictionary(Of String, Object))
            strError = New String(metaData("message"))
            ' A reply lacking metaData "code" fails here with a KeyNotFoundException, which
            ' propagates to the caller.
            ErrorCode = New String(metaData("code"))
            response = dict("response")

            If response IsNot Nothing Then
                _strNoSEP = dict("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    _strNoSEP = New String(dict("response"))
                    ' The middle field is the fixed word "ERROR" rather than the response text.
                    ' The response text is kept only in _strNoSEP.
                    result = String.Format("{0}|{1}|{2}", "0", "ERROR", strError)
                Else
                    _strNoSEP = New String(dict("response"))
                    result = String.Format("{0}|{1}|{2}", "1", "OK", strError)
                End If
            Else
                Throw New Exception(strError)
            End If

        Catch ex As WebException
            'WebException is thrown when an error occurs while the WebRequest is processing a request. You catch
            'the exception in the standard fashion.

            result = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' At this point _strNoSEP still holds the number that was sent, because it is
                ' reassigned only after a reply is parsed. The message therefore names the SEP the
                ' caller asked to cancel.
                strError = String.Format("Proses pembatalan Nomor SEP {0} tidak dapat dilakukan!", _strNoSEP)
            Else
                strError = ex.Message
            End If
            result = String.Format("{0}|{1}|{2}", "0", result, strError)
        Finally
            If Not IsNothing(objWebResponse) Then
                objWebResponse.Close()
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Uses the same DELETE to "/SEP/Delete" and the same result mapping as DeleteVclaimSEP. The
    ''' body carries ppkPelayanan instead of user, and no certificate callback is assigned, so it
    ''' relies on whatever callback the process already holds.
    ''' </summary>
    Public Function DeleteSEP() As String
        Dim strError As String = String.Empty
        Dim ErrorCode As String = String.Empty
        Dim result As String = String.Empty
        Dim objWebResponse As Net.HttpWebResponse
        Dim reader As StreamReader
        Dim encodingType As Encoding
        Try

            Dim httpReq As HttpWebRequest
            httpReq = WebRequest.Create(url + "/SEP/Delete")

            Dim sParam As String
            Dim objStream As Stream

            Dim statusCode As Integer
            Dim response As String
            Dim x As JavaScriptSerializer
            Dim dict As Dictionary(Of String, Object)
            httpReq.Method = "DELETE"
            httpReq.ContentType = "application/x-www-form-urlencoded"
            Me.SetRequestHeader(httpReq)

            Dim builder1 As New System.Text.StringBuilder
            builder1.Append("{")
            builder1.Append("""request"":")
            builder1.Append("{")
            builder1.Append("""t_sep"":")
            builder1.Append("{")
            builder1.Append("""noSep"":")
            builder1.Append("""" + _strNoSEP + """")
            builder1.Append(",")
            ' ppkPelayanan is inserted verbatim between quotes, like noSep, so neither value may
            ' contain a quote or backslash.
            builder1.Append("""ppkPelayanan"":")
            builder1.Append("""" + _strppkPelayanan + """")
            builder1.Append("}")
            builder1.Append("}")
            builder1.Append("}")
            sParam = builder1.ToString
            Dim textEncoding As New UTF8Encoding
            Dim bodyBytes() As Byte = textEncoding.GetBytes(sParam)
            httpReq.ContentLength = bodyBytes.Length

            objStream = httpReq.GetRequestStream()
            objStream.Write(bodyBytes, 0, bodyBytes.Length)
            objStream.Close()

            objWebResponse = httpReq.GetResponse
            encodingType = Encoding.GetEncoding(objWebResponse.CharacterSet)

            reader = New StreamReader(objWebResponse.GetResponseStream(), encodingType)
            Using (reader)
                result = reader.ReadToEnd()
            End Using
            ' The status is read after the body has been consumed. The response object stays open
            ' until the Finally block runs.
            statusCode = CInt(objWebResponse.StatusCode)

            Dim jsonString As String = result
            x = New JavaScriptSerializer()
            dict = x.Deserialize(Of Dictionary(Of String, Object))(jsonString)
            Dim metaData As Dictionary(Of String, Object) = CType(dict.Item("metaData"), Dictionary(Of String, Object))
            strError = New String(metaData("message"))
            ErrorCode = New String(metaData("code"))
            response = dict("response")

            If response IsNot Nothing Then
                _strNoSEP = dict("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    _strNoSEP = String.Empty
                    _strNoSEP = New String(dict("response"))
                    result = String.Format("{0}|{1}|{2}", "0", "ERROR", strError)
                Else
                    ' As in DeleteVclaimSEP, _strNoSEP is replaced by the response text whichever
                    ' status branch runs.
                    _strNoSEP = New String(dict("response"))
                    result = String.Format("{0}|{1}|{2}", "1", "OK", strError)
                End If
            Else
                ' A null response is reported by throwing, and since only WebException is caught,
                ' the exception reaches the caller with the server message.
                Throw New Exception(strError)
            End If

        Catch ex As WebException
            'WebException is thrown when an error occurs while the WebRequest is processing a request. You catch
            'the exception in the standard fashion.

            result = "null"
            If ex.Status = WebExceptionStatus.ProtocolError Then
                ' _strNoSEP is still the value that was sent, so this message names the SEP the
                ' caller tried to cancel.
                strError = String.Format("Proses pembatalan Nomor SEP {0} tidak dapat dilakukan!", _strNoSEP)
            Else
                strError = ex.Message
            End If
            result = String.Format("{0}|{1}|{2}", "0", result, strError)
        Finally
            ' The response is closed only when GetResponse returned one; after a WebException the
            ' variable remains Nothing.
            If Not IsNothing(objWebResponse) Then
                objWebResponse.Close()
            End If
        End Try

        Return result
    End Function

End Class
