' Looks up service prices from the tariff book through the stored procedure
' GetServicePriceFromTariffBook and returns the rows as a DataTable. GetServicePrice binds its ten
' arguments as parameters, opens the inherited _mainConnection, fills the table and closes the
' connection in Finally. On any exception the error is published through ExceptionManager and the
' function returns Nothing instead of throwing.
Option Strict On

#Region " Imports "
Imports System
Imports System.Data
Imports System.Data.SqlClient
#End Region

Public Class ServicePrice
    Inherits BRInteractionBase

    Private BasePrice1 As Decimal
    Private BasePrice2 As Decimal
    Private BasePrice3 As Decimal
    Private BasePrice4 As Decimal
    Private Price1 As Decimal
    Private Price2 As Decimal
    Private Price3 As Decimal
    Private Price4 As Decimal
    Private DeductiblePrice1 As Decimal
    Private DeductiblePrice2 As Decimal
    Private DeductiblePrice3 As Decimal
    Private DeductiblePrice4 As Decimal
    Private Discount1 As Decimal
    Private Discount2 As Decimal
    Private Discount3 As Decimal
    Private Discount4 As Decimal

#Region " Standart "
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Sets the inherited ConnectionString. With the parameterless constructor, the caller must set
    ''' it before calling GetServicePrice.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String)
        Me.ConnectionString = strConnectionString
    End Sub

#End Region

#Region " Custom Method "
    ''' <summary>
    ''' Reads nothing from the instance, because every input arrives as an argument. One instance
    ''' can therefore price several items in turn, one call at a time, since all calls share one
    ''' connection.
    ''' </summary>
    Public Function GetServicePrice(ByVal _itemID As String, ByVal _unitGroupID As String, ByVal _unitID As String, ByVal _businessPartnerID As String, ByVal _classID As String, ByVal _transactionDate As DateTime, ByVal _quotaClassID As String, ByVal _complimentClassID As String, ByVal _noMember As String, Optional ByVal _detailItemID As String = "") As DataTable
        Dim objSql As SqlCommand
        Dim objTable As DataTable
        Dim objAdapter As SqlDataAdapter

        objSql = New SqlCommand
        objSql.CommandText = "GetServicePriceFromTariffBook"
        objSql.CommandType = CommandType.StoredProcedure

        objTable = New DataTable("GetServicePriceFromTariffBook")
        objAdapter = New SqlDataAdapter(objSql)
        objSql.Connection = _mainConnection

        Try
            objSql.Parameters.AddWithValue("@itemID", _itemID)
            objSql.Parameters.AddWithValue("@unitGroupID", _unitGroupID)
            objSql.Parameters.AddWithValue("@unitID", _unitID)
            objSql.Parameters.AddWithValue("@businessPartnerID", _businessPartnerID)
            objSql.Parameters.AddWithValue("@classID", _classID)
            ' Bound as a DateTime, so its time of day is passed along with the date.
            objSql.Parameters.AddWithValue("@transactionDate", _transactionDate)
            objSql.Parameters.AddWithValue("@quotaClassID", _quotaClassID)
            objSql.Parameters.AddWithValue("@complimentClassID", _complimentClassID)
            objSql.Parameters.AddWithValue("@noMember", _noMember)
            ' _detailItemID is optional but always bound, taking its default when the caller omits
            ' it.
            objSql.Parameters.AddWithValue("@detailItemID", _detailItemID)
            _mainConnection.Open()
            objAdapter.Fill(objTable)
            Return objTable
        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            objSql.Dispose()
            objAdapter.Dispose()
        End Try
    End Function


#End Region

End Class
