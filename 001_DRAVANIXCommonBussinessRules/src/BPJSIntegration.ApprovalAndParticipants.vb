Imports System.Data.SqlClient
Imports DRAVANIX.Medinfras.Common
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Xml.Serialization
Partial Public Class BPJSIntegration
    Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

    'Akan dibuat function yang bisa digunakan untuk
    'mengambil data peserta, profile rujukan dan sebagainya



    Public Function AprovalPengajuanSEP_VClaim() As String
        ' Sends the SEP approval request built from the instance fields _strNoKartu, _strTglSep,
        ' _strKdJnsPelayanan, _strKeterangan and _strUser. It returns a string of three parts
        ' joined by "|": a 1 or 0 flag, a value, and a message. When the service answers,
        ' _strNoKartu is overwritten with the service's "response" text on success and cleared on
        ' failure, so read the card number beforehand if it is still needed.
        Dim request As HttpWebRequest
        Dim errorMsg As String = String.Empty
        Dim errorCode As String = String.Empty
        Dim response As HttpWebResponse = Nothing
        Dim responseEncoding As Encoding
        Dim result As String = String.Empty
        Dim status As Integer

        Dim Buff As Byte()
        Dim requestStream As Stream
        Try
            request = DirectCast(HttpWebRequest.Create(url + "/SEP/aprovalSEP"), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"

            SetRequestHeader(request)
            ' ServerCertificateValidationCallback is a process-wide setting on
            ' ServicePointManager. Assigning it here changes certificate checking for every later
            ' HTTPS request in the application, and it must be set before GetResponse opens the
            ' connection.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
            ' build json
            Dim requestBody As New StringBuilder
            requestBody.Append("{")
            requestBody.Append("""request"":")
            requestBody.Append("{")
            requestBody.Append("""t_sep"":")
            requestBody.Append("{")
            requestBody.Append("""noKartu"":")
            ' Card number, date and service type are placed between quotes exactly as they stand,
            ' so they must hold no double quote or backslash for the body to stay valid JSON.
            requestBody.Append("""" + _strNoKartu + """")
            requestBody.Append(",")
            requestBody.Append("""tglSep"":")
            requestBody.Append("""" + _strTglSep + """")
            requestBody.Append(",")
            requestBody.Append("""jnsPelayanan"":")
            requestBody.Append("""" + _strKdJnsPelayanan + """")
            requestBody.Append(",")
            requestBody.Append("""keterangan"":")
            ' JavaScriptStringEncode with True escapes the text and adds the surrounding quotes.
            ' For example, rawat "inap" becomes "rawat \"inap\"", and Nothing becomes "".
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strKeterangan, True))
            requestBody.Append(",")
            requestBody.Append("""user"":")
            requestBody.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))
            requestBody.Append("}")
            requestBody.Append("}")
            requestBody.Append("}")

            ' ContentLength must count UTF-8 bytes, not characters, and the request stream must be
            ' closed before GetResponse so the server receives the complete body.
            Buff = Encoding.UTF8.GetBytes(requestBody.ToString)
            request.ContentLength = Buff.Length
            requestStream = request.GetRequestStream()
            requestStream.Write(Buff, 0, Buff.Length)
            requestStream.Close()

            ' For an HTTP error status, GetResponse raises a WebException instead of returning.
            ' The non-OK branch below is therefore reached only with a different success code.
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)
            Using reader = New StreamReader(response.GetResponseStream(), responseEncoding)
                result = reader.ReadToEnd()
                reader.Close()
            End Using
            status = CInt(response.StatusCode)


            Dim json = result
            Dim jss = New JavaScriptSerializer()
            Dim col = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            ' Key lookups are case-sensitive, so a reply without an exact "metaData" key raises
            ' KeyNotFoundException. That exception is not a WebException, so it leaves the method
            ' uncaught.
            Dim metadata = DirectCast(col("metaData"), Dictionary(Of String, Object))
            ' Casting to Char() and back with CStr yields the same text as the deserialized
            ' string.
            errorMsg = CStr(CType(metadata("message"), Char()))
            errorCode = CStr(CType(metadata("code"), Char()))

            Dim responseValue = CStr(col("response"))
            ' A null "response" raises a plain Exception carrying the service message. The
            ' WebException Catch does not take it, so it reaches the caller, while Finally still
            ' closes the response.
            If responseValue IsNot Nothing Then
                _strNoKartu = col("response").ToString()
                If status <> HttpStatusCode.OK Then
                    _strNoKartu = String.Empty
                    errorMsg = col("response").ToString()
                    ' Produces, for example, "0||<message> (Tanggal SEP : <tglSep>", with an empty
                    ' middle part.
                    result = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", errorMsg, _strTglSep))


                Else
                    _strNoKartu = CStr(CType(col("response"), Char()))
                    ' On success the middle part is the trimmed response text and the last part is
                    ' the metaData message, as in "1|<response>|<message>".
                    result = String.Format("{0}|{1}|{2}", "1", _strNoKartu.Trim(), errorMsg)

                End If
            Else
                Throw New Exception([errorMsg])
            End If
        Catch wex As WebException
            ' This exception will be raised if the server didn't return 200 - OK
            ' Try to retrieve more information about the network error
            result = "null"
            _strNoKartu = String.Empty
            ' ProtocolError means the server replied with an error status. Any other status, such
            ' as a refused connection or a timeout, passes the exception's own message through.
            If wex.Status = WebExceptionStatus.ProtocolError Then
                errorMsg = String.Format("Persetujuan SEP dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                errorMsg = wex.Message
            End If
            ' Every web failure yields a result beginning "0|null|", so callers can split on "|"
            ' the same way for all outcomes.
            result = String.Format("{0}|{1}|{2}", "0", result, errorMsg)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result


    End Function

    ''' <summary>
    ''' Looks up a participant by card number and SEP date. On metaData code "200" it copies the
    ''' participant's details into the instance fields, readable through the properties, and returns
    ''' "1|&lt;raw JSON&gt;|". Otherwise it returns "0|&lt;raw JSON&gt;|&lt;message&gt;". Because
    ''' the raw JSON can itself contain "|", callers should read the first and last parts instead of
    ''' assuming exactly three pieces.
    ''' </summary>
    Public Function GetPesertaVclaimByNoKartu(ByVal Nokartu As String, ByVal TglSep As String) As String
        Dim request As HttpWebRequest
        Dim errorMsg As String = String.Empty
        Dim errorCode As String = String.Empty
        Dim response As HttpWebResponse = Nothing
        Dim responseEncoding As Encoding
        Dim result As String
        Dim status As Integer
        ' The request is created outside the Try, so a malformed address raises UriFormatException
        ' straight to the caller. Both arguments go into the path untouched, and a "/" inside
        ' either adds a path segment.
        request = DirectCast(HttpWebRequest.Create(url + "peserta/nokartu/" + Nokartu + "/tglSEP/" + TglSep), HttpWebRequest)
        request.Method = "GET"
        'set header
        SetRequestHeader(request)
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
        result = String.Empty
        Try
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)
            Using reader = New StreamReader(response.GetResponseStream(), responseEncoding)
                result = reader.ReadToEnd()
            End Using
            status = CInt(response.StatusCode)

            Dim json = result
            Dim jss = New JavaScriptSerializer()
            Dim col = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim metadata = DirectCast(col("metaData"), Dictionary(Of String, Object))
            errorCode = CStr(CType(metadata("code"), Char()))
            errorMsg = CStr(CType(metadata("message"), Char()))
            ' The decision rests on the code inside metaData, compared as text, not on the HTTP
            ' status.
            If errorCode = "200" Then
                Dim dictResponse = DirectCast(col("response"), Dictionary(Of String, Object))
                Dim dataPeserta = DirectCast(dictResponse("peserta"), Dictionary(Of String, Object))
                ' DirectCast of a JSON null gives Nothing, which this check turns into a plain
                ' Exception. A missing "peserta" key instead throws KeyNotFoundException one line
                ' earlier.
                If IsNothing(dataPeserta) Then
                    Throw New Exception([errorMsg])
                End If

                ' Nested lookups such as ("cob")("nmAsuransi") are late-bound on Object. A null or
                ' missing inner object or key throws an exception that the WebException Catch does
                ' not take, and fields assigned before that point keep their new values.
                Me._strnmAsuransi = CStr(CType(dataPeserta("cob")("nmAsuransi"), Char()))
                Me._strnoAsuransi = CStr(CType(dataPeserta("cob")("noAsuransi"), Char()))
                Me._strTATCob = CStr(CType(dataPeserta("cob")("tglTAT"), Char()))
                Me._strTMTCob = CStr(CType(dataPeserta("cob")("tglTMT"), Char()))
                Me._strNmKelas = CStr(CType(dataPeserta("hakKelas")("keterangan"), Char()))
                Me._strKdKelas = CStr(CType(dataPeserta("hakKelas")("kode"), Char()))
                Me._strdinsos = CStr(CType(dataPeserta("informasi")("dinsos"), Char()))
                Me._strnoSKTM = CStr(CType(dataPeserta("informasi")("noSKTM"), Char()))
                Me._strprolanisPRB = CStr(CType(dataPeserta("informasi")("prolanisPRB"), Char()))

                Me._strNmJnsPeserta = CStr(CType(dataPeserta("jenisPeserta")("keterangan"), Char()))
                Me._strKdJnsPeserta = CStr(CType(dataPeserta("jenisPeserta")("kode"), Char()))
                Me._strNoRM = CStr(CType(dataPeserta("mr")("noMR"), Char()))
                Me._strnoTlp = CStr(CType(dataPeserta("mr")("noTelepon"), Char()))

                _strNama = CStr(CType(dataPeserta("nama"), Char()))
                _strNIK = CStr(CType(dataPeserta("nik"), Char()))
                _strNoKartu = CStr(CType(dataPeserta("noKartu"), Char()))
                _strPISAT = CStr(CType(dataPeserta("pisa"), Char()))
                _strKdRujukan = CStr(CType(dataPeserta("provUmum")("kdProvider"), Char()))
                _strNmRujukan = CStr(CType(dataPeserta("provUmum")("nmProvider"), Char()))
                _strSex = CStr(CType(dataPeserta("sex"), Char()))
                _strStatusPesertaKeterangan = CStr(CType(dataPeserta("statusPeserta")("keterangan"), Char()))
                _strStatusPesertaKode = CStr(CType(dataPeserta("statusPeserta")("kode"), Char()))
                _strTglKartu = CStr(CType(dataPeserta("tglCetakKartu"), Char()))
                _strTglLahir = CStr(CType(dataPeserta("tglLahir"), Char()))
                _strTAT = CStr(CType(dataPeserta("tglTAT"), Char()))
                _strTMT = CStr(CType(dataPeserta("tglTMT"), Char()))
                Me._strUmurPelayanan = CStr(CType(dataPeserta("umur")("umurSaatPelayanan"), Char()))
                Me._strUmurNow = CStr(CType(dataPeserta("umur")("umurSekarang"), Char()))
                ' The raw JSON, not the parsed fields, forms the middle part. Callers needing
                ' specific details read them from the properties instead.
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                result = String.Format("{0}|{1}|{2}", "0", result, errorMsg)
                response.Close()
            End If
        Catch wex As WebException
            ' This exception will be raised if the server didn't return 200 - OK
            ' Try to retrieve more information about the network error
            result = "null"
            If wex.Status = WebExceptionStatus.ProtocolError Then
                errorMsg = String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", Nokartu)
            Else
                errorMsg = wex.Message
            End If
            result = String.Format("{0}|{1}|{2}", "0", result, errorMsg)
        Finally
            ' Finally closes the response whichever path is taken, including exceptions that leave
            ' the method.
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Behaves like GetPesertaVclaimByNoKartu but searches by NIK, filling the same instance fields
    ''' and returning the same pipe-joined shapes. With no return type declared, callers receive the
    ''' string typed as Object.
    ''' </summary>
    Public Function GetPesertaVclaimByNIK(ByVal NIK As String, ByVal TglSep As String)
        Dim request As HttpWebRequest
        Dim errorMsg As String = String.Empty
        Dim errorCode As String = String.Empty
        Dim resultBool As Boolean = False
        Dim response As HttpWebResponse = Nothing
        Dim responseEncoding As Encoding
        Dim result As String
        Dim status As Integer

        ' NIK and date are joined into the path untouched, so a "/" in either changes the
        ' requested path.
        request = DirectCast(HttpWebRequest.Create(url + "/peserta/nik/" + NIK + "/tglSEP/" + TglSep), HttpWebRequest)
        request.Method = "GET"
        SetRequestHeader(request)
        'set header
        Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
        result = String.Empty
        Try
            response = DirectCast(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)
            Using reader = New StreamReader(response.GetResponseStream(), responseEncoding)
                result = reader.ReadToEnd()
            End Using
            status = CInt(response.StatusCode)
            Dim json = result
            Dim jss = New JavaScriptSerializer()
            Dim col = jss.Deserialize(Of Dictionary(Of String, Object))(json)
            Dim metadata = DirectCast(col("metaData"), Dictionary(Of String, Object))

            errorCode = CStr(CType(metadata("code"), Char()))
            errorMsg = CStr(CType(metadata("message"), Char()))

            ' As in the card-number lookup, success is decided by the metaData code "200", not by
            ' the HTTP status.
            If errorCode = "200" Then
                Dim dictResponse = DirectCast(col("response"), Dictionary(Of String, Object))
                Dim dataPeserta = DirectCast(dictResponse("peserta"), Dictionary(Of String, Object))
                ' A null "peserta" becomes a plain Exception that escapes the WebException Catch,
                ' and Finally still closes the response.
                If IsNothing(dataPeserta) Then
                    Throw New Exception([errorMsg])
                End If
                ' Same field mapping as the card-number lookup. Any missing nested object or key
                ' throws past the Catch, leaving earlier fields already overwritten.
                Me._strnmAsuransi = CStr(CType(dataPeserta("cob")("nmAsuransi"), Char()))
                Me._strnoAsuransi = CStr(CType(dataPeserta("cob")("noAsuransi"), Char()))

                Me._strTATCob = CStr(CType(dataPeserta("cob")("tglTAT"), Char()))
                Me._strTMTCob = CStr(CType(dataPeserta("cob")("tglTMT"), Char()))
                Me._strNmKelas = CStr(CType(dataPeserta("hakKelas")("keterangan"), Char()))

                Me._strKdKelas = CStr(CType(dataPeserta("hakKelas")("kode"), Char()))
                Me._strdinsos = CStr(CType(dataPeserta("informasi")("dinsos"), Char()))
                Me._strnoSKTM = CStr(CType(dataPeserta("informasi")("noSKTM"), Char()))

                Me._strprolanisPRB = CStr(CType(dataPeserta("informasi")("prolanisPRB"), Char()))
                Me._strNmJnsPeserta = CStr(CType(dataPeserta("jenisPeserta")("keterangan"), Char()))

                Me._strKdJnsPeserta = CStr(CType(dataPeserta("jenisPeserta")("kode"), Char()))
                Me._strNoRM = CStr(CType(dataPeserta("mr")("noMR"), Char()))
                Me._strnoTlp = CStr(CType(dataPeserta("mr")("noTelepon"), Char()))
                _strNama = CStr(CType(dataPeserta("nama"), Char()))

                _strNIK = CStr(CType(dataPeserta("nik"), Char()))
                _strNoKartu = CStr(CType(dataPeserta("noKartu"), Char()))
                _strPISAT = CStr(CType(dataPeserta("pisa"), Char()))

                _strKdRujukan = CStr(CType(dataPeserta("provUmum")("kdProvider"), Char()))
                _strNmRujukan = CStr(CType(dataPeserta("provUmum")("nmProvider"), Char()))
                _strSex = CStr(CType(dataPeserta("sex"), Char()))

                _strStatusPesertaKeterangan = CStr(CType(dataPeserta("statusPeserta")("keterangan"), Char()))
                _strStatusPesertaKode = CStr(CType(dataPeserta("statusPeserta")("kode"), Char()))

                _strTglKartu = CStr(CType(dataPeserta("tglCetakKartu"), Char()))

                _strTglLahir = CStr(CType(dataPeserta("tglLahir"), Char()))
                _strTAT = CStr(CType(dataPeserta("tglTAT"), Char()))
                _strTMT = CStr(CType(dataPeserta("tglTMT"), Char()))


                Me._strUmurPelayanan = CStr(CType(dataPeserta("umur")("umurSaatPelayanan"), Char()))
                Me._strUmurNow = CStr(CType(dataPeserta("umur")("umurSekarang"), Char()))
                ' Success again yields "1|<raw JSON>|" with an empty message part.
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)

            Else
                result = String.Format("{0}|{1}|{2}", "0", result, errorMsg)
                response.Close()
            End If
            response.Close()
        Catch wex As WebException
            ' This exception will be raised if the server didn't return 200 - OK
            ' Try to retrieve more information about the network error
            result = "null"
            ' A ProtocolError means an HTTP error status; the message text is built with the NIK
            ' that was searched.
            If wex.Status = WebExceptionStatus.ProtocolError Then
                errorMsg = String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NIK)
            Else
                errorMsg = wex.Message
            End If
            ' Web failures always produce "0|null|<message>".
            result = String.Format("{0}|{1}|{2}", "0", result, errorMsg)
        Finally
            If Not IsNothing(response) Then
                response.Close()
            End If
        End Try

        Return result

    End Function

End Class
