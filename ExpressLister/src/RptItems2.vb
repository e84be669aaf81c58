''' <summary>
''' RptItems2 is a plain list of RptItem2 rows. Each row holds a title, start and buy-now prices, a
''' quantity, a bid increment, a start time and a duration. Every property simply stores and returns
''' its field with no checks, so callers must supply sensible values themselves.
''' </summary>
Public Class RptItems2
    Inherits List(Of RptItem2)

End Class
Public Class RptItem2
    Private cTitle As String
    Private cStartPrice, cBuyNow As Decimal
    Private cQuantity As Short
    ''' <summary>
    ''' Unlike the Decimal prices, the bid increment is a Double, so a value such as 0.1 is held
    ''' only approximately.
    ''' </summary>
    Private cBidIncre As Double
    ''' <summary>
    ''' Reads as Date's default value (Date.MinValue) until set.
    ''' </summary>
    Private cStartTime As Date
    ''' <summary>
    ''' A Byte, so only 0 to 255 can be held; this class gives the value no unit.
    ''' </summary>
    Private cDuration As Byte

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
    Public Property BidIncre() As Double
        Get
            Return cBidIncre
        End Get
        Set(ByVal value As Double)
            cBidIncre = value
        End Set
    End Property
    Public Property StartTime() As Date
        Get
            Return cStartTime
        End Get
        Set(ByVal value As Date)
            cStartTime = value
        End Set
    End Property
    Public Property Duration() As Byte
        Get
            Return cDuration
        End Get
        Set(ByVal value As Byte)
            cDuration = value
        End Set
    End Property
End Class
