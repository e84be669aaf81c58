''' <summary>
''' Holds the data for one listing as a set of private backing fields, each exposed through a
''' read/write property that returns or stores the value unchanged, with no validation, conversion
''' or side effects. Every instance starts from the field initialisers: empty strings, zero numbers,
''' single-character Y/N flags, an ItemID of -1 and timestamps taken when the object is built. No
''' member depends on another, so properties may be set in any order, and values stay consistent
''' only as far as callers keep them so.
''' </summary>
Public Class Item

#Region "Fields"
    ''' <summary>
    ''' String fields start as empty strings rather than Nothing, so a fresh object can be read
    ''' without null checks; a setter still accepts Nothing, after which the getter returns Nothing.
    ''' </summary>
    Private cSeller As String = ""
    ''' <summary>
    ''' Instance initialisers run at construction, so StartTime and EndTime hold that moment rather
    ''' than a fixed date. Each reads the clock separately, so they can differ by a few ticks, and
    ''' EndTime is not placed after StartTime until a caller sets it.
    ''' </summary>
    Private cStartTime As Date = Now()
    Private cEndTime As Date = Now()
    Private cTitle As String = ""
    Private cStartPrice As Decimal = 0
    ''' <summary>
    ''' BidIncre and Postage are Double while the price fields are Decimal; in VB, Decimal + Double
    ''' widens to Double, so StartPrice + BidIncre gives a Double and needs CDec to go back into a
    ''' Decimal property.
    ''' </summary>
    Private cBidIncre As Double = 0
    ''' <summary>
    ''' Int16 caps Viewed, PicCount, Quantity and Bidcount2 at 32767; converting a larger Integer
    ''' with CShort throws OverflowException in the caller, before the setter runs.
    ''' </summary>
    Private cViewed As Int16 = 0
    Private cStatus As String = ""
    ''' <summary>
    ''' The flag fields hold one Char each and default to either "Y" or "N"; the setters accept any
    ''' character, so code reading them should not assume only Y or N.
    ''' </summary>
    Private cShowEndTime As Char = "Y"
    Private cShowHighlight As Char = "N"
    Private cSuburb As String = ""
    Private cState As String = ""
    Private cPostcode As String = ""
    Private cShowF1 As Char = "N"
    Private cShowF2 As Char = "N"
    Private cShowF3 As Char = "N"
    Private cShowF4 As Char = "N"
    Private cShowF5 As Char = "N"
    Private cShowF6 As Char = "N"
    Private cPayMethod As String = ""
    Private cPayInst As String = ""
    Private cPostage As Double = 0
    Private cPostLoc As String = ""
    Private cPostInst As String = ""
    Private cBnew As Char = "N"
    Private cExtendTime As Char = "N"
    ''' <summary>
    ''' Duration and HrsToStart are Byte, range 0 to 255; for example, CByte(300) raises
    ''' OverflowException, and a negative value cannot be stored.
    ''' </summary>
    Private cDuration As Byte = 0
    Private cHrsToStart As Byte = 0
    ''' <summary>
    ''' PicCount is stored on its own and is not tied to PicFileName, PicLoc or the PicData fields,
    ''' so changing one does not update the others.
    ''' </summary>
    Private cPicCount As Int16 = 0
    Private cBuyNow As Decimal = 0
    Private cAutoRelist As Char = "Y"
    Private cSubTitle As String = ""
    Private cBuyNowOnly As Char = "N"
    Private cQuantity As Int16 = 0
    Private cAutoResell As Char = "Y"
    Private cPicFileName As String = ""
    Private cPicLoc As String = ""
    Private cBidcount2 As Int16 = 0
    Private cCurrentbid2 As Decimal = 0
    Private cCatID As String = ""
    Private cCatTree As String = ""
    Private cDetail As String = ""
    Private cReference As String = ""
    Private cPicData1 As String = ""
    Private cPicData1b As String = ""
    Private cPicData2 As String = ""
    Private cPicData2b As String = ""
    Private cPicData3 As String = ""
    Private cPicData3b As String = ""
    ''' <summary>
    ''' Until it is assigned, ItemID reads -1 rather than 0.
    ''' </summary>
    Private cItemID As Int32 = -1
    ''' <summary>
    ''' Nothing in this class computes IsValid; it stays False until a caller sets it.
    ''' </summary>
    Private cIsValid As Boolean = False
    ''' <summary>
    ''' Unlike IsValid, IsCategorised starts as True.
    ''' </summary>
    Private cIsCategorised As Boolean = True
    ''' <summary>
    ''' SellingFormat defaults to "AB" and is stored as given; no check limits which codes may be
    ''' assigned.
    ''' </summary>
    Private cSellingFormat As String = "AB"
    ''' <summary>
    ''' DateModified is captured at construction and is not refreshed when other properties change;
    ''' callers must set it themselves if it should track edits.
    ''' </summary>
    Private cDateModified As Date = Date.Now
#End Region

#Region "Property"
    ''' <summary>
    ''' ItemID is typed Integer over an Int32 field; these are the same .NET type, so no conversion
    ''' happens.
    ''' </summary>
    Public Property ItemID() As Integer
        Get
            Return Me.cItemID
        End Get
        Set(ByVal Value As Integer)
            Me.cItemID = Value
        End Set
    End Property

    Public Property Seller() As String
        Get
            Return Me.cSeller
        End Get
        Set(ByVal Value As String)
            Me.cSeller = Value
        End Set
    End Property

    Public Property StartTime() As Date
        Get
            Return Me.cStartTime
        End Get
        Set(ByVal Value As Date)
            Me.cStartTime = Value
        End Set
    End Property

    Public Property EndTime() As Date
        Get
            Return Me.cEndTime
        End Get
        Set(ByVal Value As Date)
            Me.cEndTime = Value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return Me.cTitle
        End Get
        Set(ByVal Value As String)
            Me.cTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' StartPrice, BuyNow and Currentbid2 are Decimal, so the money values stored here keep exact
    ''' decimal fractions.
    ''' </summary>
    Public Property StartPrice() As Decimal
        Get
            Return Me.cStartPrice
        End Get
        Set(ByVal Value As Decimal)
            Me.cStartPrice = Value
        End Set
    End Property

    ''' <summary>
    ''' Because BidIncre is Double, a value such as 0.1 is held in binary floating point and may not
    ''' be exact.
    ''' </summary>
    Public Property BidIncre() As Double
        Get
            Return Me.cBidIncre
        End Get
        Set(ByVal Value As Double)
            Me.cBidIncre = Value
        End Set
    End Property

    Public Property Viewed() As Int16
        Get
            Return Me.cViewed
        End Get
        Set(ByVal Value As Int16)
            Me.cViewed = Value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return Me.cStatus
        End Get
        Set(ByVal Value As String)
            Me.cStatus = Value
        End Set
    End Property
    Public Property ShowEndTime() As Char
        Get
            Return Me.cShowEndTime
        End Get
        Set(ByVal Value As Char)
            Me.cShowEndTime = Value
        End Set
    End Property

    Public Property ShowHighlight() As Char
        Get
            Return Me.cShowHighlight
        End Get
        Set(ByVal Value As Char)
            Me.cShowHighlight = Value
        End Set
    End Property

    Public Property Suburb() As String
        Get
            Return Me.cSuburb
        End Get
        Set(ByVal Value As String)
            Me.cSuburb = Value
        End Set
    End Property

    Public Property State() As String
        Get
            Return Me.cState
        End Get
        Set(ByVal Value As String)
            Me.cState = Value
        End Set
    End Property

    Public Property Postcode() As String
        Get
            Return Me.cPostcode
        End Get
        Set(ByVal Value As String)
            Me.cPostcode = Value
        End Set
    End Property
    Public Property ShowF1() As Char
        Get
            Return Me.cShowF1
        End Get
        Set(ByVal Value As Char)
            Me.cShowF1 = Value
        End Set
    End Property

    Public Property ShowF2() As Char
        Get
            Return Me.cShowF2
        End Get
        Set(ByVal Value As Char)
            Me.cShowF2 = Value
        End Set
    End Property

    Public Property ShowF3() As Char
        Get
            Return Me.cShowF3
        End Get
        Set(ByVal Value As Char)
            Me.cShowF3 = Value
        End Set
    End Property

    Public Property ShowF4() As Char
        Get
            Return Me.cShowF4
        End Get
        Set(ByVal Value As Char)
            Me.cShowF4 = Value
        End Set
    End Property

    Public Property ShowF5() As Char
        Get
            Return Me.cShowF5
        End Get
        Set(ByVal Value As Char)
            Me.cShowF5 = Value
        End Set
    End Property

    Public Property ShowF6() As Char
        Get
            Return Me.cShowF6
        End Get
        Set(ByVal Value As Char)
            Me.cShowF6 = Value
        End Set
    End Property

    ''' <summary>
    ''' PayMethod and PayInstruction are separate strings; setting one leaves the other unchanged.
    ''' </summary>
    Public Property PayMethod() As String
        Get
            Return Me.cPayMethod
        End Get
        Set(ByVal Value As String)
            Me.cPayMethod = Value
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from its field: PayInstruction reads and writes cPayInst.
    ''' </summary>
    Public Property PayInstruction() As String
        Get
            Return Me.cPayInst
        End Get
        Set(ByVal Value As String)
            Me.cPayInst = Value
        End Set
    End Property
    Public Property Bnew() As Char
        Get
            Return Me.cBnew
        End Get
        Set(ByVal Value As Char)
            Me.cBnew = Value
        End Set
    End Property

    ''' <summary>
    ''' Extime is the property for cExtendTime; the name differs from the field, so search for both
    ''' when tracing uses.
    ''' </summary>
    Public Property Extime() As Char
        Get
            Return Me.cExtendTime
        End Get
        Set(ByVal Value As Char)
            Me.cExtendTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Duration is a Byte like HrsToStart, so a caller that converts with CByte gets an
    ''' OverflowException above 255.
    ''' </summary>
    Public Property Duration() As Byte
        Get
            Return Me.cDuration
        End Get
        Set(ByVal Value As Byte)
            Me.cDuration = Value
        End Set
    End Property

    Public Property HrsToStart() As Byte
        Get
            Return Me.cHrsToStart
        End Get
        Set(ByVal Value As Byte)
            Me.cHrsToStart = Value
        End Set
    End Property

    Public Property PicCount() As Int16
        Get
            Return Me.cPicCount
        End Get
        Set(ByVal Value As Int16)
            Me.cPicCount = Value
        End Set
    End Property

    ''' <summary>
    ''' BuyNow, BuyNowOnly and Quantity are stored independently; for example, BuyNowOnly can be "Y"
    ''' while BuyNow is still 0, because no setter compares them.
    ''' </summary>
    Public Property BuyNow() As Decimal
        Get
            Return Me.cBuyNow
        End Get
        Set(ByVal Value As Decimal)
            Me.cBuyNow = Value
        End Set
    End Property
    Public Property AutoRelist() As Char
        Get
            Return Me.cAutoRelist
        End Get
        Set(ByVal Value As Char)
            Me.cAutoRelist = Value
        End Set
    End Property

    Public Property SubTitle() As String
        Get
            Return Me.cSubTitle
        End Get
        Set(ByVal Value As String)
            Me.cSubTitle = Value
        End Set
    End Property

    Public Property BuyNowOnly() As Char
        Get
            Return Me.cBuyNowOnly
        End Get
        Set(ByVal Value As Char)
            Me.cBuyNowOnly = Value
        End Set
    End Property

    Public Property Quantity() As Int16
        Get
            Return Me.cQuantity
        End Get
        Set(ByVal Value As Int16)
            Me.cQuantity = Value
        End Set
    End Property

    Public Property AutoResell() As Char
        Get
            Return Me.cAutoResell
        End Get
        Set(ByVal Value As Char)
            Me.cAutoResell = Value
        End Set
    End Property

    Public Property PicFileName() As String
        Get
            Return Me.cPicFileName
        End Get
        Set(ByVal Value As String)
            Me.cPicFileName = Value
        End Set
    End Property

    Public Property PicLoc() As String
        Get
            Return Me.cPicLoc
        End Get
        Set(ByVal Value As String)
            Me.cPicLoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Bidcount2 and Currentbid2 are plain stored values; setting a bid amount does not change the
    ''' count.
    ''' </summary>
    Public Property Bidcount2() As Int16
        Get
            Return Me.cBidcount2
        End Get
        Set(ByVal Value As Int16)
            Me.cBidcount2 = Value
        End Set
    End Property

    Public Property Currentbid2() As Decimal
        Get
            Return Me.cCurrentbid2
        End Get
        Set(ByVal Value As Decimal)
            Me.cCurrentbid2 = Value
        End Set
    End Property
    ''' <summary>
    ''' CatID and CatTree are independent strings, and IsCategorised is not derived from either of
    ''' them.
    ''' </summary>
    Public Property CatID() As String
        Get
            Return Me.cCatID
        End Get
        Set(ByVal Value As String)
            Me.cCatID = Value
        End Set
    End Property

    Public Property CatTree() As String
        Get
            Return Me.cCatTree
        End Get
        Set(ByVal Value As String)
            Me.cCatTree = Value
        End Set
    End Property

    ''' <summary>
    ''' Postage returns Double, so adding it to a Decimal price produces a Double result.
    ''' </summary>
    Public Property Postage() As Double
        Get
            Return Me.cPostage
        End Get
        Set(ByVal Value As Double)
            Me.cPostage = Value
        End Set
    End Property

    Public Property PostLoc() As String
        Get
            Return Me.cPostLoc
        End Get
        Set(ByVal Value As String)
            Me.cPostLoc = Value
        End Set
    End Property
    ''' <summary>
    ''' PostInstruction maps to the field cPostInst, the same short-field pattern used by
    ''' PayInstruction.
    ''' </summary>
    Public Property PostInstruction() As String
        Get
            Return Me.cPostInst
        End Get
        Set(ByVal Value As String)
            Me.cPostInst = Value
        End Set
    End Property
    Public Property Detail() As String
        Get
            Return Me.cDetail
        End Get
        Set(ByVal Value As String)
            Me.cDetail = Value
        End Set
    End Property

    Public Property Reference() As String
        Get
            Return Me.cReference
        End Get
        Set(ByVal Value As String)
            Me.cReference = Value
        End Set
    End Property
    ''' <summary>
    ''' The PicData fields come in pairs (1 and 1b, 2 and 2b, 3 and 3b); each is a separate string
    ''' with no length limit or link between the pair.
    ''' </summary>
    Public Property PicData1() As String
        Get
            Return Me.cPicData1
        End Get
        Set(ByVal Value As String)
            Me.cPicData1 = Value
        End Set
    End Property

    Public Property PicData1b() As String
        Get
            Return Me.cPicData1b
        End Get
        Set(ByVal Value As String)
            Me.cPicData1b = Value
        End Set
    End Property

    Public Property PicData2() As String
        Get
            Return Me.cPicData2
        End Get
        Set(ByVal Value As String)
            Me.cPicData2 = Value
        End Set
    End Property

    Public Property PicData2b() As String
        Get
            Return Me.cPicData2b
        End Get
        Set(ByVal Value As String)
            Me.cPicData2b = Value
        End Set
    End Property

    Public Property PicData3() As String
        Get
            Return Me.cPicData3
        End Get
        Set(ByVal Value As String)
            Me.cPicData3 = Value
        End Set
    End Property

    Public Property PicData3b() As String
        Get
            Return Me.cPicData3b
        End Get
        Set(ByVal Value As String)
            Me.cPicData3b = Value
        End Set
    End Property
    ''' <summary>
    ''' IsValid is a stored flag that callers must set explicitly; reading it checks none of the
    ''' other fields.
    ''' </summary>
    Public Property IsValid() As Boolean
        Get
            Return Me.cIsValid
        End Get
        Set(ByVal Value As Boolean)
            Me.cIsValid = Value
        End Set
    End Property

    Public Property IsCategorised() As Boolean
        Get
            Return Me.cIsCategorised
        End Get
        Set(ByVal Value As Boolean)
            Me.cIsCategorised = Value
        End Set
    End Property

    ''' <summary>
    ''' SellingFormat accepts any string, including an empty one.
    ''' </summary>
    Public Property SellingFormat() As String
        Get
            Return Me.cSellingFormat
        End Get
        Set(ByVal Value As String)
            Me.cSellingFormat = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning DateModified replaces the construction-time value and is the only way to change
    ''' it.
    ''' </summary>
    Public Property DateModified() As Date
        Get
            Return Me.cDateModified
        End Get
        Set(ByVal Value As Date)
            Me.cDateModified = Value
        End Set
    End Property

#End Region

End Class
