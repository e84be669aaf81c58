''' <summary>
''' RptItems4 is a plain list of RptItem4 rows. Each holds a title, a buy-now price, a start time, a
''' duration and a quantity but no start price, and its properties pass values through unchecked.
''' </summary>
Public Class RptItems4
    Inherits List(Of RptItem4)

End Class
Public Class RptItem4
    Private cTitle As String
    ''' <summary>
    ''' The only price here, read as 0 until set.
    ''' </summary>
    Private cBuyNow As Decimal
    Private cStartTime As Date
    ''' <summary>
    ''' Limited to 0 to 255 as a Byte.
    ''' </summary>
    Private cDuration As Byte
    ''' <summary>
    ''' A Short, so quantities run -32768 to 32767 and negatives are not rejected.
    ''' </summary>
    Private cQuantity As Short

    Public Property Title() As String
        Get
            Return cTitle
        End Get
        Set(ByVal value As String)
            cTitle = value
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
    Public Property Quantity() As Short
        Get
            Return cQuantity
        End Get
        Set(ByVal value As Short)
            cQuantity = value
        End Set
    End Property

End Class
