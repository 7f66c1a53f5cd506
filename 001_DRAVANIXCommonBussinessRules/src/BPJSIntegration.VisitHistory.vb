Imports System.Data.SqlClient
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Web.Script.Serialization
Imports System.Linq

Partial Public Class BPJSIntegration
    Inherits DRAVANIX.Common.BussinessRules.BRInteractionBase

#Region "Vclaim"

    ''' <summary>
    ''' Asks the service for every visit recorded under the card with a GET on url &amp;
    ''' "/SEP/peserta/" &amp; NoPeserta, using the headers from SetRequestHeader. Each entry of
    ''' response.list becomes a RiwayatKunjungan, and ToDataTable turns the collected list into the
    ''' returned table. The caller gets Nothing when the reply carries a null response or when
    ''' GetResponse throws a WebException; the test for the unknown card 0009999999999 expects
    ''' exactly that. Exceptions of any other type, such as a missing JSON key, are not caught here
    ''' and reach the caller.
    ''' </summary>
    Public Function GetRiwayatKunjunganVclaimByNoKartu(ByVal NoPeserta As String) As DataTable
        Dim _httpWebResponse As HttpWebResponse
        Dim message As String = String.Empty
        Dim code As String = String.Empty
        ' The card number goes into the path as given, with no Trim, unlike GetRujukanFaskes2,
        ' which trims its card number first.
        Dim httpWebRequest As HttpWebRequest = WebRequest.Create(url & "/SEP/peserta/" & NoPeserta)
        httpWebRequest.Method = "GET"
        ' Headers have to be in place before GetResponse sends the request. SetRequestHeader is
        ' the step that every method here uses for that.
        Me.SetRequestHeader(httpWebRequest)
        Dim responseEncoding As Encoding
        Dim dtData As DataTable

        Dim responseText As String = String.Empty

        Try
            Dim responseStream As StreamReader
            ' GetResponse throws WebException both for a failed connection and for an HTTP error
            ' status. The parsing below therefore runs only on a successful reply.
            _httpWebResponse = httpWebRequest.GetResponse()
            ' The reader decodes the body with the charset the server names in its Content-Type,
            ' so text is read in the encoding the service declared.
            responseEncoding = Encoding.GetEncoding(_httpWebResponse.CharacterSet)
            responseStream = New StreamReader(_httpWebResponse.GetResponseStream, responseEncoding)
            ' The inner Try disposes the reader even when ReadToEnd fails. Disposing the
            ' StreamReader also closes the underlying response stream.
            Try
                responseText = responseStream.ReadToEnd
            Finally
                If (Not responseStream Is Nothing) Then
                    responseStream.Dispose()
                End If
            End Try

            Dim responseCode As Integer = _httpWebResponse.StatusCode
            Dim response As String = responseText
            Dim objData As New JavaScriptSerializer
            ' The JSON body becomes nested Dictionary(Of String, Object) values, so every lookup
            ' below goes by key and by late binding. A body that is not valid JSON makes the
            ' serializer throw ArgumentException, which is not caught here.
            Dim result As Dictionary(Of String, Object) = objData.Deserialize(Of Dictionary(Of String, Object))(response)
            ' The Dictionary indexer throws KeyNotFoundException when metaData is absent, and the
            ' same holds below for response and list. The reply must therefore carry these keys
            ' even when response is null.
            Dim metaData As Dictionary(Of String, Object) = result("metaData")

            message = New String(metaData.Item("message"))
            code = New String(metaData.Item("code"))

            Dim mapResponse As Dictionary(Of String, Object) = result("response")
            ' When response is JSON null, no table is built and dtData stays Nothing, which is
            ' what the caller then receives.
            If mapResponse IsNot Nothing Then
                ' count is converted implicitly to Int16, so a value above 32767 throws
                ' OverflowException, and that exception leaves the method.
                Dim count As Int16 = mapResponse.Item("count")
                Dim listRtnRiwayatKunjungan As New List(Of RiwayatKunjungan)
                ' The list array is cast element by element through IEnumerable. Every entry must
                ' be a JSON object, or Cast throws InvalidCastException. An empty array leaves the
                ' loop below with nothing to add.
                Dim listRiwayatKunjungan As List(Of Dictionary(Of String, Object)) = DirectCast(mapResponse("list"), IEnumerable).Cast(Of Dictionary(Of String, Object)).ToList()

                For Each dataRiwayat In listRiwayatKunjungan
                    Dim rtnRes As New RiwayatKunjungan
                    rtnRes.noSEP = dataRiwayat.Item("noSEP")
                    ' tglSEP and tglPulang arrive as JSON text. The tests compare the tglSEP
                    ' column with DateTime.Today, so the member holds a Date, and a yyyy-MM-dd
                    ' string becomes midnight of that day.
                    rtnRes.tglSEP = dataRiwayat.Item("tglSEP")
                    rtnRes.tglPulang = dataRiwayat.Item("tglPulang")
                    rtnRes.jnsPelayanan = dataRiwayat.Item("jnsPelayanan")
                    ' poliTujuan and diagnosa are nested JSON objects read by late-bound indexing
                    ' on Object. If either one is null in the reply, the lookup throws instead of
                    ' leaving the fields empty.
                    rtnRes.kdPoli = dataRiwayat.Item("poliTujuan")("kdPoli")
                    rtnRes.nmPoli = dataRiwayat.Item("poliTujuan")("nmPoli")
                    rtnRes.kdDiagnosa = dataRiwayat.Item("diagnosa")("kodeDiagnosa")
                    rtnRes.nmDiagnosa = dataRiwayat.Item("diagnosa")("namaDiagnosa")

                    listRtnRiwayatKunjungan.Add(rtnRes)
                Next

                ' The tests select rows on noSEP and read kdDiagnosa, nmPoli, tglSEP and
                ' tglPulang, so the table's columns carry the names of the RiwayatKunjungan
                ' members filled above.
                dtData = Me.ToDataTable(Of RiwayatKunjungan)(listRtnRiwayatKunjungan)
            Else
                message = String.Format("Peserta tidak valid! Status Peserta '{0}'", message)
                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
            End If

            _httpWebResponse.Close()

        Catch wex As WebException
            responseText = If(responseText = "null", "", responseText)
            ' ProtocolError means the server answered with an HTTP error status, and that case is
            ' worded as the card not being found. Other statuses, such as a failed connection,
            ' keep the exception's own text.
            message = If(wex.Status = WebExceptionStatus.ProtocolError, String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NoPeserta), wex.Message)
            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            ' The Finally closes the response on the paths where parsing throws before the Close
            ' above. When GetResponse itself threw, _httpWebResponse was never assigned and there
            ' is nothing to close.
            If Not IsNothing(_httpWebResponse) Then
                _httpWebResponse.Close()
            End If
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Reads one level of the region reference list. A suplesi of "propinsi" requests
    ''' referensi/propinsi and ignores kode; "kabupaten" requests the entries under propinsi code
    ''' kode; any other value requests the kecamatan entries under kabupaten code kode. Every level
    ''' is mapped into SEPPropinsi, so the columns are KodePropinsi and NamaPropinsi even for
    ''' kabupaten and kecamatan entries. A null response or a WebException leaves the result as
    ''' Nothing.
    ''' </summary>
    Public Function GetSuplesi(ByVal suplesi As String, ByVal kode As String) As DataTable
        Dim _httpWebResponse As HttpWebResponse
        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim dtData As DataTable

        Dim httpWebRequest As HttpWebRequest
        ' The comparison is exact and case-sensitive, so "Propinsi" falls through to the kecamatan
        ' path. kode is trimmed only on the last two paths, and a Nothing kode there throws
        ' NullReferenceException before any request is made.
        If suplesi = "propinsi" Then
            httpWebRequest = WebRequest.Create(Me.url + "referensi/propinsi")
        ElseIf suplesi = "kabupaten" Then
            httpWebRequest = WebRequest.Create(Me.url + "referensi/kabupaten/propinsi/" & kode.Trim)
        Else
            httpWebRequest = WebRequest.Create(Me.url + "referensi/kecamatan/kabupaten/" & kode.Trim)
        End If

        httpWebRequest.Method = "GET"
        SetRequestHeader(httpWebRequest)
        ' ServicePointManager.ServerCertificateValidationCallback is process-wide. Assigning it
        ' here changes certificate checking for every later HTTPS request in the application
        ' domain, not only this one. It has to be set before GetResponse opens the connection.
        ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

        Dim responseText As String = String.Empty
        Try
            Dim responseStream As StreamReader
            _httpWebResponse = httpWebRequest.GetResponse()
            Dim responseEncoding As Encoding = Encoding.GetEncoding(_httpWebResponse.CharacterSet)
            responseStream = New StreamReader(_httpWebResponse.GetResponseStream, responseEncoding)

            Try
                responseText = responseStream.ReadToEnd
            Finally
                If (Not responseStream Is Nothing) Then
                    responseStream.Dispose()
                End If
            End Try

            Dim responseCode As Integer = _httpWebResponse.StatusCode
            Dim response As String = responseText
            Dim objData As New JavaScriptSerializer

            Dim result As Dictionary(Of String, Object) = objData.Deserialize(Of Dictionary(Of String, Object))(response)
            Dim metaData As Dictionary(Of String, Object) = result("metaData")

            code = New String(metaData.Item("code"))
            message = New String(metaData.Item("message"))

            Dim mapResponse As Dictionary(Of String, Object) = result("response")
            If mapResponse IsNot Nothing Then
                Dim listRtnSuplesi As New List(Of SEPPropinsi)()
                ' The kode and nama of each entry fill KodePropinsi and NamaPropinsi. For example,
                ' a kecamatan entry named KEBAYORAN BARU comes back under NamaPropinsi, which is
                ' what the reference-list test reads.
                Dim listSuplesi As List(Of Dictionary(Of String, Object)) = DirectCast(mapResponse("list"), IEnumerable).Cast(Of Dictionary(Of String, Object)).ToList()
                For Each dataSuplesi In listSuplesi
                    Dim rtnRes As New SEPPropinsi()
                    rtnRes.KodePropinsi = dataSuplesi.Item("kode")
                    rtnRes.NamaPropinsi = dataSuplesi.Item("nama")

                    listRtnSuplesi.Add(rtnRes)
                Next

                dtData = Me.ToDataTable(Of SEPPropinsi)(listRtnSuplesi)
            Else
                message = String.Format(message)
                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)

            End If
            _httpWebResponse.Close()
        Catch wex As WebException
            responseText = If(responseText = "null", "", responseText)
            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(_httpWebResponse) Then
                _httpWebResponse.Close()
            End If
        End Try

        Return dtData
    End Function

    ''' <summary>
    ''' Lists the referrals held for a card. A faskes of "1" requests Rujukan/List/Peserta and any
    ''' other value requests Rujukan/RS/List/Peserta; the card number is trimmed first. Unlike the
    ''' other lists here, the entries sit under response.rujukan. Each entry gives NoRujukan from
    ''' noKunjungan and TglRujukan from tglKunjungan, plus ppkPerujuk and Spesialis from the nama of
    ''' provPerujuk and poliRujukan. A null response or a WebException gives Nothing.
    ''' </summary>
    Public Function GetRujukanFaskes2(ByVal nokartu As String, ByVal faskes As String) As DataTable
        Dim _httpWebResponse As HttpWebResponse
        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim dataTable As DataTable

        Dim httpWebRequest As HttpWebRequest
        If faskes = "1" Then
            httpWebRequest = WebRequest.Create(Me.url + "Rujukan/List/Peserta/" & nokartu.Trim)
        Else
            httpWebRequest = WebRequest.Create(Me.url + "Rujukan/RS/List/Peserta/" & nokartu.Trim)
        End If

        httpWebRequest.Method = "GET"
        SetRequestHeader(httpWebRequest)
        ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation

        Dim responseText As String = String.Empty
        Try

            Dim responseStream As StreamReader
            _httpWebResponse = httpWebRequest.GetResponse()
            Dim responseEncoding As Encoding = Encoding.GetEncoding(_httpWebResponse.CharacterSet)
            responseStream = New StreamReader(_httpWebResponse.GetResponseStream, responseEncoding)
            Try
                responseText = responseStream.ReadToEnd
            Finally
                If (Not responseStream Is Nothing) Then
                    responseStream.Dispose()
                End If
            End Try

            Dim responseCode As Integer = _httpWebResponse.StatusCode
            Dim response As String = responseText
            Dim objData As New JavaScriptSerializer

            Dim result As Dictionary(Of String, Object) = objData.Deserialize(Of Dictionary(Of String, Object))(response)
            Dim metaData As Dictionary(Of String, Object) = result("metaData")

            code = New String(metaData.Item("code"))
            message = New String(metaData.Item("message"))

            Dim mapResponse As Dictionary(Of String, Object) = result("response")
            If mapResponse IsNot Nothing Then
                Dim listRtnSEPFaskes2 As New List(Of SEPFaskes2)()
                Dim listSEPFaskes2 As List(Of Dictionary(Of String, Object)) = DirectCast(mapResponse("rujukan"), IEnumerable).Cast(Of Dictionary(Of String, Object)).ToList()
                For Each dataSEPFaskes2 In listSEPFaskes2
                    Dim rtnRes As New SEPFaskes2()
                    rtnRes.NoRujukan = dataSEPFaskes2.Item("noKunjungan")
                    rtnRes.TglRujukan = dataSEPFaskes2.Item("tglKunjungan")
                    ' provPerujuk and poliRujukan have to be non-null objects. Only their nama is
                    ' copied; no other field of these objects is read.
                    rtnRes.ppkPerujuk = dataSEPFaskes2.Item("provPerujuk")("nama")
                    rtnRes.Spesialis = dataSEPFaskes2.Item("poliRujukan")("nama")

                    listRtnSEPFaskes2.Add(rtnRes)
                Next

                dataTable = Me.ToDataTable(Of SEPFaskes2)(listRtnSEPFaskes2)
            Else
                message = String.Format(message)
            End If
            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
            _httpWebResponse.Close()
        Catch wex As WebException
            responseText = If(responseText = "null", "", responseText)
            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(_httpWebResponse) Then
                _httpWebResponse.Close()
            End If
        End Try

        Return dataTable
    End Function

    ''' <summary>
    ''' Sends the same request and applies the same parsing and mapping as
    ''' GetRiwayatKunjunganVclaimByNoKartu, diagnosis columns included. It likewise returns Nothing
    ''' on a null response or a WebException. The SEP test uses it to read tglPulang back after
    ''' UpdateTanggalPulang.
    ''' </summary>
    Public Function GetRiwayatKunjunganByNoKartu(ByVal NoPeserta As String) As DataTable
        Dim _httpWebResponse As HttpWebResponse
        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim _dataTable As DataTable
        Dim httpWebRequest As HttpWebRequest = WebRequest.Create(Me.url & "/SEP/peserta/" & NoPeserta)

        httpWebRequest.Method = "GET"
        Me.SetRequestHeader(httpWebRequest)
        Dim responseEncoding As Encoding

        Dim responseText As String = String.Empty

        Try

            Dim responseStream As StreamReader
            _httpWebResponse = httpWebRequest.GetResponse()
            responseEncoding = Encoding.GetEncoding(_httpWebResponse.CharacterSet)
            responseStream = New StreamReader(_httpWebResponse.GetResponseStream, responseEncoding)
            Try
                responseText = responseStream.ReadToEnd
            Finally
                If (Not responseStream Is Nothing) Then
                    responseStream.Dispose()
                End If
            End Try

            Dim responseCode As Integer = _httpWebResponse.StatusCode
            Dim response As String = responseText
            Dim objData As New JavaScriptSerializer

            Dim result As Dictionary(Of String, Object) = objData.Deserialize(Of Dictionary(Of String, Object))(response)
            Dim metaData As Dictionary(Of String, Object) = result("metaData")
            message = New String(metaData.Item("message"))
            code = New String(metaData.Item("code"))
            Dim mapResponse As Dictionary(Of String, Object) = result("response")
            If mapResponse IsNot Nothing Then
                Dim count As Int16 = mapResponse.Item("count")
                Dim listRtnRiwayatKunjungan As New List(Of RiwayatKunjungan)
                Dim listRiwayatKunjungan As List(Of Dictionary(Of String, Object)) = DirectCast(mapResponse("list"), IEnumerable).Cast(Of Dictionary(Of String, Object)).ToList()

                For Each dataRiwayat In listRiwayatKunjungan
                    Dim rtnRes As New RiwayatKunjungan
                    rtnRes.noSEP = dataRiwayat.Item("noSEP")
                    rtnRes.tglSEP = dataRiwayat.Item("tglSEP")
                    rtnRes.tglPulang = dataRiwayat.Item("tglPulang")
                    rtnRes.jnsPelayanan = dataRiwayat.Item("jnsPelayanan")
                    rtnRes.kdPoli = dataRiwayat.Item("poliTujuan")("kdPoli")
                    rtnRes.nmPoli = dataRiwayat.Item("poliTujuan")("nmPoli")
                    rtnRes.kdDiagnosa = dataRiwayat.Item("diagnosa")("kodeDiagnosa")
                    rtnRes.nmDiagnosa = dataRiwayat.Item("diagnosa")("namaDiagnosa")

                    listRtnRiwayatKunjungan.Add(rtnRes)
                Next

                _dataTable = Me.ToDataTable(Of RiwayatKunjungan)(listRtnRiwayatKunjungan)
            Else
                message = String.Format("Peserta tidak valid! Status Peserta '{0}'", message)
                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
            End If

            _httpWebResponse.Close()

        Catch wex As WebException
            responseText = If(responseText = "null", "", responseText)

            ' An HTTP error status is worded as the card not being found. Connection failures and
            ' other statuses keep wex.Message.
            message = If(wex.Status = WebExceptionStatus.ProtocolError,
                String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NoPeserta),
               wex.Message)

            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(_httpWebResponse) Then
                _httpWebResponse.Close()
            End If
        End Try

        Return _dataTable
    End Function


    ''' <summary>
    ''' Fetches the card's whole visit list in the same way as GetRiwayatKunjunganByNoKartu, then
    ''' keeps only the visits whose tglSEP lies between calAwal and calAkhir, both ends included.
    ''' The filtering happens here after the full reply has arrived, because the request carries no
    ''' dates. Each entry supplies only its SEP number, dates, service type and clinic.
    ''' </summary>
    Public Function GetRiwayatKunjunganTglByNoKartu(ByVal NoPeserta As String, ByVal calAwal As Date, ByVal calAkhir As Date) As DataTable
        Dim _httpWebResponse As HttpWebResponse
        Dim message As String = String.Empty
        Dim code As String = String.Empty
        Dim _dataTable As DataTable
        Dim httpWebRequest As HttpWebRequest = WebRequest.Create(Me.url & "/SEP/peserta/" & NoPeserta)

        httpWebRequest.Method = "GET"
        Me.SetRequestHeader(httpWebRequest)
        Dim responseEncoding As Encoding

        Dim responseText As String = String.Empty

        Try

            Dim responseStream As StreamReader
            _httpWebResponse = httpWebRequest.GetResponse()
            responseEncoding = Encoding.GetEncoding(_httpWebResponse.CharacterSet)
            responseStream = New StreamReader(_httpWebResponse.GetResponseStream, responseEncoding)
            Try
                responseText = responseStream.ReadToEnd
            Finally
                If (Not responseStream Is Nothing) Then
                    responseStream.Dispose()
                End If
            End Try

            Dim responseCode As Integer = _httpWebResponse.StatusCode
            Dim response As String = responseText
            Dim objData As New JavaScriptSerializer

            Dim result As Dictionary(Of String, Object) = objData.Deserialize(Of Dictionary(Of String, Object))(response)
            Dim metaData As Dictionary(Of String, Object) = result("metaData")

            message = New String(metaData.Item("message"))
            code = New String(metaData.Item("code"))

            Dim mapResponse As Dictionary(Of String, Object) = result("response")
            If mapResponse IsNot Nothing Then
                Dim count As Int16 = mapResponse.Item("count")
                Dim listRtnRiwayatKunjungan As New List(Of RiwayatKunjungan)
                Dim listRiwayatKunjungan As List(Of Dictionary(Of String, Object)) = DirectCast(mapResponse("list"), IEnumerable).Cast(Of Dictionary(Of String, Object)).ToList()

                For Each dataRiwayat In listRiwayatKunjungan
                    Dim rtnRes As New RiwayatKunjungan
                    rtnRes.noSEP = dataRiwayat.Item("noSEP")
                    rtnRes.tglSEP = dataRiwayat.Item("tglSEP")
                    rtnRes.tglPulang = dataRiwayat.Item("tglPulang")
                    rtnRes.jnsPelayanan = dataRiwayat.Item("jnsPelayanan")
                    rtnRes.kdPoli = dataRiwayat.Item("poliTujuan")("kdPoli")
                    rtnRes.nmPoli = dataRiwayat.Item("poliTujuan")("nmPoli")
                    ' The bounds compare whole Date values. With calAwal = calAkhir = today, a SEP
                    ' dated today at midnight is kept; with calAwal = today + 1 and calAkhir =
                    ' today + 9 it is dropped, as the visit-history test checks. If tglSEP carried
                    ' a time of day, a calAkhir at midnight of that same day would drop it.
                    If rtnRes.tglSEP >= calAwal And rtnRes.tglSEP <= calAkhir Then
                        listRtnRiwayatKunjungan.Add(rtnRes)
                    End If

                Next

                ' The table is built from the filtered list only, so visits outside the range
                ' never reach it.
                _dataTable = Me.ToDataTable(Of RiwayatKunjungan)(listRtnRiwayatKunjungan)

            Else
                message = String.Format("Peserta tidak valid! Status Peserta '{0}'", message)
                responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
            End If

            _httpWebResponse.Close()

        Catch wex As WebException
            responseText = If(responseText = "null", "", responseText)

            message = If(wex.Status = WebExceptionStatus.ProtocolError,
                String.Format("Peserta dengan Nomor Kartu {0} tidak ditemukan!", NoPeserta),
               wex.Message)

            responseText = String.Format("{0}|{1}|{2}", "0", responseText, message)
        Finally
            If Not IsNothing(_httpWebResponse) Then
                _httpWebResponse.Close()
            End If
        End Try

        Return _dataTable
    End Function


#End Region


End Class
