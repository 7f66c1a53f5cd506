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
    Public Function GetPesertaByNoSEP(ByVal NoSEP As String) As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty

        Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/SEP/" & NoSEP), HttpWebRequest)

        request.Method = "GET"
        SetRequestHeader(request)
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer

            response = CType(request.GetResponse(), HttpWebResponse)
            responseEncoding = Encoding.GetEncoding(response.CharacterSet)

            Using sr As New StreamReader(response.GetResponseStream(), responseEncoding)
                result = sr.ReadToEnd()
            End Using
            status = response.StatusCode

            Dim jsonData As String = result
            Dim serializer As New Web.Script.Serialization.JavaScriptSerializer()
            Dim dict As Dictionary(Of String, Object) = serializer.Deserialize(Of Dictionary(Of String, Object))(jsonData)
            Dim metadata As Dictionary(Of String, Object) = CType(dict("metaData"), Dictionary(Of String, Object))
            Dim data As Dictionary(Of String, Object)

            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("peserta"), Dictionary(Of String, Object))

                If IsNothing(data) Then
                    Throw New Exception(Message)
                End If

                _strNoKartu = New String(CType(data("noKartu"), Char()))
                _strNama = New String(CType(data("nama"), Char()))
                _strNIK = New String(CType(data("nik"), Char()))
                _strSex = New String(CType(data("sex"), Char()))
                _strTglLahir = New String(CType(data("tglLahir"), Char()))
                _strTglKartu = New String(CType(data("tglCetakKartu"), Char()))
                _strTMT = New String(CType(data("tglTMT"), Char()))
                _strTAT = New String(CType(data("tglTAT"), Char()))
                _strPISAT = New String(CType(data("pisa"), Char()))
                _strKdJnsPeserta = New String(CType(data("jenisPeserta")("kdJenisPeserta"), Char()))
                _strNmJnsPeserta = New String(CType(data("jenisPeserta")("nmJenisPeserta"), Char()))
                _strKdKelas = New String(CType(data("kelasTanggungan")("kdKelas"), Char()))
                _strNmKelas = New String(CType(data("kelasTanggungan")("nmKelas"), Char()))
                _strKdRujukan = New String(CType(data("provUmum")("kdProvider"), Char()))
                _strNmRujukan = New String(CType(data("provUmum")("nmProvider"), Char()))

                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            result = "null"

            If ex.Status = WebExceptionStatus.ProtocolError Then
                Message = String.Format("Peserta dengan Nomor Sep {0} tidak ditemukan!", NoSEP)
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


    Public Function GenerateSEP() As String
        Dim response As HttpWebResponse = Nothing
        Dim Message As String = String.Empty
        Dim response_code As String = String.Empty
        Dim result As String = String.Empty

        Try
            Dim responseEncoding As Encoding
            Dim status As Integer
            Dim request As HttpWebRequest = CType(WebRequest.Create(url + "/SEP/insert"), HttpWebRequest)

            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            SetRequestHeader(request)

            ''create input json
            Dim bufer As New StringBuilder()

            bufer.Append("{")
            bufer.Append("""request"":")
            bufer.Append("{")
            bufer.Append("""t_sep"":")
            bufer.Append("{")
            bufer.Append("""noKartu"":")
            bufer.Append("""" & _strNoKartu & """") 'noKartu
            bufer.Append(",")
            bufer.Append("""tglSep"":")
            bufer.Append("""" & _strTglSep & """") 'tglSep
            bufer.Append(",")
            bufer.Append("""tglRujukan"":")
            bufer.Append("""" & _strTglRujukan & """") 'tglRujukan
            bufer.Append(",")
            bufer.Append("""noRujukan"":")
            bufer.Append("""" & _strNoRujukan & """") 'noRujukan
            bufer.Append(",")
            bufer.Append("""ppkRujukan"":")
            bufer.Append("""" & _strKdRujukan & """") 'ppkRujukan
            bufer.Append(",")
            bufer.Append("""ppkPelayanan"":")
            bufer.Append("""" & _strppkPelayanan & """") 'ppkpelayanan
            bufer.Append(",")
            bufer.Append("""jnsPelayanan"":")
            bufer.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            bufer.Append(",")
            bufer.Append("""catatan"":")
            bufer.Append("""" & _strCatatan & """") 'catatan
            bufer.Append(",") 'diagnosa awal
            bufer.Append("""diagAwal"":")
            bufer.Append("""" & _strKdDiagAwal & """")
            bufer.Append(",") 'Poli Tujuan
            bufer.Append("""poliTujuan"":")
            bufer.Append("""" & _strKdPoliTujuan & """")
            bufer.Append(",") 'Kelas Perawatan
            bufer.Append("""klsRawat"":")
            bufer.Append("""" & _strKdKelas & """")
            bufer.Append(",")
            bufer.Append("""lakaLantas"":""")
            bufer.Append("""")
            bufer.Append(",")
            bufer.Append("""lokasiLaka"":")
            bufer.Append("""" & _strLokasiKasus & """")
            bufer.Append(",") 'User
            bufer.Append("""user"":")
            bufer.Append("""" & _strUser & """")
            bufer.Append(",") 'NoRM
            bufer.Append("""noMr"":")
            bufer.Append("""" & _strNoRM & """")
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append("}")

            Dim sendData As Byte() = Encoding.UTF8.GetBytes(bufer.ToString())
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

            Message = New String(CType(metadata("message"), Char()))
            response_code = New String(CType(metadata("code"), Char()))

            Dim response1 As String = CType(dict("response"), String)
            If Not response1 Is Nothing Then
                _strNoSEP = dict("response").ToString()
                If status <> 200 Then
                    _strNoSEP = String.Empty
                    Message = dict("response").ToString()
                    result = String.Format("{0}|{1}|{2}", "0", "", String.Format("{0} (Tanggal SEP : {1}", Message, _strTglSep))
                Else
                    _strNoSEP = New String(CType(dict("response"), Char()))
                    result = String.Format("{0}|{1}|{2}", "1", _strNoSEP.Trim, Message)
                End If
            Else
                Throw New Exception(Message)
            End If

        Catch ex As WebException

            result = "null"
            _strNoSEP = String.Empty
            If ex.Status = WebExceptionStatus.ProtocolError Then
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
            ServicePointManager.ServerCertificateValidationCallback = AddressOf customCertValidation
            'create input json
            Dim bufer As New StringBuilder()

            bufer.Append("{")
            bufer.Append("""request"":")
            bufer.Append("{")
            bufer.Append("""t_rujukan"":")
            bufer.Append("{")
            bufer.Append("""noRujukan"":")
            bufer.Append("""" & _strNoRujukan & """") 'noRujukan

            bufer.Append(",")
            bufer.Append("""ppkDirujuk"":")
            bufer.Append("""" & _strppkDirujuk & """") 'ppkDirujuk
            bufer.Append(",")
            bufer.Append("""tipe"":")
            bufer.Append("""" & _strtipeRujukan & """") 'tipe
            bufer.Append(",")
            bufer.Append("""jnsPelayanan"":")
            bufer.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            bufer.Append(",")
            bufer.Append("""catatan"":")
            bufer.Append("""" & _strKeterangan & """") 'catatan
            bufer.Append(",")
            bufer.Append("""diagRujukan"":")
            bufer.Append("""" & _strKodeDiagnosa & """") 'diagRujukan
            bufer.Append(",")
            bufer.Append("""tipeRujukan"":")
            bufer.Append("""" & _strtipeRujukan & """") 'tipeRujukan
            bufer.Append(",")
            bufer.Append("""poliRujukan"":")
            bufer.Append("""" & _strKdPoliTujuan & """") 'poliRujukan
            bufer.Append(",")
            bufer.Append("""user"":")
            bufer.Append("""" & _strUser & """") 'user
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append("}")

            Dim sendData As Byte() = Encoding.UTF8.GetBytes(bufer.ToString())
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

            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("rujukan"), Dictionary(Of String, Object))

                If IsNothing(response) Then
                    Throw New Exception(Message)
                End If

                _strNoRujukan = New String(CType(data("noRujukan"), Char()))
                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            result = "null"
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
            Dim bufer As New StringBuilder()

            bufer.Append("{")
            bufer.Append("""request"":")
            bufer.Append("{")
            bufer.Append("""t_sep"":")
            bufer.Append("{")
            bufer.Append("""noKartu"":")
            bufer.Append("""" & _strNoKartu & """") 'noKartu
            bufer.Append(",")
            bufer.Append("""tglSep"":")
            bufer.Append("""" & _strTglSep & """") 'tglSep
            bufer.Append(",")
            bufer.Append("""ppkPelayanan"":")
            bufer.Append("""" & _strppkPelayanan & """") 'ppkpelayanan
            bufer.Append(",")
            bufer.Append("""jnsPelayanan"":")
            bufer.Append("""" & _strKdJnsPelayanan & """") 'jnsPelayanan
            bufer.Append(",")
            bufer.Append("""klsRawat"":")
            bufer.Append("""" & _strKdKelas & """") 'klsRawat
            bufer.Append(",") 'NoRM
            bufer.Append("""noMR"":")
            bufer.Append("""" & _strNoRM & """")
            bufer.Append(",")
            bufer.Append("""rujukan"":")
            bufer.Append("{")
            bufer.Append("""asalRujukan"":")
            bufer.Append("""" & _strasalRujukan & """") 'asalRujukan
            bufer.Append(",")
            bufer.Append("""tglRujukan"":")
            bufer.Append("""" & _strTglRujukan & """") 'tglRujukan
            bufer.Append(",")
            bufer.Append("""noRujukan"":")
            bufer.Append("""" & _strNoRujukan & """") 'noRujukan
            bufer.Append(",")
            bufer.Append("""ppkRujukan"":")
            bufer.Append("""" & _strKdRujukan & """") 'ppkRujukan
            bufer.Append("}")
            bufer.Append(",")
            bufer.Append("""catatan"":")
            bufer.Append("""" & _strCatatan & """") 'catatan
            bufer.Append(",") 'diagnosa awal
            bufer.Append("""diagAwal"":")
            bufer.Append("""" & _strKdDiagAwal & """")
            bufer.Append(",") 'Poli Tujuan
            bufer.Append("""poli"":")
            bufer.Append("{")
            bufer.Append("""tujuan"":")
            bufer.Append("""" & _strKdPoliTujuan & """") 'tujuan
            bufer.Append(",")
            bufer.Append("""eksekutif"":")
            bufer.Append("""" & _streksekutif & """") 'eksekutif
            bufer.Append("}")
            bufer.Append(",") 'cob
            bufer.Append("""cob"":")
            bufer.Append("{")
            bufer.Append("""cob"":")
            bufer.Append("""" & _strcob & """") 'cob
            bufer.Append("}")
            bufer.Append(",") 'katarak
            bufer.Append("""katarak"":")
            bufer.Append("{")
            bufer.Append("""katarak"":")
            bufer.Append("""" & _strkatarak & """") 'katarak
            bufer.Append("}")
            bufer.Append(",") 'jaminan
            bufer.Append("""jaminan"":")
            bufer.Append("{")
            bufer.Append("""lakaLantas"":")
            bufer.Append("""" & _strLakaLantas & """") 'lakaLantas
            bufer.Append(",") 'penjamin
            bufer.Append("""penjamin"":")
            bufer.Append("{")
            bufer.Append("""penjamin"":")
            bufer.Append("""" & _strpenjamin & """") 'penjamin
            bufer.Append(",") 'tglKejadian
            bufer.Append("""tglKejadian"":")
            bufer.Append("""" & _strTglKLL & """") 'tglKejadian
            bufer.Append(",")
            bufer.Append("""keterangan"":")
            bufer.Append("""" & _strKetKLL & """") 'keterangan
            bufer.Append(",") 'suplesi
            bufer.Append("""suplesi"":")
            bufer.Append("{")
            bufer.Append("""suplesi"":")
            bufer.Append("""" & _strSuplesi & """") 'suplesi
            bufer.Append(",") 'noSepSuplesi
            bufer.Append("""noSepSuplesi"":")
            bufer.Append("""" & _strNoSuplesi & """") 'noSepSuplesi
            bufer.Append(",") 'lokasiLaka
            bufer.Append("""lokasiLaka"":")
            bufer.Append("{")
            bufer.Append("""kdPropinsi"":")
            bufer.Append("""" & _strPropinsi & """") 'lokasiLaka.kdPropinsi
            bufer.Append(",") 'lokasiLaka.kdKabupaten
            bufer.Append("""kdKabupaten"":")
            bufer.Append("""" & _strKabupaten & """") 'lokasiLaka.kdKabupaten
            bufer.Append(",") 'lokasiLaka.kdKecamatan
            bufer.Append("""kdKecamatan"":")
            bufer.Append("""" & _strKecamatan & """") 'lokasiLaka.kdKecamatan
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append(",") 'skdp
            bufer.Append("""skdp"":")
            bufer.Append("{")
            bufer.Append("""noSurat"":")
            bufer.Append("""" & _strSKDP & """") 'skdp.noSurat
            bufer.Append(",") 'skdp.kodeDPJP
            bufer.Append("""kodeDPJP"":")
            bufer.Append("""" & _strDPJP & """") 'skdp.kodeDPJP
            bufer.Append("}")
            bufer.Append(",")
            bufer.Append("""noTelp"":")
            bufer.Append("""" & _strnoTlp & """") 'noTelp
            bufer.Append(",")
            bufer.Append("""user"":")
            bufer.Append("""" & _strUser & """") 'User
            bufer.Append("}")
            bufer.Append("}")
            bufer.Append("}")

            Dim sendData As Byte() = Encoding.UTF8.GetBytes(bufer.ToString())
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

            If response_code = "200" Then
                Dim response1 As Dictionary(Of String, Object) = CType(dict("response"), Dictionary(Of String, Object))
                data = CType(response1("sep"), Dictionary(Of String, Object))

                If IsNothing(response) Then
                    Throw New Exception(Message)
                End If

                _strCatatan = New String(CType(data("catatan"), Char()))
                _strNmDiagAwal = New String(CType(data("diagnosa"), Char()))
                _strNmJnsPelayanan = New String(CType(data("jnsPelayanan"), Char()))
                _strKdJnsPelayanan = New String(CType(data("kelasRawat"), Char()))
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

                _strKdPoliTujuan = New String(CType(data("poli"), Char()))
                _streksekutif = New String(CType(data("poliEksekutif"), Char()))
                _strTglSep = New String(CType(data("tglSep"), Char()))


                result = String.Format("{0}|{1}|{2}", "1", result, String.Empty)
            Else
                Throw New Exception(Message)
            End If

            response.Close()

        Catch ex As WebException

            result = "null"

            If ex.Status = WebExceptionStatus.ProtocolError Then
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
#End Region

End Class
