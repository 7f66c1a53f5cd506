' Holds one rd_tindakan record in typed properties and moves it to and from SQL Server through
' stored procedures. Callers fill the properties, then call Insert, Update or Delete. Each of
' these builds a SqlCommand on the inherited _mainConnection, binds the fields as parameters,
' opens the connection, runs the procedure and closes the connection again in Finally. Insert
' reads the record number back into Counter, and Update and Delete send it as an input.
' SelectByNoReg and SelectAll return DataTables instead. Exceptions raised inside the Try blocks
' are published through ExceptionManager and show up only as a False or Nothing result.
Imports DRAVANIX.Common
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

''' <summary>
''' Insert, Update, Delete and SelectAll override members of BRInteractionBase, which also supplies
''' _mainConnection and ConnectionString.
''' </summary>
Public Class TindakkanRD
	Inherits BRInteractionBase
	''' <summary>
	''' Each field backs one property below and is passed as a parameter value. A field the caller
	''' never sets keeps the default SqlString or other Sql type value, which is Null.
	''' </summary>
	Private _kdtindakan As SqlString
	Private _kdgolopr As SqlString
	Private _kdanestesi As SqlString
	Private _noreg As SqlString
	Private _usrupdate As SqlString
	Private _usrinsert As SqlString
	Private _jamopr As SqlString
	Private _jamAkhopr As SqlString
	Private _norm As SqlString
	Private _kddropr As SqlString
	Private _kddranes As SqlString
	Private _keterangan As SqlString
	Private _smf As SqlString
	Private _tmpOpr As SqlString
	Private _tglopr As SqlDateTime
	Private _tglAkhopr As SqlDateTime
	Private _tglupdate As SqlDateTime
	Private _tglinsert As SqlDateTime
	Private _counter As SqlDecimal
	''' <summary>
	''' Starts as SqlBoolean.Null, not False, until Cito is set.
	''' </summary>
	Private _cito As SqlBoolean


	'constructor
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' The parameterless base constructor still runs implicitly before the inherited
	''' ConnectionString is assigned.
	''' </summary>
	Public Sub New(ByVal strConnectionString As String)
		ConnectionString = strConnectionString
	End Sub

	''' <summary>
	''' IsSuccess starts as False and becomes True only after ExecuteNonQuery completes, so any
	''' caught failure returns False.
	''' </summary>
	Public Overrides Function Insert() As Boolean
		Dim IsSuccess As Boolean

		Dim SqlCmd As New SqlCommand
		SqlCmd.CommandText = "sprd_tindakan_insert"
		SqlCmd.CommandType = CommandType.StoredProcedure
		SqlCmd.Connection = _mainConnection


		Try
			' @counter is an output parameter, so the procedure creates the record number,
			' and Insert copies it into Counter.
			SqlCmd.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Output, False, 18, 0, "", DataRowVersion.Proposed, _counter))
			' Each value is the field itself, so a field still Null is sent as a database null.
			' The source-column and row-version arguments matter only to data adapter updates and
			' have no effect on a direct ExecuteNonQuery.
			SqlCmd.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
			SqlCmd.Parameters.Add(New SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtindakan))
			SqlCmd.Parameters.Add(New SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgolopr))
			SqlCmd.Parameters.Add(New SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdanestesi))
			' Precision 23 and scale 3 with size 8 describe SQL Server datetime.
			SqlCmd.Parameters.Add(New SqlParameter("@tglopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglopr))
			SqlCmd.Parameters.Add(New SqlParameter("@tglAkhopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglAkhopr))
			SqlCmd.Parameters.Add(New SqlParameter("@jamopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamopr))
			SqlCmd.Parameters.Add(New SqlParameter("@jamAkhopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamAkhopr))
			SqlCmd.Parameters.Add(New SqlParameter("@kddropr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddropr))
			SqlCmd.Parameters.Add(New SqlParameter("@kddranes", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddranes))
			SqlCmd.Parameters.Add(New SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _cito))
			SqlCmd.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))
			' The size is the full length of the note, e.g. "  jahit  " gives 9. If
			' Keterangan was never set, _keterangan is Null and .Value throws here. The catch
			' then publishes it and Insert returns False without touching the database.
			SqlCmd.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.Text, _keterangan.Value.Length, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _keterangan))
			SqlCmd.Parameters.Add(New SqlParameter("@smf", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _smf))
			SqlCmd.Parameters.Add(New SqlParameter("@tmpopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _tmpOpr))
			' The connection is opened only after every parameter is bound, so a failure while
			' binding happens before anything is opened.
			_mainConnection.Open()
			SqlCmd.ExecuteNonQuery()
			' This assignment goes straight to the field, so the Null check in the Counter setter
			' does not apply to the returned value.
			_counter = SqlCmd.Parameters("@counter").Value

			IsSuccess = True
		Catch ex As Exception
			ExceptionManager.Publish(ex)
		Finally
			' Runs on success and on failure. Closing a SqlConnection that is already closed does
			' nothing, so this adds no second error when Open itself failed.
			_mainConnection.Close()
			SqlCmd.Dispose()
		End Try
		Return IsSuccess

	End Function

	Public Overrides Function Update() As Boolean
		Dim IsSuccess As Boolean

		Dim SqlCmd As New SqlCommand
		SqlCmd.CommandText = "sprd_tindakan_update"
		SqlCmd.CommandType = CommandType.StoredProcedure
		SqlCmd.Connection = _mainConnection

		Try
			SqlCmd.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
			SqlCmd.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
			SqlCmd.Parameters.Add(New SqlParameter("@kdtindakan", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdtindakan))
			SqlCmd.Parameters.Add(New SqlParameter("@kdgolopr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdgolopr))
			SqlCmd.Parameters.Add(New SqlParameter("@kdanestesi", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kdanestesi))
			SqlCmd.Parameters.Add(New SqlParameter("@tglopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglopr))
			SqlCmd.Parameters.Add(New SqlParameter("@tglAkhopr", SqlDbType.DateTime, 8, ParameterDirection.Input, False, 23, 3, "", DataRowVersion.Proposed, _tglAkhopr))
			SqlCmd.Parameters.Add(New SqlParameter("@jamopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamopr))
			SqlCmd.Parameters.Add(New SqlParameter("@jamAkhopr", SqlDbType.Char, 5, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _jamAkhopr))
			SqlCmd.Parameters.Add(New SqlParameter("@kddropr", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddropr))
			SqlCmd.Parameters.Add(New SqlParameter("@kddranes", SqlDbType.Char, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _kddranes))
			SqlCmd.Parameters.Add(New SqlParameter("@cito", SqlDbType.Bit, 1, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _cito))
			SqlCmd.Parameters.Add(New SqlParameter("@norm", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _norm))
			' As in Insert, a Keterangan that was never set throws here, and Update returns False
			' before the database is reached.
			SqlCmd.Parameters.Add(New SqlParameter("@keterangan", SqlDbType.Text, _keterangan.Value.Length, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _keterangan))
			SqlCmd.Parameters.Add(New SqlParameter("@smf", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _smf))
			SqlCmd.Parameters.Add(New SqlParameter("@tmpopr", SqlDbType.VarChar, 10, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _tmpOpr))
			_mainConnection.Open()
			' Nothing is read back, so the fields keep the values the caller set.
			SqlCmd.ExecuteNonQuery()

			IsSuccess = True
		Catch ex As Exception
			ExceptionManager.Publish(ex)
		Finally
			_mainConnection.Close()
			SqlCmd.Dispose()
		End Try
		Return IsSuccess

	End Function


	''' <summary>
	''' Only Counter is sent, so no other field affects the call, whether it is Null or not.
	''' </summary>
	Public Overrides Function Delete() As Boolean
		Dim IsSuccess As Boolean

		Dim SqlCmd As New SqlCommand
		SqlCmd.CommandText = "sprd_tindakan_delete"
		SqlCmd.CommandType = CommandType.StoredProcedure
		SqlCmd.Connection = _mainConnection


		Try
			SqlCmd.Parameters.Add(New SqlParameter("@counter", SqlDbType.Decimal, 9, ParameterDirection.Input, False, 18, 0, "", DataRowVersion.Proposed, _counter))
			_mainConnection.Open()
			SqlCmd.ExecuteNonQuery()


			IsSuccess = True
		Catch ex As Exception
			ExceptionManager.Publish(ex)
		Finally
			_mainConnection.Close()
			SqlCmd.Dispose()
		End Try
		Return IsSuccess

	End Function

	''' <summary>
	''' Fills a table named rd_tindakan with the rows the procedure returns for the current noreg,
	''' so noreg has to be set first. On a caught error dtResult is never assigned and the caller
	''' gets Nothing rather than an empty table.
	''' </summary>
	Public Function SelectByNoReg() As DataTable
		Dim dtResult As DataTable
		Dim SqlCmd As New SqlCommand
		SqlCmd.CommandText = "sprd_tindakan_SelectByNoReg"
		SqlCmd.CommandType = CommandType.StoredProcedure
		Dim dt As New DataTable("rd_tindakan")
		' The adapter keeps a reference to the command, so the connection attached on the next
		' line is still the one Fill uses.
		Dim dpt As New SqlDataAdapter(SqlCmd)
		SqlCmd.Connection = _mainConnection

		Try
			SqlCmd.Parameters.Add(New SqlParameter("@noreg", SqlDbType.Char, 15, ParameterDirection.Input, False, 0, 0, "", DataRowVersion.Proposed, _noreg))
			_mainConnection.Open()
			' Fill leaves an already open connection open, so the Close in Finally is what
			' releases it.
			dpt.Fill(dt)
			dtResult = dt
		Catch ex As Exception
			ExceptionManager.Publish(ex)
		Finally
			_mainConnection.Close()
			SqlCmd.Dispose()
			' Disposing the adapter does not affect dt, which keeps the rows it was filled with.
			dpt.Dispose()
		End Try
		Return dtResult
	End Function

	''' <summary>
	''' Follows the same steps as SelectByNoReg but binds no parameters, so no field affects the
	''' result. It also returns Nothing on a caught error.
	''' </summary>
	Public Overrides Function SelectAll() As DataTable
		Dim dtResult As DataTable
		Dim SqlCmd As New SqlCommand
		SqlCmd.CommandText = "sprd_tindakan_selectall"
		SqlCmd.CommandType = CommandType.StoredProcedure
		Dim dt As New DataTable("rd_tindakan")
		Dim dpt As New SqlDataAdapter(SqlCmd)
		SqlCmd.Connection = _mainConnection

		Try
			_mainConnection.Open()
			dpt.Fill(dt)
			dtResult = dt
		Catch ex As Exception
			ExceptionManager.Publish(ex)
		Finally
			_mainConnection.Close()
			SqlCmd.Dispose()
			dpt.Dispose()
		End Try
		Return dtResult
	End Function

	''' <summary>
	''' Callers set this before Update or Delete, and Insert writes it after running. The setter
	''' rejects Null, yet the field starts Null and Insert bypasses the setter.
	''' </summary>
	Public Property Counter() As SqlDecimal
		Get
			Return _counter
		End Get
		Set(ByVal Value As SqlDecimal)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("Counter", "Counter can't be NULL")
				Return
			End If
			_counter = Value
		End Set
	End Property

	''' <summary>
	''' Besides Insert and Update, this value is the only input SelectByNoReg sends.
	''' </summary>
	Public Property noreg() As SqlString
		Get
			Return _noreg
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("noreg", "NoReg can't be NULL")
				Return
			End If
			_noreg = Value
		End Set
	End Property

	Public Property norm() As SqlString
		Get
			Return _norm
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("norm", "NORM can't be NULL")
				Return
			End If
			_norm = Value
		End Set
	End Property

	Public Property KdGolOpr() As SqlString
		Get
			Return _kdgolopr
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("KdGolOpr", "Kode Golongan Operasi can't be NULL")
				Return
			End If
			_kdgolopr = Value
		End Set
	End Property
	Public Property KdAnestesi() As SqlString
		Get
			Return _kdanestesi
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("KdAnestesi", "Kode Anestesi can't be NULL")
				Return
			End If
			_kdanestesi = Value
		End Set
	End Property
	Public Property KdTindakan() As SqlString
		Get
			Return _kdtindakan
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("KdTindakan", "Kode Tindakan can't be NULL")
				Return
			End If
			_kdtindakan = Value
		End Set
	End Property

	''' <summary>
	''' This is the only setter in the class that accepts Null, and a Null date is sent to the
	''' procedures as a database null.
	''' </summary>
	Public Property TglOperasi() As SqlDateTime
		Get
			Return _tglopr
		End Get
		Set(ByVal Value As SqlDateTime)
			_tglopr = Value
		End Set
	End Property

	Public Property TglAkhirOperasi() As SqlDateTime
		Get
			Return _tglAkhopr
		End Get
		Set(ByVal Value As SqlDateTime)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("tglAkhopr", "Tgl Akhir Operasi can't be NULL")
				Return
			End If
			_tglAkhopr = Value
		End Set
	End Property

	Public Property KdDrOpr() As SqlString
		Get
			Return _kddropr
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("kddropr", "Kode Dokter Operasi can't be NULL")
				Return
			End If
			_kddropr = Value
		End Set
	End Property

	Public Property KdDrAnes() As SqlString
		Get
			Return _kddranes
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("kddranes", "Kode Dokter Anestesi can't be NULL")
				Return
			End If
			_kddranes = Value
		End Set
	End Property

	Public Property Keterangan() As SqlString
		Get
			Return _keterangan
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("keterangan", "Keterangan Operasi can't be NULL")
				Return
			End If
			_keterangan = Value
		End Set
	End Property
	Public Property Cito() As SqlBoolean
		Get
			Return _cito
		End Get
		Set(ByVal Value As SqlBoolean)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("cito", "Cito can't be NULL")
				Return
			End If
			_cito = Value
		End Set
	End Property


	Public Property jamOperasi() As SqlString
		Get
			Return _jamopr
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("jamopr", "jam Operasi can't be NULL")
				Return
			End If
			_jamopr = Value
		End Set
	End Property


	Public Property jamAkhirOperasi() As SqlString
		Get
			Return _jamAkhopr
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("jam Akhir Operasi", "jam Akhir Operasi can't be NULL")
				Return
			End If
			_jamAkhopr = Value
		End Set
	End Property

	Public Property Smf() As SqlString
		Get
			Return _smf
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("SMF", "SMF can't be NULL")
				Return
			End If
			_smf = Value
		End Set
	End Property

	Public Property TmpOpr() As SqlString
		Get
			Return _tmpOpr
		End Get
		Set(ByVal Value As SqlString)
			If Value.IsNull Then
				Throw New ArgumentOutOfRangeException("tmpOpr", "tmpOpr can't be NULL")
				Return
			End If
			_tmpOpr = Value
		End Set
	End Property


End Class
