' Holds one set of price components as Decimal properties and fills them from the first row of a
' price lookup. GetServicePrice asks ServicePrice for a service tariff and copies the four-column
' groups BasePrice, Price, DeductiblePrice and Discount into the numbered components 1 to 4.
' GetItemPrice asks ItemPrice for an item tariff, which has one column per group, puts each into
' component 1 and zeroes components 2 to 4. Both are shared factories that return a new Price even
' when no row is found, and in that case every component stays 0. Neither lookup fills the cito,
' penyulit or dtd amounts.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports DRAVANIX.Medinfras.Common.BussinessRules
Public Class Price
    Inherits BRInteractionBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Fields map to lookup columns: komptrN from PriceN, komptrNsl from DeductiblePriceN and
    ''' dkomptrN from BasePriceN. As Decimal value types they start at 0, not null.
    ''' </summary>
    Private _komptr1, _komptr2, _komptr3, _komptr4, _komptr1sl, _komptr2sl, _komptr3sl, _komptr4sl, _dkomptr1, _dkomptr2, _dkomptr3, _dkomptr4 As Decimal
    ''' <summary>
    ''' komptrNbb receives DiscountN. The dtd fields are set only through their properties.
    ''' </summary>
    Private _komptr1bb, _komptr2bb, _komptr3bb, _komptr4bb, _komptr1dtd, _komptr2dtd, _komptr3dtd, _komptr4dtd As Decimal
    ''' <summary>
    ''' These are the cito and penyulit amounts with their sl and bb variants. Neither lookup
    ''' assigns them, so they hold only what a caller sets.
    ''' </summary>
    Private _amtcito, _amtpenyulit, _amtcitosl, _amtpenyulitsl, _amtcitobb, _amtpenyulitbb As Decimal
#End Region

    Public Sub New()

    End Sub

    Public Sub New(ByVal strConnectionString As String)
        ConnectionString = strConnectionString
    End Sub

    ''' <summary>
    ''' Each string argument forwarded to ServicePrice.GetServicePrice is trimmed first, so none of
    ''' those may be Nothing, because Trim on Nothing throws NullReferenceException. _detailItemID
    ''' defaults to an empty string for callers that have no detail item.
    ''' </summary>
    Public Shared Function GetServicePrice(ByVal _registrationNo As String, _
                                           ByVal _itemID As String, _
                                           ByVal _unitGroupID As String, _
                                           ByVal _unitID As String, _
                                           ByVal _classID As String, _
                                           ByVal _businessPartnerID As String, _
                                           ByVal _transactionDate As Date, _
                                           ByVal _quotaClassID As String, _
                                           ByVal _complimentClassID As String, _
                                           ByVal _noMember As String, _
                                           Optional ByVal _detailItemID As String = "") As Price

        Dim result As New Price
        Dim _servicePrice As New ServicePrice

        Dim _rowPrice As DataRow = Nothing
        ' The call passes _businessPartnerID before _classID, the reverse of this method's own
        ' signature. Keep that order when editing, or the two codes will be swapped.
        Dim _dtPrice As DataTable = _servicePrice.GetServicePrice(_itemID.Trim(), _unitGroupID.Trim(), _unitID.Trim(), _businessPartnerID.Trim(), _classID.Trim(), _transactionDate, _quotaClassID.Trim(), _complimentClassID.Trim(), _noMember.Trim(), _detailItemID.Trim())

        ' Only the first row counts and any extra rows are ignored. An empty table leaves
        ' _rowPrice as Nothing, so the returned Price keeps every component at 0.
        If _dtPrice.Rows.Count > 0 Then _rowPrice = _dtPrice.Rows(0)
        If Not _rowPrice Is Nothing Then
            ' Each column value is an Object converted implicitly to Decimal. A DBNull in any of
            ' these sixteen columns throws InvalidCastException, which this method does not catch.
            result.dkomptr1 = _rowPrice("BasePrice1")
            result.dkomptr2 = _rowPrice("BasePrice2")
            result.dkomptr3 = _rowPrice("BasePrice3")
            result.dkomptr4 = _rowPrice("BasePrice4")

            result.komptr1 = _rowPrice("Price1")
            result.komptr2 = _rowPrice("Price2")
            result.komptr3 = _rowPrice("Price3")
            result.komptr4 = _rowPrice("Price4")

            result.komptr1sl = _rowPrice("DeductiblePrice1")
            result.komptr2sl = _rowPrice("DeductiblePrice2")
            result.komptr3sl = _rowPrice("DeductiblePrice3")
            result.komptr4sl = _rowPrice("DeductiblePrice4")

            result.komptr1bb = _rowPrice("Discount1")
            result.komptr2bb = _rowPrice("Discount2")
            result.komptr3bb = _rowPrice("Discount3")
            result.komptr4bb = _rowPrice("Discount4")
        End If
        _servicePrice = Nothing
        Return result

    End Function

    ''' <summary>
    ''' Follows the same trimming rule as GetServicePrice, so none of the forwarded strings may be
    ''' Nothing. It also takes _appID, which goes to ItemPrice.GetItemPrice.
    ''' </summary>
    Public Shared Function GetItemPrice(ByVal _registrationNo As String, _
                                           ByVal _appID As String, _
                                              ByVal _itemID As String, _
                                              ByVal _unitGroupID As String, _
                                              ByVal _unitID As String, _
                                              ByVal _classID As String, _
                                              ByVal _businessPartnerID As String, _
                                              ByVal _transactionDate As Date, _
                                              ByVal _quotaClassID As String, _
                                              ByVal _complimentClassID As String, _
                                              ByVal _nomember As String) As Price

        Dim result As New Price
        Dim _itemTarif As New ItemPrice

        Dim _rowPrice As DataRow = Nothing
        ' As in GetServicePrice, the partner code comes before the class code here. _appID is
        ' passed seventh, right after _transactionDate.
        Dim _dtPrice As DataTable = _itemTarif.GetItemPrice(_itemID.Trim(), _unitGroupID.Trim(), _unitID.Trim(), _businessPartnerID.Trim(), _classID.Trim(), _transactionDate, _appID.Trim(), _quotaClassID.Trim(), _complimentClassID.Trim(), _nomember.Trim())


        ' Worked case: a first row with BasePrice 120000, Price 100000, DeductiblePrice 20000 and
        ' Discount 5000 gives dkomptr1 = 120000, komptr1 = 100000, komptr1sl = 20000 and komptr1bb
        ' = 5000, with every component 2 to 4 equal to 0. With no rows, all of them are 0.
        If _dtPrice.Rows.Count > 0 Then _rowPrice = _dtPrice.Rows(0)
        If Not _rowPrice Is Nothing Then
            result.dkomptr1 = _rowPrice("BasePrice")
            ' An item price has a single component, so slots 2 to 4 are set to 0 and only slot 1
            ' carries values.
            result.dkomptr2 = 0
            result.dkomptr3 = 0
            result.dkomptr4 = 0

            result.komptr1 = _rowPrice("Price")
            result.komptr2 = 0
            result.komptr3 = 0
            result.komptr4 = 0

            result.komptr1sl = _rowPrice("DeductiblePrice")
            result.komptr2sl = 0
            result.komptr3sl = 0
            result.komptr4sl = 0

            result.komptr1bb = _rowPrice("Discount")
            result.komptr2bb = 0
            result.komptr3bb = 0
            result.komptr4bb = 0
        End If
        ' The ItemPrice helper is disposed only after the needed values have been copied into
        ' result.
        _itemTarif.Dispose()
        _itemTarif = Nothing
        Return result

    End Function

    ''' <summary>
    ''' The properties from here on are plain field wrappers with no validation. The lookups set the
    ''' komptr, komptrsl, komptrbb and dkomptr groups through them, and callers set the rest.
    ''' </summary>
    Public Property komptr4dtd() As Decimal
        Get
            Return _komptr4dtd
        End Get
        Set(ByVal Value As Decimal)
            _komptr4dtd = Value
        End Set
    End Property
    Public Property komptr3dtd() As Decimal
        Get
            Return _komptr3dtd
        End Get
        Set(ByVal Value As Decimal)
            _komptr3dtd = Value
        End Set
    End Property
    Public Property komptr2dtd() As Decimal
        Get
            Return _komptr2dtd
        End Get
        Set(ByVal Value As Decimal)
            _komptr2dtd = Value
        End Set
    End Property
    Public Property komptr1dtd() As Decimal
        Get
            Return _komptr1dtd
        End Get
        Set(ByVal Value As Decimal)
            _komptr1dtd = Value
        End Set
    End Property


    Public Property amtpenyulit() As Decimal
        Get
            Return _amtpenyulit
        End Get
        Set(ByVal Value As Decimal)
            _amtpenyulit = Value
        End Set
    End Property
    Public Property amtpenyulitbb() As Decimal
        Get
            Return _amtpenyulitbb
        End Get
        Set(ByVal Value As Decimal)
            _amtpenyulitbb = Value
        End Set
    End Property
    Public Property amtpenyulitsl() As Decimal
        Get
            Return _amtpenyulitsl
        End Get
        Set(ByVal Value As Decimal)
            _amtpenyulitsl = Value
        End Set
    End Property
    Public Property amtCito() As Decimal
        Get
            Return _amtcito
        End Get
        Set(ByVal Value As Decimal)
            _amtcito = Value
        End Set
    End Property
    Public Property amtCitobb() As Decimal
        Get
            Return _amtcitobb
        End Get
        Set(ByVal Value As Decimal)
            _amtcitobb = Value
        End Set
    End Property
    Public Property amtCitosl() As Decimal
        Get
            Return _amtcitosl
        End Get
        Set(ByVal Value As Decimal)
            _amtcitosl = Value
        End Set
    End Property

    Public Property komptr4bb() As Decimal
        Get
            Return _komptr4bb
        End Get
        Set(ByVal Value As Decimal)
            _komptr4bb = Value
        End Set
    End Property
    Public Property komptr3bb() As Decimal
        Get
            Return _komptr3bb
        End Get
        Set(ByVal Value As Decimal)
            _komptr3bb = Value
        End Set
    End Property
    Public Property komptr2bb() As Decimal
        Get
            Return _komptr2bb
        End Get
        Set(ByVal Value As Decimal)
            _komptr2bb = Value
        End Set
    End Property
    Public Property komptr1bb() As Decimal
        Get
            Return _komptr1bb
        End Get
        Set(ByVal Value As Decimal)
            _komptr1bb = Value
        End Set
    End Property

    Public Property dkomptr4() As Decimal
        Get
            Return _dkomptr4
        End Get
        Set(ByVal Value As Decimal)
            _dkomptr4 = Value
        End Set
    End Property
    Public Property dkomptr3() As Decimal
        Get
            Return _dkomptr3
        End Get
        Set(ByVal Value As Decimal)
            _dkomptr3 = Value
        End Set
    End Property
    Public Property dkomptr2() As Decimal
        Get
            Return _dkomptr2
        End Get
        Set(ByVal Value As Decimal)
            _dkomptr2 = Value
        End Set
    End Property
    Public Property dkomptr1() As Decimal
        Get
            Return _dkomptr1
        End Get
        Set(ByVal Value As Decimal)
            _dkomptr1 = Value
        End Set
    End Property

    Public Property komptr4sl() As Decimal
        Get
            Return _komptr4sl
        End Get
        Set(ByVal Value As Decimal)
            _komptr4sl = Value
        End Set
    End Property
    Public Property komptr3sl() As Decimal
        Get
            Return _komptr3sl
        End Get
        Set(ByVal Value As Decimal)
            _komptr3sl = Value
        End Set
    End Property
    Public Property komptr2sl() As Decimal
        Get
            Return _komptr2sl
        End Get
        Set(ByVal Value As Decimal)
            _komptr2sl = Value
        End Set
    End Property
    Public Property komptr1sl() As Decimal
        Get
            Return _komptr1sl
        End Get
        Set(ByVal Value As Decimal)
            _komptr1sl = Value
        End Set
    End Property

    Public Property komptr4() As Decimal
        Get
            Return _komptr4
        End Get
        Set(ByVal Value As Decimal)
            _komptr4 = Value
        End Set
    End Property
    Public Property komptr3() As Decimal
        Get
            Return _komptr3
        End Get
        Set(ByVal Value As Decimal)
            _komptr3 = Value
        End Set
    End Property
    Public Property komptr2() As Decimal
        Get
            Return _komptr2
        End Get
        Set(ByVal Value As Decimal)
            _komptr2 = Value
        End Set
    End Property
    Public Property komptr1() As Decimal
        Get
            Return _komptr1
        End Get
        Set(ByVal Value As Decimal)
            _komptr1 = Value
        End Set
    End Property

End Class
