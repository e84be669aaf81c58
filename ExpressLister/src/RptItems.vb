''' <summary>
''' RptItems is a plain list of RptItem rows. Each row carries a title, start and buy-now prices, a
''' quantity and a category tree string through get/set properties, and nothing is validated or
''' derived on the way in or out.
''' </summary>
Public Class RptItems
      Inherits List(Of RptItem)

End Class
Public Class RptItem
    Private cTitle As String
    ''' <summary>
    ''' Both prices are Decimal and read as 0 until set.
    ''' </summary>
    Private cStartPrice, cBuyNow As Decimal
    ''' <summary>
    ''' Short holds -32768 to 32767, so negative quantities are accepted as they stand.
    ''' </summary>
    Private cQuantity As Short
    ''' <summary>
    ''' Like Title, this is Nothing rather than an empty string until assigned.
    ''' </summary>
    Private cCatTree As String

    Public Property Title() As String
        Get
            Return cTitle
        End Get
        Set(ByVal value As String)
            cTitle = value
        End Set
    End Property
    Public Property StartPrice() As Decimal
        Get
            Return cStartPrice
        End Get
        Set(ByVal value As Decimal)
            cStartPrice = value
        End Set
    End Property
    Public Property BuyNow() As Decimal
        Get
            Return cBuyNow
        End Get
        Set(ByVal value As Decimal)
            cBuyNow = value
        End Set
    End Property

    Public Property Quantity() As Short
        Get
            Return cQuantity
        End Get
        Set(ByVal value As Short)
            cQuantity = value
        End Set
    End Property
    Public Property CatTree() As String
        Get
            Return cCatTree
        End Get
        Set(ByVal value As String)
            cCatTree = value
        End Set
    End Property
End Class
