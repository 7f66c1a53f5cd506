' Sends requests to a REST service for SEP records, referrals (rujukan) and reference lookups.
' Request bodies are JSON built by hand, and replies are parsed with JavaScriptSerializer into
' nested dictionaries. Each reply is expected to carry a "metaData" object with "code" and
' "message" plus a "response" field, which the methods turn into a string, a pipe-separated status
' or a DataTable. Callers first set the property fields that a call reads, such as the SEP number,
' transaction number, referral number or user, and DeleteRujukanSEP_VClaim writes the referral
' number back. Every request goes to the shared url with headers from SetRequestHeader, and
' ToDataTable turns the lookup lists into tables.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DRAVANIX.Common.CustomParameterObject
Imports DRAVANIX.Medinfras.Common.Buntut
Imports DRAVANIX.Medinfras.Common.IntegrationClass
Imports System.Web
Imports System.Net
Imports System.Web.Script.Serialization
Imports System.Xml.Serialization
Imports System.Net.HttpWebRequest
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.UI

Partial Public Class BPJSIntegration
    Inherits BRInteractionBase


    Public Class clsSSL
        ''' <summary>
        ''' Has the RemoteCertificateValidationCallback signature and accepts a server certificate
        ''' only when the platform reported no SSL policy errors, so a name mismatch, an untrusted
        ''' chain or a missing certificate each cause rejection.
        ''' </summary>
        Public Function AcceptAllCertifications(ByVal sender As Object, ByVal certification As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
            Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
        End Function
    End Class

    ''' <summary>
    ''' Posts the link between an SEP number and a local transaction number to /SEP/map/trans and
    ''' returns the reply's "response" field as text. This holds both for a success reply and for an
    ''' HTTP error reply that has a JSON body. It reads _strNoSEP, _strNoTrans and _strppkPelayanan,
    ''' so those must be set before the call.
    ''' </summary>
    Public Function SaveMappingTransaksi() As String
        Dim response As HttpWebResponse = Nothing

        Try

            Dim request As HttpWebRequest = WebRequest.Create(url + "/SEP/map/trans")
            request.Method = "POST"
            request.ContentType = "Application/x-www-form-urlencoded"
            SetRequestHeader(request)


            ' For noSep "A", noTrans "B" and ppkPelayanan "C" the body is
            ' {"request":{"t_map_sep":{"noSep":"A","noTrans":"B","ppkPelayanan":"C"}}}. The three
            ' values go in without JSON escaping, so a quote or backslash inside one of them would
            ' break the body.
            Dim Kiriman As New System.Text.StringBuilder
            Kiriman.Append("{")
            Kiriman.Append("""request"":")
            Kiriman.Append("{")

            Kiriman.Append("""t_map_sep"":")
            Kiriman.Append("{")

            Kiriman.Append("""noSep"":")
            Kiriman.Append("""" + _strNoSEP + """")

            Kiriman.Append(",")

            Kiriman.Append("""noTrans"":")
            Kiriman.Append("""" + strNoTrans + """")
            Kiriman.Append(",")

            Kiriman.Append("""ppkPelayanan"":")
            Kiriman.Append("""" + _strppkPelayanan + """")



            Kiriman.Append("}") 't_map_sep

            Kiriman.Append("}") 'request

            Kiriman.Append("}")

            Dim Message As String = String.Empty
            Message = String.Empty
            Dim responseValue As String = String.Empty
            Dim byteBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(Kiriman.ToString())

            ' ContentLength must be the UTF-8 byte count, not the character count, and it has to
            ' be set before GetRequestStream opens the stream.
            request.ContentLength = byteBuffer.Length

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(byteBuffer, 0, byteBuffer.Length)
            requestStream.Close()
            ' HttpWebRequest throws WebException for 4xx and 5xx statuses, so those replies are
            ' handled in the catch block below rather than here.
            response = request.GetResponse()
            ' Decodes the body in the charset the server declared in its headers.
            Dim encoding As Encoding = encoding.GetEncoding(response.CharacterSet)
            Using sr = New StreamReader(response.GetResponseStream(), encoding)
                responseValue = sr.ReadToEnd()
                sr.Close()
            End Using
            Dim statusCode As Integer = response.StatusCode

            Dim jsondata As String = responseValue
            Dim ser As New JavaScriptSerializer()
            ' Deserializing to a dictionary turns nested JSON objects into nested dictionaries,
            ' which is why "metaData" can be assigned straight to a Dictionary(Of String, Object).
            ' A body that is not a JSON object throws, and that exception is not caught here.
            Dim des = ser.Deserialize(Of Dictionary(Of String, Object))(jsondata)
            Dim metaINFO As Dictionary(Of String, Object) = des("metaData")
            Message = New String(metaINFO("message"))
            ' "response" must be a JSON string at this point; an object or array cannot convert to
            ' String, and the resulting exception leaves the method.
            Dim responseField As String = des("response")
            Message = New String(metaINFO("message"))
            responseValue = New String(des("response"))
            Return responseValue

        Catch WebEx As System.Net.WebException
            ' For an HTTP error status the service still sends a JSON body, so the reply is
            ' read from the exception's response and its "response" field is returned in the
            ' same way as on success. With no reply at all (refused, timed out) an empty string is
            ' returned, as for an error reply without a response.
            response = WebEx.Response
            If IsNothing(response) Then Return String.Empty
            Dim responseStream As Stream = response.GetResponseStream()
            Dim responseValue As String = String.Empty

            ' With no encoding argument, the reader decodes the error body as UTF-8 instead of
            ' using the declared charset.
            Using sr = New StreamReader(responseStream)
                responseValue = sr.ReadToEnd()
                sr.Close()
            End Using
            Dim jsondata As String = responseValue
            Dim ser As New JavaScriptSerializer()
            Dim des = ser.Deserialize(Of Dictionary(Of String, Object))(jsondata)
            responseValue = New String(des("response"))
            Dim Message As String
            Message = responseValue
            Return responseValue

        Finally
            ' Runs on every path and closes whichever response was used, including the one taken
            ' from the exception.
            If Not IsNothing(response) Then response.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds one column per property of T, named and typed after it, in the order TypeDescriptor
    ''' reports them, then adds one row per item. An empty list yields a table that has the columns
    ''' and no rows.
    ''' </summary>
    Public Shared Function ToDataTable(Of T)(ByVal data As IList(Of T)) As DataTable
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(GetType(T))
        Dim table As New DataTable()
        For i As Integer = 0 To props.Count - 1
            Dim prop As PropertyDescriptor = props(i)
            table.Columns.Add(prop.Name, prop.PropertyType)
        Next
        ' A single values array serves every row. Rows.Add copies its contents into a new row, so
        ' refilling the array for the next item leaves earlier rows unchanged.
        Dim values As Object() = New Object(props.Count - 1) {}
        For Each item As T In data
            For i As Integer = 0 To values.Length - 1
                values(i) = props(i).GetValue(item)
            Next
            table.Rows.Add(values)
        Next
        Return table
    End Function


    ''' <summary>
    ''' Sends a DELETE with a JSON body holding _strNoRujukan and _strUser to /Rujukan/delete and
    ''' returns "flag|status|message". A success reply with a non-null "response" stores that text
    ''' in _strNoRujukan and gives "1|OK|&lt;message&gt;" for 200 or "0|ERROR|&lt;message&gt;" for
    ''' another 2xx code. A null "response" throws an exception carrying the metaData message. A
    ''' WebException gives "0|null|&lt;text&gt;" and clears _strNoRujukan.
    ''' </summary>
    Public Function DeleteRujukanSEP_VClaim() As String
        Dim strError As String = String.Empty
        Dim strCode As String = String.Empty
        Dim strValue As String = String.Empty
        Dim response As HttpWebResponse = Nothing
        Try
            Dim request As HttpWebRequest = WebRequest.Create(url + "/Rujukan/delete")
            request.Method = "DELETE"
            request.ContentType = "application/x-www-form-urlencoded"
            SetRequestHeader(request)

            Dim Kiriman As New System.Text.StringBuilder

            Kiriman.Append("{")
            Kiriman.Append("""request"":")
            Kiriman.Append("{")

            Kiriman.Append("""t_rujukan"":")
            Kiriman.Append("{")

            Kiriman.Append("""noRujukan"":")
            Kiriman.Append("""" + _strNoRujukan + """")

            Kiriman.Append(",")

            Kiriman.Append("""user"":")
            ' JavaScriptStringEncode with True escapes the user name and wraps it in double
            ' quotes, so a name containing quotes still produces valid JSON. The referral number
            ' above is inserted without this escaping.
            Kiriman.Append(Web.HttpUtility.JavaScriptStringEncode(_strUser, True))

            Kiriman.Append("}")

            Kiriman.Append("}")

            Kiriman.Append("}")
            Dim byteBuffer As Byte() = System.Text.Encoding.UTF8.GetBytes(Kiriman.ToString())

            request.ContentLength = byteBuffer.Length

            Dim requestStream As Stream = request.GetRequestStream()

            requestStream.Write(byteBuffer, 0, byteBuffer.Length)
            requestStream.Close()

            ' Error statuses throw here and jump to the WebException handler, so the status test
            ' below only separates 200 from other success codes such as 201.
            response = request.GetResponse()

            Dim encoding As Encoding = encoding.GetEncoding(response.CharacterSet)

            Using sr = New StreamReader(response.GetResponseStream(), encoding)
                strValue = sr.ReadToEnd()
            End Using

            Dim statusCode As Integer = response.StatusCode

            Dim jsondata As String = strValue
            Dim ser As New JavaScriptSerializer()
            Dim des = ser.Deserialize(Of Dictionary(Of String, Object))(jsondata)
            Dim metaINFO As Dictionary(Of String, Object) = des("metaData")
            strError = New String(metaINFO("message"))
            strCode = New String(metaINFO("code"))
            Dim responseValue As String = des("response")
            ' A JSON null "response" arrives as Nothing and takes the Else branch; any string
            ' value, even an empty one, takes the success path.
            If responseValue IsNot Nothing Then

                _strNoRujukan = des("response").ToString
                If statusCode <> HttpStatusCode.OK Then
                    '-- error
                    _strNoRujukan = String.Empty
                    _strNoRujukan = New String(des("response"))
                    strValue = String.Format("{0}|{1}|{2}", "0", "ERROR", strError)
                Else
                    '-- ok
                    _strNoRujukan = New String(des("response"))
                    strValue = String.Format("{0}|{1}|{2}", "1", "OK", strError)
                End If


            Else
                ' This is a plain Exception, not a WebException, so the handler below does not
                ' catch it. The caller receives it after the Finally block has closed the
                ' response.
                Throw New Exception(strError)

            End If


        Catch ex As System.Net.WebException
            strValue = "null"
            _strNoRujukan = String.Empty
            ' ProtocolError means the server answered with an error status. The text then names
            ' the card number from strNoKartu; for card 123 the result is "0|null|Rujukan dengan
            ' Nomor Peserta 123 tidak berhasil dilakukan!". Timeouts, refused connections and
            ' similar failures use the exception's own message instead.
            If ex.Status = WebExceptionStatus.ProtocolError Then
                strError = String.Format("Rujukan dengan Nomor Peserta {0} tidak berhasil dilakukan!", strNoKartu)
            Else
                strError = ex.Message
            End If
            strValue = String.Format("{0}|{1}|{2}", "0", strValue, strError)
        Finally
            If Not IsNothing(response) Then response.Close()
        End Try
        Return strValue
    End Function

    ''' <summary>
    ''' Looks up health facilities and returns a DataTable with one row per entry of the reply's
    ''' "faskes" array. The trimmed code and facility type form the path
    ''' /referensi/faskes/{code}/{type}. It returns Nothing when "response" is null or a
    ''' WebException occurs, since only dt is returned. Other errors, such as a missing key, pass to
    ''' the caller.
    ''' </summary>
    Public Function CekFaskes(ByVal lblkdppkRS As String, ByVal jnFaskes As String) As DataTable
        Dim callresponse As HttpWebResponse = Nothing
        Dim dt As DataTable
        Dim strError As String = String.Empty
        Dim strCode As String = String.Empty
        Dim request As HttpWebRequest = WebRequest.Create(url + "/referensi/faskes/" + lblkdppkRS.Trim + "/" + jnFaskes.Trim)
        request.Method = "GET"
        SetRequestHeader(request)
        ' This assignment changes certificate checking for every later HTTPS connection in the
        ' application domain, not just this request. It must happen before GetResponse, because
        ' the connection and TLS handshake take place there.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation


        Dim responseValue As String = String.Empty
        Try

            callresponse = request.GetResponse()
            Dim encoding As Encoding = encoding.GetEncoding(callresponse.CharacterSet)
            Using sr = New StreamReader(callresponse.GetResponseStream(), encoding)
                responseValue = sr.ReadToEnd()
            End Using
            Dim statusCode As Integer = callresponse.StatusCode
            Dim jsondata As String = responseValue
            Dim ser As New JavaScriptSerializer()
            Dim des = ser.Deserialize(Of Dictionary(Of String, Object))(jsondata)
            Dim metaINFO As Dictionary(Of String, Object) = des("metaData")
            strCode = New String(metaINFO("code"))
            strError = New String(metaINFO("message"))
            ' A JSON null "response" arrives as Nothing and leads to the Else branch, which leaves
            ' dt as Nothing.
            Dim dictResponse As Dictionary(Of String, Object) = des("response")
            If dictResponse IsNot Nothing Then
                Dim listFaskes As List(Of SEPFaskes) = New List(Of SEPFaskes)
                ' JavaScriptSerializer delivers a JSON array as a non-generic collection, so it is
                ' cast to IEnumerable and each element to a dictionary. An element that is not a
                ' JSON object fails that cast with an exception that leaves the method.
                Dim faskes As List(Of Dictionary(Of String, Object)) = (From m As Dictionary(Of String, Object) In CType(dictResponse("faskes"), IEnumerable) Select m).ToList()

                For Each temp As Dictionary(Of String, Object) In faskes
                    Dim rowFaskes As SEPFaskes = New SEPFaskes
                    ' Each element must contain "kode" and "nama", or the dictionary indexer
                    ' throws KeyNotFoundException.
                    rowFaskes.KodeFaskes = temp("kode")
                    rowFaskes.NamaFaskes = temp("nama")

                    listFaskes.Add(rowFaskes)
                Next
                ' An empty "faskes" array still gives a table with the SEPFaskes columns and no
                ' rows.
                dt = ToDataTable(listFaskes)
            Else
                strError = String.Format(strError)
                responseValue = String.Format("{0}|{1}|{2}", "0", responseValue, strError)

            End If
            callresponse.Close()
        Catch ex As System.Net.WebException
            responseValue = "null"
            responseValue = String.Format("{0}|{1}|{2}", "0", responseValue, strError)

        Finally
            If Not IsNothing(callresponse) Then callresponse.Close()
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Follows the same flow as CekFaskes for diagnoses. The trimmed filter becomes the last
    ''' segment of /referensi/diagnosa/ as it stands, without URL encoding. Each entry of the
    ''' "diagnosa" array becomes a row with its "kode" and "nama" values, and Nothing is returned
    ''' under the same conditions.
    ''' </summary>
    Public Function CekDiagnosa(ByVal filter As String) As DataTable
        Dim callresponse As HttpWebResponse = Nothing
        Dim dt As DataTable
        Dim strError As String = String.Empty
        Dim strCode As String = String.Empty
        Dim request As HttpWebRequest = WebRequest.Create(url + "/referensi/diagnosa/" + filter.Trim)
        request.Method = "GET"
        SetRequestHeader(request)
        ' Same process-wide callback assignment as in CekFaskes, also made before the connection
        ' opens in GetResponse.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

        Dim responseValue As String = String.Empty
        Try

            callresponse = request.GetResponse()
            Dim encoding As Encoding = encoding.GetEncoding(callresponse.CharacterSet)
            Using sr = New StreamReader(callresponse.GetResponseStream(), encoding)
                responseValue = sr.ReadToEnd()
            End Using
            Dim statusCode As Integer = callresponse.StatusCode
            Dim jsondata As String = responseValue
            Dim ser As New JavaScriptSerializer()
            Dim des = ser.Deserialize(Of Dictionary(Of String, Object))(jsondata)
            Dim metaINFO As Dictionary(Of String, Object) = des("metaData")
            strCode = New String(metaINFO("code"))
            strError = New String(metaINFO("message"))
            Dim dictResponse As Dictionary(Of String, Object) = des("response")
            If dictResponse IsNot Nothing Then
                Dim listDiagnosa As List(Of SEPDiagnosa) = New List(Of SEPDiagnosa)
                ' Same array handling as in CekFaskes: every element must be a JSON object
                ' containing "kode" and "nama", or the cast or lookup throws out of the method.
                Dim diag As List(Of Dictionary(Of String, Object)) = (From m As Dictionary(Of String, Object) In CType(dictResponse("diagnosa"), IEnumerable) Select m).ToList()

                For Each temp As Dictionary(Of String, Object) In diag
                    Dim rowDiag As SEPDiagnosa = New SEPDiagnosa
                    rowDiag.KodeDiagnosa = temp("kode")
                    rowDiag.NamaDiagnosa = temp("nama")

                    listDiagnosa.Add(rowDiag)
                Next
                dt = ToDataTable(listDiagnosa)
            Else
                strError = String.Format(strError)
                responseValue = String.Format("{0}|{1}|{2}", "0", responseValue, strError)

            End If
            callresponse.Close()
        Catch ex As System.Net.WebException
            responseValue = "null"
            responseValue = String.Format("{0}|{1}|{2}", "0", responseValue, strError)

        Finally
            If Not IsNothing(callresponse) Then callresponse.Close()
        End Try
        Return dt
    End Function

#Region "Properties"
    ''' <summary>
    ''' Each property below reads and writes one backing field directly, with no validation or
    ''' conversion. The HTTP methods above read these fields, so a value must be set before the call
    ''' that sends it. SaveMappingTransaksi sends this field as noSep.
    ''' </summary>
    Public Property strNoSEP() As String
        Set(value As String)
            _strNoSEP = value
        End Set
        Get
            Return _strNoSEP
        End Get

    End Property
    ''' <summary>
    ''' DeleteRujukanSEP_VClaim puts this card number into its error text when the service answers
    ''' with an error status.
    ''' </summary>
    Public Property strNoKartu() As String
        Set(value As String)
            _strNoKartu = value
        End Set
        Get
            Return _strNoKartu
        End Get
    End Property

    Public Property strNIK() As String
        Set(value As String)
            _strNIK = value
        End Set
        Get
            Return _strNIK
        End Get
    End Property
    ''' <summary>
    ''' DeleteRujukanSEP_VClaim overwrites this field with the service's reply on success and clears
    ''' it on a WebException. Reading it after that call therefore gives the result, not the number
    ''' that was sent.
    ''' </summary>
    Public Property strNoRujukan() As String
        Set(value As String)
            _strNoRujukan = value
        End Set
        Get
            Return _strNoRujukan
        End Get
    End Property


    Public Property strKdRujukan() As String
        Set(value As String)
            _strKdRujukan = value
        End Set
        Get
            Return _strKdRujukan
        End Get
    End Property
    Public Property strNmRujukan() As String
        Set(value As String)
            _strNmRujukan = value
        End Set
        Get
            Return _strNmRujukan
        End Get
    End Property
    Public Property strNama() As String
        Set(value As String)
            _strNama = value
        End Set
        Get
            Return _strNama
        End Get
    End Property

    Public Property strSex() As String
        Set(value As String)
            _strSex = value
        End Set
        Get
            Return _strSex
        End Get
    End Property

    Public Property strTglLahir() As String
        Set(value As String)
            _strTglLahir = value
        End Set
        Get
            Return _strTglLahir
        End Get
    End Property

    Public Property strTglSep() As String
        Set(value As String)
            _strTglSep = value
        End Set
        Get
            Return _strTglSep
        End Get
    End Property

    Public Property strTglRujukan() As String
        Set(value As String)
            _strTglRujukan = value
        End Set
        Get
            Return _strTglRujukan
        End Get
    End Property

    Public Property strTglPulang() As String
        Set(value As String)
            _strTglPulang = value
        End Set
        Get
            Return _strTglPulang
        End Get
    End Property

    Public Property strTglMasuk() As String
        Set(value As String)
            _strTglMasuk = value
        End Set
        Get
            Return _strTglMasuk
        End Get
    End Property

    Public Property strKdJnsPeserta() As String
        Set(value As String)
            _strKdJnsPeserta = value
        End Set
        Get
            Return _strKdJnsPeserta
        End Get
    End Property

    Public Property strNmJnsPeserta() As String
        Set(value As String)
            _strNmJnsPeserta = value
        End Set
        Get
            Return _strNmJnsPeserta
        End Get
    End Property

    Public Property strKdJnsPelayanan() As String
        Set(value As String)
            _strKdJnsPelayanan = value
        End Set
        Get
            Return _strKdJnsPelayanan
        End Get
    End Property

    Public Property strNmJnsPelayanan() As String
        Set(value As String)
            _strNmJnsPelayanan = value
        End Set
        Get
            Return _strNmJnsPelayanan
        End Get
    End Property

    Public Property strKdKelas() As String
        Set(value As String)
            _strKdKelas = value
        End Set
        Get
            Return _strKdKelas
        End Get
    End Property

    Public Property strNmKelas() As String
        Set(value As String)
            _strNmKelas = value
        End Set
        Get
            Return _strNmKelas
        End Get
    End Property

    ''' <summary>
    ''' SaveMappingTransaksi sends this field as ppkPelayanan, unescaped.
    ''' </summary>
    Public Property strppkPelayanan() As String
        Set(value As String)
            _strppkPelayanan = value
        End Set
        Get
            Return _strppkPelayanan
        End Get
    End Property

    Public Property strCatatan() As String
        Set(value As String)
            _strCatatan = value
        End Set
        Get
            Return _strCatatan
        End Get
    End Property

    Public Property strKdDiagAwal() As String
        Set(value As String)
            _strKdDiagAwal = value
        End Set
        Get
            Return _strKdDiagAwal
        End Get
    End Property

    Public Property strNmDiagAwal() As String
        Set(value As String)
            _strNmDiagAwal = value
        End Set
        Get
            Return _strNmDiagAwal
        End Get
    End Property

    ''' <summary>
    ''' The public name drops the "Tujuan" of its backing field, but both refer to the same stored
    ''' value; strNmPoli below follows the same pattern.
    ''' </summary>
    Public Property strKdPoli() As String
        Set(value As String)
            _strKdPoliTujuan = value
        End Set
        Get
            Return _strKdPoliTujuan
        End Get
    End Property

    Public Property strNmPoli() As String
        Set(value As String)
            _strNmPoliTujuan = value
        End Set
        Get
            Return _strNmPoliTujuan
        End Get
    End Property


    ''' <summary>
    ''' DeleteRujukanSEP_VClaim sends this field, JSON-escaped, as the user of the delete request.
    ''' </summary>
    Public Property strUser() As String
        Set(value As String)
            _strUser = value
        End Set
        Get
            Return _strUser
        End Get
    End Property

    Public Property strNoRM() As String
        Set(value As String)
            _strNoRM = value
        End Set
        Get
            Return _strNoRM
        End Get
    End Property

    ''' <summary>
    ''' SaveMappingTransaksi sends this field as noTrans, unescaped.
    ''' </summary>
    Public Property strNoTrans() As String
        Set(value As String)
            _strNoTrans = value
        End Set
        Get
            Return _strNoTrans
        End Get
    End Property

    Public Property strTglKartu() As String
        Set(value As String)
            _strTglKartu = value
        End Set
        Get
            Return _strTglKartu
        End Get
    End Property

    Public Property strTMT() As String
        Set(value As String)
            _strTMT = value
        End Set
        Get
            Return _strTMT
        End Get

    End Property

    Public Property strTAT() As String
        Set(value As String)
            _strTAT = value
        End Set
        Get
            Return _strTAT
        End Get
    End Property

    Public Property strPISAT() As String
        Set(value As String)
            _strPISAT = value
        End Set
        Get
            Return _strPISAT
        End Get
    End Property


    Public Property strKodeDiagnosa() As String
        Set(value As String)
            _strKodeDiagnosa = value
        End Set
        Get
            Return _strKodeDiagnosa
        End Get
    End Property

    Public Property strNamaDiagnosa() As String
        Set(value As String)
            _strNamaDiagnosa = value
        End Set
        Get
            Return _strNamaDiagnosa
        End Get
    End Property

    Public Property strLevelDiag() As String
        Set(value As String)
            _strLevelDiag = value
        End Set
        Get
            Return _strLevelDiag
        End Get
    End Property


    Public Property strKodeProsedur() As String
        Set(value As String)
            _strKodeProsedur = value
        End Set
        Get
            Return _strKodeProsedur
        End Get
    End Property

    Public Property strNamaProsedur() As String
        Set(value As String)
            _strNamaProsedur = value
        End Set
        Get
            Return _strNamaProsedur
        End Get
    End Property

    Public Property strLokasiKasus() As String
        Set(value As String)
            _strLokasiKasus = value
        End Set
        Get
            Return _strLokasiKasus
        End Get
    End Property

    Public Property strLakaLantas() As String
        Set(value As String)
            _strLakaLantas = value
        End Set
        Get
            Return _strLakaLantas
        End Get
    End Property


    Public Property strMessage() As String
        Set(value As String)
            _strMessage = value
        End Set
        Get
            Return _strMessage
        End Get
    End Property

    Public Property strKeterangan() As String
        Set(value As String)
            _strKeterangan = value
        End Set
        Get
            Return _strKeterangan
        End Get
    End Property


    Public Property strpenjamin() As String
        Set(value As String)
            _strpenjamin = value
        End Set
        Get
            Return _strpenjamin
        End Get
    End Property

    Public Property strasuransi() As String
        Set(value As String)
            _strasuransi = value
        End Set
        Get
            Return _strasuransi
        End Get
    End Property

    Public Property strjnsPeserta() As String
        Set(value As String)
            _strjnsPeserta = value
        End Set
        Get
            Return _strjnsPeserta
        End Get
    End Property

    Public Property strnoTlp() As String
        Set(value As String)
            _strnoTlp = value
        End Set
        Get
            Return _strnoTlp
        End Get
    End Property

    Public Property strnoSKTM() As String
        Set(value As String)
            _strnoSKTM = value
        End Set
        Get
            Return _strnoSKTM
        End Get
    End Property

    Public Property strTMTCob() As String
        Set(value As String)
            _strTMTCob = value
        End Set
        Get
            Return _strTMTCob
        End Get
    End Property

    Public Property strTATCob() As String
        Set(value As String)
            _strTATCob = value
        End Set
        Get
            Return _strTATCob
        End Get
    End Property


    Public Property strnoAsuransi() As String
        Set(value As String)
            _strnoAsuransi = value
        End Set
        Get
            Return _strnoAsuransi
        End Get
    End Property

    Public Property strnmAsuransi() As String
        Set(value As String)
            _strnmAsuransi = value
        End Set
        Get
            Return _strnmAsuransi
        End Get
    End Property

    Public Property strcob() As String
        Set(value As String)
            _strcob = value
        End Set
        Get
            Return _strcob
        End Get
    End Property

    Public Property streksekutif() As String
        Set(value As String)
            _streksekutif = value
        End Set
        Get
            Return _streksekutif
        End Get
    End Property


    Public Property strasalRujukan() As String
        Set(value As String)
            _strasalRujukan = value
        End Set
        Get
            Return _strasalRujukan
        End Get
    End Property

    Public Property strkeluhan() As String
        Set(value As String)
            _strkeluhan = value
        End Set
        Get
            Return _strkeluhan
        End Get
    End Property

    ''' <summary>
    ''' VB identifiers ignore case, so differences such as strnoKunjungan against _strnokunjungan do
    ''' not create separate fields.
    ''' </summary>
    Public Property strnoKunjungan() As String
        Set(value As String)
            _strnokunjungan = value
        End Set
        Get
            Return _strnokunjungan
        End Get
    End Property

    Public Property kdLayan() As String
        Set(value As String)
            _strkdlayan = value
        End Set
        Get
            Return _strkdlayan
        End Get
    End Property

    Public Property nmLayan() As String
        Set(value As String)
            _strnmlayan = value
        End Set
        Get
            Return _strnmlayan
        End Get
    End Property
    ''' <summary>
    ''' The status code and its description live in two separate fields, so setting one leaves the
    ''' other unchanged until it is set as well.
    ''' </summary>
    Public Property kdStatusPeserta() As String
        Set(value As String)
            _strStatusPesertaKode = value
        End Set
        Get
            Return _strStatusPesertaKode
        End Get
    End Property

    Public Property nmStatusPeserta() As String
        Set(value As String)
            _strStatusPesertaKeterangan = value
        End Set
        Get
            Return _strStatusPesertaKeterangan
        End Get
    End Property

    Public Property kdPerujuk() As String
        Set(value As String)
            _strkdperujuk = value
        End Set
        Get
            Return _strkdperujuk
        End Get
    End Property

    Public Property nmPerujuk() As String
        Set(value As String)
            _strnmperujuk = value
        End Set
        Get
            Return _strnmperujuk
        End Get
    End Property
    Public Property strppkDiRujuk() As String
        Set(value As String)
            _strppkDirujuk = value
        End Set
        Get
            Return _strppkDirujuk
        End Get
    End Property
    Public Property strtipeRujukan() As String
        Set(value As String)
            _strtipeRujukan = value
        End Set
        Get
            Return _strtipeRujukan
        End Get
    End Property
    Public Property strtglKLL() As String
        Set(value As String)
            _strTglKLL = value
        End Set
        Get
            Return _strTglKLL
        End Get
    End Property
    Public Property strKetKLL() As String
        Set(value As String)
            _strKetKLL = value
        End Set
        Get
            Return _strKetKLL
        End Get
    End Property

    Public Property strKatarak() As String
        Set(value As String)
            _strkatarak = value
        End Set
        Get
            Return _strkatarak
        End Get
    End Property

    Public Property strPropinsi() As String
        Set(value As String)
            _strPropinsi = value
        End Set
        Get
            Return _strPropinsi
        End Get
    End Property
    Public Property strKabupaten() As String
        Set(value As String)
            _strKabupaten = value
        End Set
        Get
            Return _strKabupaten
        End Get
    End Property
    Public Property strKecamatan() As String
        Set(value As String)
            _strKecamatan = value
        End Set
        Get
            Return _strKecamatan
        End Get
    End Property

    Public Property strSKDP() As String
        Set(value As String)
            _strSKDP = value
        End Set
        Get
            Return _strSKDP
        End Get
    End Property

    Public Property strSuplesi() As String
        Set(value As String)
            _strSuplesi = value
        End Set
        Get
            Return _strSuplesi
        End Get
    End Property

    Public Property strNoSuplesi() As String
        Set(value As String)
            _strNoSuplesi = value
        End Set
        Get
            Return _strNoSuplesi
        End Get
    End Property

    Public Property strDPJP() As String
        Set(value As String)
            _strDPJP = value
        End Set
        Get
            Return _strDPJP
        End Get
    End Property
    Public Property strProlanisPRB() As String
        Set(value As String)
            _strprolanisPRB = value
        End Set
        Get
            Return _strprolanisPRB
        End Get
    End Property

    Public Property strdinsos() As String
        Set(value As String)
            _strdinsos = value
        End Set
        Get
            Return _strdinsos
        End Get
    End Property


#End Region

End Class
