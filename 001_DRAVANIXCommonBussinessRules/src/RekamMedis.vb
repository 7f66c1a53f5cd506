Imports DRAVANIX.Medinfras.Common.BussinessRules

''' <summary>
''' Returns a patient's history as disconnected DataTables, and every method follows the same steps
''' on the inherited _mainConnection: build a SqlCommand, bind the arguments as parameters, open the
''' connection, Fill, and close in Finally. The connection is one shared field that each method
''' opens itself, so calls must not overlap on one instance. SqlConnection.Open throws on a
''' connection that is already open, and that exception would end in the Catch like any other
''' failure.
''' </summary>
Public Class RekamMedis

    Inherits BRInteractionBase

    ''' <summary>
    ''' Reads the history for one NoRM from stored procedure sprs_RekammedisHistory. The columns
    ''' come entirely from the procedure; this code only names the table RekammedisHistory.
    ''' </summary>
    Public Function GetHistoryRekamMedis(NoRM As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "sprs_RekammedisHistory"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dt As New DataTable("RekammedisHistory")
        ' The adapter keeps cmd as its SelectCommand by reference, so setting the connection and
        ' adding parameters after this line still changes what Fill runs.
        Dim da As New SqlClient.SqlDataAdapter(cmd)
        cmd.Connection = _mainConnection
        Try
            ' The name/value overload of Add binds NoRM by value under @NoRM and infers the SQL
            ' type from the .NET value.
            cmd.Parameters.Add("@NoRM", NoRM)
            ' Opened explicitly, so Fill leaves the connection open as it found it. The Finally
            ' block is what closes it, both on success and on failure.
            _mainConnection.Open()
            da.Fill(dt)
            ' Finally runs before this value reaches the caller. The DataTable already holds its
            ' rows and does not need the open connection.
            Return dt
        Catch ex As Exception
            ' The exception is published and not rethrown, so execution falls through to End
            ' Function and the caller receives Nothing instead of a table. A failure at Open, in
            ' the procedure or in Fill all end this way, so callers must test for Nothing.
            ExceptionManager.Publish(ex)
        Finally
            ' Close does not throw on a connection that never opened, so this also runs after an
            ' Open failure. The command and adapter are disposed after it.
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try


    End Function

    Public Function GetRegistration2(NoRM As String, filter As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        cmd.CommandText = "dbo.[sprm_DataKunjunganPasien]"
        cmd.CommandType = CommandType.StoredProcedure
        Dim dt As New DataTable("Registrations")
        Dim da As New SqlClient.SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            cmd.Parameters.AddWithValue("@NoRM", NoRM)
            cmd.Parameters.AddWithValue("@app", filter)
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds the visit list itself as one inline UNION ALL over seven registration sources,
    ''' wrapped in derived table x, so that the caller's filter and the sort can refer to the
    ''' unified column names.
    ''' </summary>
    Public Function GetRegistration(NoRM As String, filter As String) As DataTable


        ' VB compares a Nothing string as equal to "", so a Nothing or empty filter adds nothing
        ' and the text reads ") x ORDER BY". A non-empty filter is raw SQL on the columns of x,
        ' e.g. ServiceUnitName = 'IGD'. It is concatenated directly before ORDER BY with no
        ' separator, so it must end in whitespace.
        If filter <> "" Then
            filter = " where " & filter
        End If

        Dim cmd As New SqlClient.SqlCommand
        ' Each of the seven branches is limited to the given norm and Batal=0, and each returns
        ' nine columns in the same positions, which UNION ALL requires. The clinic branch joins
        ' rj_reg to rj_transhd, so a registration appears once per header row. The rd_reg rows are
        ' labelled 'IGD'. The ri_reg rows carry an in-to-out range. The other labels are mcu_reg
        ' as 'Medical Check Up', lb_trnshdpnj as 'Laboratorium' with nolab as Noreg, and posted
        ' fm_hdbebas rows as 'Farmasi' with noresep as Noreg. NmPenjaminBayar falls back to
        ' 'PRIBADI'.
        cmd.CommandText = "SELECT * FROM (SELECT r.Noreg, " _
            & "       (convert(varchar,r.TglRegistrasi,106) + ' ' + r.Jamreg) AS TglDatang, " _
            & "       r.Jamreg AS JamDatang, " _
            & "       (SELECT TOP 1 nmpoli FROM rj_poliklinik WHERE kdpoli=h.kdpoli) AS ServiceUnitName, " _
            & "       (SELECT TOP 1 nama FROM medis WHERE kode=h.kddokter) AS NmDokter, " _
            & "       ISNULL((SELECT nmsmf FROM smf WHERE kdsmf = (SELECT dokkdsmf FROM medis WHERE kode=h.kddokter)),'') AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdinstansi), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       ISNULL((SELECT kddiagnosa FROM rj_diagpasien WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=h.noreg AND nobukti=h.nobukti),'') AS kddiagnosa, " _
            & "       ISNULL((SELECT nmdiagnosa FROM diagnosa WHERE kddiagnosa = (SELECT kddiagnosa FROM rj_diagpasien WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=h.noreg AND nobukti=h.nobukti)),'') AS nmdiagnosa " _
            & "FROM         rj_reg r INNER JOIN rj_transhd h ON r.noreg = h.noreg " _
            & "WHERE        r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.Noreg, " _
            & "       (convert(varchar,r.TglDatang,106) + ' ' + r.JamDatang) AS TglDatang, " _
            & "       r.JamDatang AS JamDatang, " _
            & "       'IGD' AS ServiceUnitName, " _
            & "       (SELECT TOP 1 nama FROM medis WHERE kode=r.kddokter) AS NmDokter, " _
            & "       ISNULL((SELECT nmsmf FROM smf WHERE kdsmf = (SELECT dokkdsmf FROM medis WHERE kode=r.kddokter)),'') AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdperusahaan), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       ISNULL((SELECT kddiagnosa FROM rd_diagpasien WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg),'') AS kddiagnosa, " _
            & "       ISNULL((SELECT nmdiagnosa FROM diagnosa WHERE kddiagnosa = (SELECT kddiagnosa FROM rd_diagpasien WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg)),'') AS nmdiagnosa " _
            & "FROM         rd_reg r " _
            & "WHERE        r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.Noreg, " _
            & "       (convert(varchar,r.Tglmasuk,106) + ' ' + r.JamMasuk) + ' to ' + (convert(varchar,r.tglkeluar,106) + ' ' + r.JamKeluar) AS TglDatang, " _
            & "       r.Jammasuk + ' | ' + r.jamkeluar AS JamDatang, " _
            & "       RTRIM((SELECT TOP 1 nmruang FROM ruang where kdruang = r.kdruang)) + ' | ' + RTRIM((SELECT nmkelas FROM ri_kelas WHERE kdkelas=r.kdkelas)) AS ServiceUnitName, " _
            & "       (SELECT TOP 1 nama FROM medis WHERE kode=r.kddokter) AS NmDokter, " _
            & "       ISNULL((SELECT nmsmf FROM smf WHERE kdsmf=r.kdsmf),'') AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=(SELECT kdinstansi FROM ri_penjaminBayar WHERE noreg=r.noreg)), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       ISNULL((SELECT TOP 1 kddiagnosa FROM ri_diagnosa WHERE jndiagnosa IN (SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg),'') AS kddiagnosa, " _
            & "       ISNULL((SELECT TOP 1 nmdiagnosa FROM diagnosa WHERE kddiagnosa IN (SELECT kddiagnosa FROM ri_diagnosa WHERE jndiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg)),'') AS nmdiagnosa " _
            & "FROM         ri_reg r " _
            & "WHERE        r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.Noreg, " _
            & "       (convert(varchar,r.Tgltrans,106) + ' ' + r.JamTrans) AS TglDatang, " _
            & "       r.Jamtrans AS JamDatang, " _
            & "       'Medical Check Up' AS ServiceUnitName, " _
            & "       (SELECT TOP 1 nama FROM medis WHERE kode=r.kddokter) AS NmDokter, " _
            & "       ISNULL((SELECT nmsmf FROM smf WHERE kdsmf = (SELECT dokkdsmf FROM medis WHERE kode=r.kddokter)),'') AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdinstansi), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       '' AS kddiagnosa, " _
            & "       '' AS nmdiagnosa " _
            & "FROM         mcu_reg r " _
            & "WHERE        r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.Noreg, " _
            & "       (convert(varchar,r.Tgltrans,106) + ' ' + r.JamTrans) AS TglDatang, " _
            & "       r.Jamtrans AS JamDatang, " _
            & "       (SELECT TOP 1 nmpmedis FROM md_pnjmedis WHERE kdpmedis = r.kdpenunjangmedis ) AS ServiceUnitName, " _
            & " (SELECT CASE " _
            & " WHEN LEN(RTRIM(r.dokterluar)) > 0 THEN  r.dokterluar " _
            & " ELSE ISNULL((SELECT nama FROM medis WHERE kode = (SELECT nopengirim FROM md_reg WHERE noreg = r.noreg AND kdpengirim = (SELECT nilai FROM setvar WHERE kode = 'kdPDokPrak' AND APP='RS_'))), '') " _
            & "End As Dokter ) AS NmDokter , " _
            & " (SELECT CASE " _
            & " WHEN LEN(RTRIM(r.dokterluar)) > 0 THEN  '' " _
            & " ELSE ISNULL((SELECT nmsmf FROM smf WHERE kdsmf=(SELECT dokkdsmf FROM medis WHERE kode=(SELECT nopengirim FROM md_reg WHERE noreg = r.noreg AND kdpengirim = (SELECT nilai FROM setvar WHERE kode='kdPDokPrak' AND APP='RS_')))), '') " _
            & "End As NmSMF) AS NmSMF , " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdinstansi), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       ISNULL((SELECT kddiagnosa FROM md_diagnosa WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg),'') AS kddiagnosa, " _
            & "       ISNULL((SELECT nmdiagnosa FROM diagnosa WHERE kddiagnosa = (SELECT kddiagnosa FROM md_diagnosa WHERE kdjnsdiagnosa=(SELECT nilai FROM SetVar WHERE kode='kdjnsdiagutama' AND app='RS_') AND noreg=r.noreg)),'') AS nmdiagnosa " _
            & "FROM         md_reg r " _
            & "WHERE        r.norm <> '' AND r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.nolab as Noreg, " _
            & "       (convert(varchar,r.Tgltrans,106) + ' ' + r.JamTrans) AS TglDatang, " _
            & "       r.Jamtrans AS JamDatang, " _
            & "       'Laboratorium' AS ServiceUnitName, " _
            & "(SELECT case when LEN(RTRIM(dokterluar)) > 0 THEN dokterluar ELSE isnull(m.nama,'')  END AS Dokter " _
            & "FROM lb_trnshdpnj LEFT JOIN medis m ON lb_trnshdpnj.kdpengirim = ( SELECT nilai FROM setvar WHERE kode = 'KDPDOKPRAK' AND app = 'RS_') " _
            & "AND lb_trnshdpnj.nopengirim = m.kode" _
            & "  WHERE lb_trnshdpnj.nolab = r.nolab) AS NmDokter, " _
            & "       '' AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdinstansi), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       '' AS kddiagnosa, " _
            & "       '' AS nmdiagnosa " _
            & "FROM         lb_trnshdpnj r " _
            & "WHERE        r.norm <> '' AND r.norm = @norm AND r.Batal=0 " _
            & "UNION ALL " _
            & "SELECT        r.noresep as Noreg, " _
            & "       (convert(varchar,r.Tglresep,106) + ' ' + r.JamResep) AS TglDatang, " _
            & "       r.Jamresep AS JamDatang, " _
            & "       'Farmasi' AS ServiceUnitName, " _
            & "       '' AS NmDokter, " _
            & "       '' AS NmSMF, " _
            & "       ISNULL((SELECT TOP 1 nminstansi FROM instansi WHERE kdinstansi=r.kdinstansi), 'PRIBADI') AS NmPenjaminBayar, " _
            & "       '' AS kddiagnosa, " _
            & "       '' AS nmdiagnosa " _
            & "FROM         fm_hdbebas r " _
            & "WHERE        r.norm <> '' AND r.norm = @norm AND r.Batal=0 AND r.posting = 1) x " & filter & "ORDER BY CAST(LEFT(x.TglDatang, 11) AS datetime) DESC, x.JamDatang DESC"

        ' The ORDER BY casts the first 11 characters of TglDatang to datetime. Convert style 106
        ' yields dd mon yyyy, which is 2+1+3+1+4 = 11 characters, so only the date is cast; for
        ' ri_reg rows that is the admission date. Ties are broken by JamDatang compared as text,
        ' descending. Under the default CONCAT_NULL_YIELDS_NULL setting, any NULL date or time
        ' part makes that row's concatenated TglDatang or JamDatang NULL.
        cmd.CommandType = CommandType.Text
        ' The column names come from the first branch's aliases. kddiagnosa and nmdiagnosa take
        ' the diagnosis whose type equals the SetVar value with kode 'kdjnsdiagutama' and app
        ' 'RS_', and the mcu, laboratory and pharmacy branches always return ''. For md_reg and
        ' laboratory rows, NmDokter is dokterluar when it holds non-blank text. Otherwise it is
        ' the medis name found through the sender whose kdpengirim equals SetVar 'kdPDokPrak'. A
        ' scalar subquery without TOP 1 makes SQL Server raise an error if it returns more than
        ' one row, and that error ends in the Catch.
        Dim dt As New DataTable("Registrations")
        Dim da As New SqlClient.SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            ' Only this one parameter is bound, and every branch compares r.norm to it. The
            ' md_reg, laboratory and pharmacy branches also exclude rows whose norm is empty.
            cmd.Parameters.AddWithValue("@NoRM", NoRM)
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists posted prescription headers (posting=1) for one registration from fm_hdresep,
    ''' fm_hdresepRD and fm_hdresepRI. There is no ORDER BY, so row order is whatever SQL Server
    ''' returns.
    ''' </summary>
    Public Function GetPrescription(Noreg As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        ' jamresep is rebuilt from its first two characters, a colon, and its last two characters
        ' after trailing spaces are trimmed; a stored '0930' becomes '09:30'. nmdokter and
        ' tipepenjualanresep become '' when no medis row or no stdfielddt row with kdfield
        ' 'TIPERESEP' matches.
        cmd.CommandText = "SELECT        h.noreg, " _
            & "       h.noresep, " _
            & "       h.tglresep, " _
            & "       (LEFT(h.jamresep,2) + ':' + RIGHT(RTRIM(h.jamresep),2)) AS jamresep, " _
            & "       h.dokter AS kddokter, " _
            & "       ISNULL((SELECT nama FROM medis WHERE kode=h.dokter),'') AS nmdokter, " _
            & "       ISNULL((SELECT nmkduser FROM stdfielddt WHERE kdfield='TIPERESEP' AND kduser=h.TipePenjualanResep),'') AS tipepenjualanresep " _
            & "FROM         fm_hdresep h " _
            & "WHERE        h.noreg = @noreg AND h.posting=1 " _
            & "UNION ALL " _
            & "SELECT        h.noreg, " _
            & "       h.noresep, " _
            & "       h.tglresep, " _
            & "       (LEFT(h.jamresep,2) + ':' + RIGHT(RTRIM(h.jamresep),2)) AS jamresep, " _
            & "       h.dokter AS kddokter, " _
            & "       ISNULL((SELECT nama FROM medis WHERE kode=h.dokter),'') AS nmdokter, " _
            & "       ISNULL((SELECT nmkduser FROM stdfielddt WHERE kdfield='TIPERESEP' AND kduser=h.TipePenjualanResep),'') AS tipepenjualanresep " _
            & "FROM         fm_hdresepRD h " _
            & "WHERE        h.noreg = @noreg AND h.posting=1 " _
            & "UNION ALL " _
            & "SELECT        h.noreg, " _
            & "       h.noresep, " _
            & "       h.tglresep, " _
            & "       (LEFT(h.jamresep,2) + ':' + RIGHT(RTRIM(h.jamresep),2)) AS jamresep, " _
            & "       h.dokter AS kddokter, " _
            & "       ISNULL((SELECT nama FROM medis WHERE kode=h.dokter),'') AS nmdokter, " _
            & "       ISNULL((SELECT nmkduser FROM stdfielddt WHERE kdfield='TIPERESEP' AND kduser=h.TipePenjualanResep),'') AS tipepenjualanresep " _
            & "FROM         fm_hdresepRI h " _
            & "WHERE        h.noreg = @noreg AND h.posting=1 "
        cmd.CommandType = CommandType.Text
        Dim dt As New DataTable("Prescriptions")
        Dim da As New SqlClient.SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            ' This one value serves the @noreg reference in each of the three branches.
            cmd.Parameters.AddWithValue("@Noreg", Noreg)
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists posted laboratory headers from lb_trnshd, lb_trnshdUGD and lb_trnshdRI by noreg. It
    ''' also lists lb_trnshdPNJ headers whose nolab equals the same argument, so Noreg may also be a
    ''' lab number.
    ''' </summary>
    Public Function GetLaboratoryTest(Noreg As String) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        ' In the lb_trnshdPNJ branch, noreg is filled from nolab and kddokter from nopengirim. The
        ' sending doctor's name falls back to dokterluar when no medis row matches. userIDvalidasi
        ' is usrupdate only when validasi = 1 and '' otherwise, while the other branches return
        ' usrvalidasi as stored.
        cmd.CommandText = "SELECT        t.noreg, " _
            & "       t.nolab, " _
            & "       t.tgldaftar AS tglperiksa, " _
            & "       t.jamdaftar AS jamperiksa, " _
            & "       t.kddokter, " _
            & "       (SELECT nama FROM medis WHERE kode=t.kddokter) AS nmdokterpengirim, " _
            & "       t.IsSemua AS isHasilSemua, " _
            & "       t.validasi AS isHasilValidasi, " _
            & "       t.usrvalidasi AS userIDvalidasi " _
            & "FROM         lb_trnshd t " _
            & "WHERE        t.noreg=@noreg AND t.posting=1 " _
            & "UNION ALL " _
            & "SELECT        t.noreg, " _
            & "       t.nolab, " _
            & "       t.tgldaftar AS tglperiksa, " _
            & "       t.jamdaftar AS jamperiksa, " _
            & "       t.kddokter, " _
            & "       (SELECT nama FROM medis WHERE kode=t.kddokter) AS nmdokterpengirim, " _
            & "       t.IsSemua AS isHasilSemua, " _
            & "       t.validasi AS isHasilValidasi, " _
            & "       t.usrvalidasi AS userIDvalidasi " _
            & "FROM         lb_trnshdUGD t " _
            & "WHERE        t.noreg=@noreg AND t.posting=1 " _
            & "UNION ALL " _
            & "SELECT        t.noreg, " _
            & "       t.nolab, " _
            & "       t.tgldaftar AS tglperiksa, " _
            & "       t.jamdaftar AS jamperiksa, " _
            & "       t.kddokter, " _
            & "       (SELECT nama FROM medis WHERE kode=t.kddokter) AS nmdokterpengirim, " _
            & "       t.IsSemua AS isHasilSemua, " _
            & "       t.validasi AS isHasilValidasi, " _
            & "       t.usrvalidasi AS userIDvalidasi " _
            & "FROM         lb_trnshdRI t " _
            & "WHERE        t.noreg=@noreg AND t.posting=1 " _
            & "UNION ALL " _
            & "SELECT        t.nolab AS noreg, " _
            & "       t.nolab, " _
            & "       t.tgltrans AS tglperiksa, " _
            & "       t.jamtrans AS jamperiksa, " _
            & "       t.nopengirim AS kddokter, " _
            & "       ISNULL((SELECT nama FROM medis WHERE kode=t.nopengirim), t.dokterluar) AS nmdokterpengirim, " _
            & "       t.IsSemua AS isHasilSemua, " _
            & "       t.validasi AS isHasilValidasi, " _
            & "       CASE WHEN(t.validasi=1) THEN(t.usrupdate) ELSE('') End AS userIDvalidasi " _
            & "FROM         lb_trnshdPNJ t " _
            & "WHERE        t.nolab=@noreg AND t.posting=1"
        cmd.CommandType = CommandType.Text
        Dim dt As New DataTable("LaboratoryTests")
        Dim da As New SqlClient.SqlDataAdapter(cmd)

        cmd.Connection = _mainConnection
        Try
            ' One value is compared with noreg in three branches and with nolab in the last.
            cmd.Parameters.AddWithValue("@Noreg", Noreg)
            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try


    End Function


    ''' <summary>
    ''' tambahan utk hemodialisa (detil)  masukkan notransaksi optional tp sebagai parameter wajib apabila KdKelTrnsaksi =04
    ''' </summary>
    Public Function GetTransaction(NoReg As String, KdKelompokTransaksi As String, Optional NoTransaksi As String = "") As DataTable

        ' Selects one of six fixed queries by KdKelompokTransaksi. The code is matched as an exact
        ' string, so "1" does not select "01". Every query filters on @noreg, and only codes "04"
        ' and "05" also filter on a specific transaction number.
        Dim cmd As New SqlClient.SqlCommand

        Select Case KdKelompokTransaksi
            Case "01"
                ' Services are grouped per registration, service code, doctor and unit, with
                ' quantities summed. For example, two rj_transdt rows for the same service and
                ' doctor in one clinic, with QtyLayan 1 and 2, give one row with Qty 3. Urutan '1'
                ' marks the rj, rd and ri sources and '2' the md sources, so sorting by Urutan,
                ' kdunit and nmlayan lists the first group first. Service codes missing from
                ' rs_tarifpelayanan are dropped by the inner join, and a missing doctor gives ''.
                cmd.CommandText = "SELECT * FROM (SELECT '1' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.QtyLayan) AS Qty, h.kdpoli AS kdunit, (SELECT nmpoli FROM rj_poliklinik WHERE kdpoli=h.kdpoli) AS nmunit FROM rj_transdt d INNER JOIN rj_transhd h ON d.noreg=h.noreg AND d.nobukti=h.nobukti INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama, h.kdpoli UNION ALL SELECT '1' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.Qty) AS Qty, 'IGD' AS kdunit, 'I G D' AS nmunit FROM rd_dttransaksi d INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama UNION ALL SELECT '1' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.Qty) AS Qty, 'RR' AS kdunit, 'Ruang Perawatan' AS nmunit FROM ri_dttransaksi d INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama UNION ALL SELECT '2' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.Qty) AS Qty, d.kdruanglayan AS kdunit, (SELECT nmpmedis FROM md_pnjmedis WHERE kdpmedis=d.kdruanglayan) AS nmunit FROM md_dttransaksirj d INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama, d.kdruanglayan UNION ALL SELECT '2' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.Qty) AS Qty, h.kdpenunjangmedis AS kdunit, (SELECT nmpmedis FROM md_pnjmedis WHERE kdpmedis=h.kdpenunjangmedis) AS nmunit FROM md_dttransaksird d INNER JOIN md_hdtransaksird h ON d.noreg=h.noreg AND d.nobukti=h.nobukti INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama, h.kdpenunjangmedis UNION ALL SELECT '2' AS Urutan, d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, ISNULL(m.nama,'') AS NmDokter, SUM(d.Qty) AS Qty, d.kdruanglayan AS kdunit, (SELECT nmpmedis FROM md_pnjmedis WHERE kdpmedis=d.kdruanglayan) AS nmunit FROM md_dttransaksi d INNER JOIN rs_tarifpelayanan t ON d.kdlayan=t.kdlayan LEFT JOIN medis m ON d.kddokter=m.kode WHERE d.noreg = @noreg GROUP BY d.Noreg, d.Kdlayan, t.NmLayan, d.KdDokter, m.nama, d.kdruanglayan) a ORDER BY a.Urutan, a.kdunit, a.nmlayan"

            Case "02"
                ' Returns medicine lines from six detail tables joined to fm_item, one row per
                ' detail line, with no grouping and no ordering. The first branch reads QtyBayar
                ' and takes its unit from the line's satuan. The other branches read Qty and take
                ' the unit from the item's satuankc. Lines whose kdbarang is missing from fm_item
                ' are dropped.
                cmd.CommandText = "SELECT d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan, '' AS KdDokter, '' AS NmDokter, d.QtyBayar AS Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=d.satuan) AS nmsatuan " _
                    & "FROM         rj_transrjalanobatdt d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan, '' AS KdDokter, '' AS NmDokter, d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         rd_dttrobat d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         ri_dttrobat d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrobatrj d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrobatrd d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmDesc1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrobat d INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg"
            Case "03"
                ' Has the same shape as "02" but uses lg_item and its NmBarang1 name. The first
                ' branch reads QtyPakai, and every branch takes its unit name from the item's
                ' satuankc.
                cmd.CommandText = "SELECT d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan, '' AS KdDokter, '' AS NmDokter, d.QtyPakai AS Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         rj_transrjalanlogistikdt d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan, '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         rd_dttrlogistik d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         ri_dttrlogistik d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrlogistikrj d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrlogistikrd d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg " _
                    & "UNION ALL " _
                    & "SELECT         d.Noreg, d.KdBarang AS KdLayan, i.NmBarang1 AS NmLayan,  '' AS KdDokter, '' AS NmDokter,  d.Qty, " _
                    & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=i.satuankc) AS nmsatuan " _
                    & "FROM         md_dttrlogistik d INNER JOIN lg_item i ON d.kdbarang=i.kdbarang " _
                    & "WHERE         noreg = @noreg"
            Case "04" '<--- hemodialisa (detil) 

                ' Returns the lines of one prescription, whose noresep is given in NoTransaksi and
                ' must also belong to NoReg, searched across three header/detail table pairs.
                ' NmBarang appends kadar and kdsatuan when kadar is positive: nmdesc1 'ABC', kadar
                ' 500 and kdsatuan 'mg' give 'ABC 500 mg'. Otherwise NmBarang is the trimmed name
                ' alone. Jenis is 'R/' when jenis = 1, and rows are ordered by tglinsert and then
                ' ikutobat.
                cmd.CommandText = "SELECT * FROM ( " _
                                  & "SELECT    h.NoResep, h.Noreg, h.Dokter AS KdDokter, ISNULL((SELECT nama FROM medis WHERE kode=h.Dokter),'') AS NmDokter, " _
                                  & "d.KdBarang, NmBarang=CASE WHEN(i.kadar>0) THEN(RTRIM(i.nmdesc1)+' '+RTRIM(CAST(i.kadar AS VARCHAR))+' '+RTRIM(i.kdsatuan)) ELSE (RTRIM(i.nmdesc1)) END, d.qtysatuan, d.qtyresep, d.hasil, " _
                                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=d.satobat) AS nmsatuan, " _
                                  & " Jenis=CASE WHEN(d.jenis=1) THEN('R/') ELSE('') END, d.updater, d.lupdate, d.tglinsert, d.ikutobat " _
                                  & "FROM         fm_dtresep d INNER JOIN fm_hdresep h ON d.noresep = h.noresep INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                                  & "WHERE        h.noreg = @noreg AND h.noresep = @NoTransaksi " _
                                  & "UNION ALL " _
                                  & "SELECT    h.NoResep, h.Noreg, h.Dokter AS KdDokter, ISNULL((SELECT nama FROM medis WHERE kode=h.Dokter),'') AS NmDokter, " _
                                  & "d.KdBarang, NmBarang=CASE WHEN(i.kadar>0) THEN(RTRIM(i.nmdesc1)+' '+RTRIM(CAST(i.kadar AS VARCHAR))+' '+RTRIM(i.kdsatuan)) ELSE (RTRIM(i.nmdesc1)) END, d.qtysatuan, d.qtyresep, d.hasil, " _
                                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=d.satobat) AS nmsatuan, " _
                                  & " Jenis=CASE WHEN(d.jenis=1) THEN('R/') ELSE('') END, d.updater, d.lupdate, d.tglinsert, d.ikutobat " _
                                  & "FROM         fm_dtreseprd d INNER JOIN fm_hdreseprd h ON d.noresep = h.noresep INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                                  & "WHERE        h.noreg = @noreg AND h.noresep = @NoTransaksi " _
                                  & "UNION ALL " _
                                  & "SELECT        h.NoResep, h.Noreg, h.Dokter AS KdDokter, ISNULL((SELECT nama FROM medis WHERE kode=h.Dokter),'') AS NmDokter, " _
                                  & "d.KdBarang, NmBarang=CASE WHEN(i.kadar>0) THEN(RTRIM(i.nmdesc1)+' '+RTRIM(CAST(i.kadar AS VARCHAR))+' '+RTRIM(i.kdsatuan)) ELSE (RTRIM(i.nmdesc1)) END, d.qtysatuan, d.qtyresep, d.hasil, " _
                                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='SATUAN' AND kduser=d.satobat) AS nmsatuan,  " _
                                  & " Jenis=CASE WHEN(d.jenis=1) THEN('R/') ELSE('') END, d.updater, d.lupdate, d.tglinsert, d.ikutobat " _
                                  & "FROM         fm_dtresepri d INNER JOIN fm_hdresepri h ON d.noresep = h.noresep INNER JOIN fm_item i ON d.kdbarang=i.kdbarang " _
                                  & "WHERE        h.noreg = @noreg AND h.noresep = @NoTransaksi) a ORDER BY a.tglinsert, a.ikutobat"

            Case "05"
                ' Returns the tests of one lab number (NoTransaksi) within NoReg from the three
                ' lb_trnsdt tables, with names from lb_test. Tests without an lb_test entry are
                ' dropped by the inner join.
                cmd.CommandText = "SELECT d.kdtest, i.nmtest, d.Qty " _
                  & "FROM lb_trnsdt d INNER JOIN lb_test i ON d.kdtest=i.kdtest " _
                  & "WHERE d.noreg = @noreg AND d.nolab = @NoTransaksi " _
                  & "UNION ALL " _
                  & "SELECT d.kdtest, i.nmtest, d.Qty " _
                  & "FROM    lb_trnsdtugd d INNER JOIN lb_test i ON d.kdtest=i.kdtest " _
                  & "WHERE d.noreg = @noreg AND d.nolab = @NoTransaksi " _
                  & "UNION ALL " _
                  & "SELECT d.kdtest, i.nmtest, d.Qty " _
                  & "FROM         lb_trnsdtri d INNER JOIN lb_test i ON d.kdtest=i.kdtest " _
                  & "WHERE         d.noreg = @noreg AND d.nolab = @NoTransaksi"

            Case "99"
                ' Returns diagnoses from three tables, with the type name looked up in stdfielddt
                ' under 'JNDIAGNOSA'. The ri_diagnosa branch reads its type from jndiagnosa
                ' instead of kdjnsdiagnosa. The LEFT JOIN keeps diagnoses that have no matching
                ' doctor, and their nmdokter is NULL.
                cmd.CommandText = "SELECT d.Noreg, d.kddiagnosa, i.nmdiagnosa, d.kddokter, m.nama AS nmdokter, " _
                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='JNDIAGNOSA' AND kduser=d.kdjnsdiagnosa) AS nmjnsdiagnosa " _
                  & "FROM         rj_diagpasien d INNER JOIN diagnosa i ON d.kddiagnosa=i.kddiagnosa LEFT JOIN medis m ON d.kddokter = m.kode " _
                  & "WHERE         noreg = @noreg " _
                  & "UNION ALL " _
                  & "SELECT d.Noreg, d.kddiagnosa, i.nmdiagnosa, d.kddokter, m.nama AS nmdokter, " _
                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='JNDIAGNOSA' AND kduser=d.kdjnsdiagnosa) AS nmjnsdiagnosa " _
                  & "FROM         rd_diagpasien d INNER JOIN diagnosa i ON d.kddiagnosa=i.kddiagnosa LEFT JOIN medis m ON d.kddokter = m.kode " _
                  & "WHERE         noreg = @noreg " _
                  & "UNION ALL " _
                  & "SELECT d.Noreg, d.kddiagnosa, i.nmdiagnosa, d.kddokter, m.nama AS nmdokter, " _
                  & "       (SELECT nmkduser FROM stdfielddt WHERE kdfield='JNDIAGNOSA' AND kduser=d.jndiagnosa) AS nmjnsdiagnosa " _
                  & "FROM         ri_diagnosa d INNER JOIN diagnosa i ON d.kddiagnosa=i.kddiagnosa LEFT JOIN medis m ON d.kddokter = m.kode " _
                  & "WHERE         noreg = @noreg"
            ' For any other code CommandText stays the empty string a new SqlCommand starts with.
            ' Fill then throws, and the Catch turns that into a Nothing result.
            Case Else

        End Select

        cmd.CommandType = CommandType.Text
        Dim dt As New DataTable("Transactions")
        Dim da As New SqlClient.SqlDataAdapter(cmd)


        cmd.Connection = _mainConnection
        Try
            ' Bound for every code, because each query filters on @noreg.
            cmd.Parameters.AddWithValue("@NoReg", NoReg)

            ' Only the "04" and "05" queries reference @NoTransaksi, so the Optional argument must
            ' be supplied for these two codes. The other queries never read it.
            If KdKelompokTransaksi = "04" Or KdKelompokTransaksi = "05" Then
                cmd.Parameters.AddWithValue("@NoTransaksi", NoTransaksi)
            End If

            _mainConnection.Open()
            da.Fill(dt)
            Return dt
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            cmd.Dispose()
            da.Dispose()
        End Try
    End Function


End Class
