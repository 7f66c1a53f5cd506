' Looks up an item's price by sending ten identifying values to the GetItemPriceFromTariffBook
' stored procedure and returning the rows it produces. The call opens the inherited
' _mainConnection, fills a table and closes the connection in Finally. On an exception the error
' is published and Nothing is returned, so callers must check for it before reading rows.
Imports System.Data.SqlClient

Public Class ItemPrice
    Inherits BRInteractionBase

    Dim BasePrice As Decimal
    Dim Price As Decimal
    Dim DeductiblePrice As Decimal
    Dim Discount As Decimal

    Public Sub New()
        '' Nothing
    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Each argument goes to the procedure parameter of the same name. An empty string is sent as
    ''' an empty string, while a Nothing string leaves that parameter unsupplied and the call fails.
    ''' </summary>
    Public Function GetItemPrice(ByVal _itemID As String, _
                            ByVal _unitGroupID As String, ByVal _unitID As String, ByVal _businessPartnerID As String, _
                            ByVal _classID As String, ByVal _transactionDate As Date, _
                            ByVal _appID As String, ByVal _quotaClassID As String, ByVal _complimentClassID As String, _
                            ByVal _noMember As String) As DataTable

        Dim _command As SqlClient.SqlCommand = New SqlClient.SqlCommand
        With _command
            .CommandText = "GetItemPriceFromTariffBook"
            .CommandType = CommandType.StoredProcedure
        End With

        Dim _dt As DataTable = New DataTable("GetItemPriceFromTariffBook")
        Dim _da As SqlClient.SqlDataAdapter = New SqlClient.SqlDataAdapter(_command)
        _command.Connection = _mainConnection

        Try
            _command.Parameters.AddWithValue("@itemID", _itemID)
            _command.Parameters.AddWithValue("@unitGroupID", _unitGroupID)
            _command.Parameters.AddWithValue("@unitID", _unitID)
            _command.Parameters.AddWithValue("@businessPartnerID", _businessPartnerID)

            _command.Parameters.AddWithValue("@classID", _classID)
            ' AddWithValue sends a Date as datetime; an unset Date holds its default value, which
            ' lies below the range datetime accepts, so the call fails and returns Nothing.
            _command.Parameters.AddWithValue("@transactionDate", _transactionDate)
            _command.Parameters.AddWithValue("@appID", _appID)
            _command.Parameters.AddWithValue("@quotaClassID", _quotaClassID)
            _command.Parameters.AddWithValue("@complimentClassID", _complimentClassID)
            _command.Parameters.AddWithValue("@noMember", _noMember)


            _mainConnection.Open()
            _da.Fill(_dt)
            Return _dt

        Catch ex As Exception
            ExceptionManager.Publish(ex)
        Finally
            _mainConnection.Close()
            _command.Dispose()
            _da.Dispose()
        End Try
    End Function

End Class
