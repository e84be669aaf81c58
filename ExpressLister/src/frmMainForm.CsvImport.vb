' Reads a comma-separated listing export on a worker thread and appends each data row, as an Item,
' to the user's item table. Each row's description goes to Details.xml and its category to
' EbayMapItems.xml. Header names are mapped to column positions once, and every later row is read
' through those positions, with defaults from cDefaultValues applied before the row's own columns.
' Pictures come from web addresses or from local files named in an image column, and are saved as
' 500x375 and 120x90 thumbnails in a per-item folder. After the loop the mapping is saved, the
' waiting form closed, the grid refreshed and mapped, and category matching offered on the UI
' thread.
Imports System.IO
Imports System.Net
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text.RegularExpressions
Imports System.Math
Imports System.Threading
Imports Aurigma.GraphicsMill
Imports Aurigma.GraphicsMill.Transforms
Imports Aurigma.GraphicsMill.WinControls
Imports Keyoti.RapidSpell

Partial Public Class frmMainForm

    Inherits System.Windows.Forms.Form

#Region " Import From Ebay "

    'Here, we import ebay items to torvivio site
    Public Sub ImportFromEbay()

        'the file we are importing from
        Dim strFile As String = FileNameToImport
        ' Rows processed so far. Together with iTotalItems it is sent to the status label after
        ' each row, so the user sees progress such as 3 of 10.
        Dim iCountImportFile As Integer = 0
        ' Header fields split on plain commas. Their order sets the positions that getCounter
        ' resolves, which are then used to index the per-row values in x.
        Dim sValue() As String
        Dim strHead As String
        ' Ends up as the physical line count minus one for the header. A file with a header and
        ' three data lines gives 4 - 1 = 3.
        Dim iTotalItems As Integer = 0
        Dim strLine As String = ""
        Dim strFormat As String = ""
        ' Header names keyed by their position as text ("0", "1", ...). The keys are positions, so
        ' two columns with the same name do not collide here. getCounter looks names up in this
        ' collection to find a column index.
        Dim t As Microsoft.VisualBasic.Collection
        Dim i As Integer
        ' One reader variable is reused for the three passes over the file: the full read, the
        ' line count and the row import. The Finally block closes whatever it last points to.
        Dim str As StreamReader = Nothing
        ' Per-user detail store. Its schema defines the detail table, and the whole dataset is
        ' written back to it after every row.
        Dim strPath As String = Application.StartupPath + "\UserDat\" + MyLogin.GetUserName + "\Details.xml"

        'the ds used to update itemdetails
        Dim dsItemDetails As New DataSet
        ' The first table in Details.xml receives one row per imported item, keyed by ItemID and
        ' holding the cleaned description.
        Dim dtItemDetails As DataTable

        'Display missing img
        InitMissingImg()

        ' The waiting form is shown right after this thread starts. A short file is read before
        ' that form has a window, and it could then not be closed at the end.
        Dim iWait As Integer = 0
        ' Waits at most 100 x 50 ms = 5 seconds for the waiting form to exist and own a window
        ' handle. If it still has none, the import goes ahead anyway, and the Invoke calls that
        ' close it later fall into their empty Catch blocks.
        Do While (frmWaitingImport Is Nothing OrElse frmWaitingImport.IsDisposed OrElse Not frmWaitingImport.IsHandleCreated) And iWait < 100
            Thread.Sleep(50)
            iWait += 1
        Loop

        Try
            ' The working copy is written to C:\Temp, so that folder must exist before the copy.
            If FileIO.FileSystem.DirectoryExists("C:\Temp") = False Then
                FileIO.FileSystem.CreateDirectory("C:\Temp")
            End If
            ' Copying first means the line-feed rewrite below changes only C:\Temp\import.csv,
            ' never the user's file. If the source is missing, strFile keeps its path, OpenText
            ' throws, and the outer Catch shows the error.
            If File.Exists(strFile) Then
                FileIO.FileSystem.CopyFile(strFile, "C:\Temp\import.csv", True)
                strFile = "C:\Temp\import.csv"
            End If
            ' The file is read whole and the reader is closed before a StreamWriter reopens the
            ' same path. Two open handles on one file would fail.
            str = System.IO.File.OpenText(strFile)
            Dim strs As String = str.ReadToEnd
            str.Close()

            'remove line feeds from the eBay text
            strs = Replace(strs, vbLf, "", 1, -1)
            ' After line feeds are removed, a CR LF row ending becomes a lone CR. ReadLine still
            ' breaks on a lone CR, so records keep their boundaries, while a bare LF inside a
            ' field no longer splits the record.
            Dim sr As New StreamWriter(strFile)
            sr.Write(strs)
            sr.Close()

            ' First pass: counts lines only for progress. Nothing from it is kept except the
            ' count.
            str = System.IO.File.OpenText(strFile)
            Do While str.Peek() <> -1
                strLine = str.ReadLine
                iTotalItems = iTotalItems + 1
            Loop
            ' Removes the header from the count. An empty file gives 0 - 1 = -1.
            iTotalItems = iTotalItems - 1
            str.Close()
            'count total items to import
            el.WriteToErrorLog("Calculate how many items to import: " & iTotalItems, "", "MainForm")
            ' Third open. The reader is now at the start, so the next ReadLine returns the header
            ' and the import loop begins at the first data row.
            str = System.IO.File.OpenText(strFile)

            'capture 1st line (header)
            strHead = str.ReadLine

            'split header into array
            sValue = Split(strHead, ",")

            'count the number of elements
            t = New Microsoft.VisualBasic.Collection

            'Determine the type of file we are importing
            Dim bGenerateAfterLoop As Integer = 2
            ' Shared scratch variable for every getCounter lookup below. The code treats any value
            ' above -1 as a valid index into x.
            Dim iCount As Integer = -1
            For i = 0 To sValue.Length - 1
                ' The collection is 1-based, so header field i is stored as item i + 1 under key
                ' CStr(i).
                t.Add(sValue(i), CStr(i))
            Next i

            ' t(1) is the first header field, because the collection is 1-based. A first column
            ' starting with "Action", or any Subtitle column, sets bGenerateAfterLoop to 1.
            ' Otherwise it stays 2. This value only chooses which of the two image-column branches
            ' runs per row.
            If CStr(t(1)).StartsWith("Action") Then
                bGenerateAfterLoop = 1
            End If

            'Ezi type
            iCount = getCounter(t, "Subtitle")
            ' getCounter found a Subtitle column, so the file is treated as the second layout
            ' (value 1).
            If iCount > -1 Then
                bGenerateAfterLoop = 1
            End If

            'get the table for this type of items
            Dim dtSCART As DataTable = _
                im.GetItemMan.Tables(TargetImportTable)

            ' A fresh Item is built for each data line. Fields that no column or default sets keep
            ' whatever value Item gives them, and those values are copied into the row as they
            ' are.
            Dim a As Item
            ' Field values of the current line, filled by Split_eBay_Values and cleared at the end
            ' of each row so the next line starts empty.
            Dim x As New ArrayList
            ' Stays False until the loop and the mapping save finish. The ThreadAbortException
            ' handler also sets it True.
            ImportComplete = False

            'read schema from our final structure
            dsItemDetails.ReadXml(strPath, XmlReadMode.ReadSchema)

            'This is the table we'll add to dataset
            dtItemDetails = dsItemDetails.Tables(0)

            'save ebay mapping items
            Dim root As XmlElement
            Dim ebayitems As XmlElement
            Dim child As XmlElement
            ' Form-level document that collects one EbayItems entry per imported row. It is saved
            ' to disk only once, after the loop, so a failure mid-import loses the entries of this
            ' run.
            xmldoc = New XmlDocument

            ' An existing mapping file is loaded and appended to. Otherwise a new document is
            ' started with a root and one EbayItems entry whose three children are empty.
            If File.Exists(Application.StartupPath & "\EbayMapItems.xml") Then
                xmldoc.Load(Application.StartupPath & "\EbayMapItems.xml")
                root = xmldoc.DocumentElement
            Else
                Dim xmldecl As XmlDeclaration
                ' The declaration gives version 1.0 only, with no encoding or standalone
                ' attribute.
                xmldecl = xmldoc.CreateXmlDeclaration("1.0", Nothing, Nothing)
                xmldoc.AppendChild(xmldecl)
                root = xmldoc.CreateElement("Root")
                xmldoc.AppendChild(root)
                ebayitems = xmldoc.CreateElement("EbayItems")
                root.AppendChild(ebayitems)
                child = xmldoc.CreateElement("ItemID")
                ebayitems.AppendChild(child)
                child = xmldoc.CreateElement("EbayCatID")
                ebayitems.AppendChild(child)
                child = xmldoc.CreateElement("TargetTable")
                ebayitems.AppendChild(child)
            End If

            'read to end of file
            Do Until str.Peek() = -1

                'load next line
                strLine = str.ReadLine

                'split line into array
                Split_eBay_Values(x, strLine)

                ' Seller and StartTime are fixed per row. StartTime is also the base for EndTime
                ' once the duration is known.
                a = New Item

                a.Seller = MyLogin.GetUserName
                a.StartTime = DateTime.Now

                ' Imported items start as not validated and, below, not categorised. Both flags go
                ' unchanged into the row.
                a.IsValid = False

                'Get ItemID and most of important fields first
                a.ItemID = ItemID
                ' ItemID is copied into the item before AutoGenerateID runs. The picture folder,
                ' the detail row, the mapping entry and both table rows all key on this copied
                ' value, so these two steps must stay in this order.
                AutoGenerateID()

                a.IsCategorised = False

                'get the selling format
                iCount = getCounter(t, "Format")

                'continue if something found else set to default (empty) value
                If iCount > -1 Then
                    ' strFormat is declared outside the loop. Without a Format column it keeps the
                    ' previous row's value, and it is empty for the first row.
                    strFormat = x(iCount)
                End If
                ' Numeric format codes become names. For example, "1", "2" and "7" give Auction;
                ' "9" gives FixedPrice; "13" and LeadGeneration give Classified. Any other text
                ' passes through unchanged and then matches neither price block below, so no price
                ' or duration is read for that row.
                If strFormat = "Auction" Or strFormat = "1" Or strFormat = "2" Or strFormat = "7" Then
                    strFormat = "Auction"
                ElseIf strFormat = "FixedPrice" Or strFormat = "9" Then
                    strFormat = "FixedPrice"
                ElseIf strFormat = "StoresFixedPrice" Then
                    strFormat = "StoresFixedPrice"
                ElseIf strFormat = "LeadGeneration" Or strFormat = "13" Then
                    strFormat = "Classified"
                End If

                'get the current title of item
                iCount = getCounter(t, "Title")

                'continue if it is a complete eBay file
                If iCount > -1 Then
                    ' Title is also passed to AddMissingImg for every picture that fails, so it
                    ' has to be set before the picture steps.
                    a.Title = x(iCount)
                End If

                'get the current subtitle of item
                iCount = getCounter(t, "SubtitleText")
                'continue if it is a complete eBay file
                If iCount <= -1 Then
                    ' SubtitleText is tried before SubTitle. The first column found wins even if
                    ' its value is empty.
                    iCount = getCounter(t, "SubTitle")
                End If
                If iCount > -1 Then
                    'make sure there is no junk like subtitle = "~"
                    If CStr(x(iCount)).Length >= 1 And CStr(x(iCount)) <> "~" Then
                        a.SubTitle = x(iCount)
                    End If
                End If

                'get the current category of item
                Dim strCategory As String = ""
                ' "Category 1" is preferred over "Category". An empty or "~" value leaves
                ' strCategory empty, and that empty value is still written to the mapping entry.
                iCount = getCounter(t, "Category 1")
                If iCount <= -1 Then
                    iCount = getCounter(t, "Category")
                End If
                If iCount > -1 Then
                    'make sure there is no junk like category = "~"
                    If CStr(x(iCount)).Length >= 1 And CStr(x(iCount)) <> "~" Then
                        strCategory = x(iCount)
                    End If
                End If

                'save ebay category id
                Try
                    ' One EbayItems entry (ItemID, category, target table) is added for every row,
                    ' whether or not a category was found. A failure is only logged, and the row
                    ' is still imported.
                    ebayitems = xmldoc.CreateElement("EbayItems")
                    root.AppendChild(ebayitems)
                    child = xmldoc.CreateElement("ItemID")
                    child.InnerText = a.ItemID
                    ebayitems.AppendChild(child)
                    child = xmldoc.CreateElement("EbayCatID")
                    child.InnerText = strCategory
                    ebayitems.AppendChild(child)
                    child = xmldoc.CreateElement("TargetTable")
                    child.InnerText = sTargetMappingTable
                    ebayitems.AppendChild(child)

                Catch ex As Exception
                    el.WriteToErrorLog("Save ebay category fail." & ex.Message, "", "")
                End Try


                Dim strDetail As String = ""
                Dim dr As DataRow
                ' The description goes into the separate detail table keyed by ItemID, not into
                ' the item row built below.
                iCount = getCounter(t, "Description")
                'continue if it is a complete eBay file
                If iCount > -1 Then
                    strDetail = x(iCount)
                    ' The sequence is removed in both letter cases, then the other marker is
                    ' stripped. All matches are removed, not only the first.
                    strDetail = strDetail.Replace("%0d%0a", "")
                    strDetail = strDetail.Replace("%0D%0A", "")
                    strDetail = strDetail.Replace("@@@@%", "")

                    'create a new row and add item to new data table
                    dr = dtItemDetails.NewRow

                    dr("ItemID") = a.ItemID

                    'populate row with data
                    dr("Detail") = strDetail
                Else
                    ' Without a Description column, a detail row with an empty Detail is still
                    ' created, so every item gets a detail row.
                    dr = dtItemDetails.NewRow

                    dr("ItemID") = a.ItemID
                    dr("Detail") = strDetail
                End If
                ' retrieve default settings

                ' Brand new
                If cDefaultValues.Contains("chkBrandNew") Then
                    ' Defaults are keyed by control names and stored as text that
                    ' Convert.ToBoolean must read as True or False. Other text throws and ends the
                    ' whole import through the outer Catch.
                    If Convert.ToBoolean(cDefaultValues("chkBrandNew")) Then
                        a.Bnew = "Y"
                    Else
                        a.Bnew = "N"
                    End If
                End If

                ' Payment Instructions
                If cDefaultValues.Contains("txtPayInst") Then
                    ' Defaults are applied before the row's columns. Payment instructions and
                    ' postage read later from the file replace these values when present and long
                    ' enough.
                    a.PayInstruction = cDefaultValues("txtPayInst")
                End If

                ' Postage
                If cDefaultValues.Contains("txtPostage") Then
                    a.Postage = cDefaultValues("txtPostage")
                End If

                ' Postage Instructions
                If cDefaultValues.Contains("txtPostInst") Then
                    a.PostInstruction = cDefaultValues("txtPostInst")
                End If

                ' Auto Relist
                If cDefaultValues.Contains("chkAutoRelist") Then
                    If Convert.ToBoolean(cDefaultValues("chkAutoRelist")) Then
                        a.AutoRelist = "Y"
                    Else
                        a.AutoRelist = "N"
                    End If
                End If

                ' Bid Now
                If cDefaultValues.Contains("chkBidNow") Then
                    ' The mapping is inverted here: a checked BidNow default sets ShowEndTime to
                    ' "N", and an unchecked one sets "Y".
                    If Convert.ToBoolean(cDefaultValues("chkBidNow")) Then
                        a.ShowEndTime = "N"
                    Else
                        a.ShowEndTime = "Y"
                    End If
                End If

                ' Auto 1 Min
                If cDefaultValues.Contains("chkAuto1Min") Then
                    If Convert.ToBoolean(cDefaultValues("chkAuto1Min")) Then
                        a.Extime = "Y"
                    Else
                        a.Extime = "N"
                    End If
                End If

                ' Worldwide
                If cDefaultValues.Contains("chkWorldwide") Then
                    If Convert.ToBoolean(cDefaultValues("chkWorldwide")) Then
                        ' Worldwide is assigned with = and the rest are appended, so the list is
                        ' built in a fixed order. With Worldwide and Local set, it becomes
                        ' "Worldwide,Local-pickup," before the trailing comma is removed.
                        a.PostLoc = "Worldwide,"
                    End If
                End If

                ' National
                If cDefaultValues.Contains("chkNational") Then
                    If Convert.ToBoolean(cDefaultValues("chkNational")) Then
                        a.PostLoc &= "National,"
                    End If
                End If

                ' Statewide
                If cDefaultValues.Contains("chkStatewide") Then
                    If Convert.ToBoolean(cDefaultValues("chkStatewide")) Then
                        a.PostLoc &= "Statewide,"
                    End If
                End If

                ' Local Pickup
                If cDefaultValues.Contains("chkLocal") Then
                    If Convert.ToBoolean(cDefaultValues("chkLocal")) Then
                        a.PostLoc &= "Local-pickup,"
                    End If
                End If
                'take out last comma
                If a.PostLoc.Length >= 2 Then
                    ' Mid is 1-based. Taking Length - 1 characters from position 1 drops only the
                    ' trailing comma, for example "National," becomes "National".
                    a.PostLoc = Mid(a.PostLoc, 1, a.PostLoc.Length - 1)
                End If
                'get the quantity of item
                iCount = getCounter(t, "Quantity")
                'continue if a Quantity exist
                If iCount > -1 Then
                    'see if it is numeric, if not we make it one
                    If IsNumeric(x(iCount)) = True Then
                        ' A non-numeric quantity becomes 0. If there is no Quantity column at all,
                        ' the Item default stays.
                        a.Quantity = x(iCount)
                    Else
                        a.Quantity = 0
                    End If
                End If

                'AUCTION------------------------------------------------------
                If strFormat = "Auction" Then

                    'get the current starting price of item
                    iCount = getCounter(t, "Starting Price")
                    ' Auction rows accept either header spelling for the start price. The
                    ' bid-increment and buy-now lookups below are nested inside this check, so
                    ' they are skipped when neither column exists.
                    If iCount <= -1 Then
                        iCount = getCounter(t, "StartPrice")
                    End If
                    'continue if something found else set to default value
                    If iCount > -1 Then
                        'see if it is numeric
                        If IsNumeric(x(iCount)) Then
                            ' A non-numeric start price is stored as 0. That affects the
                            ' BuyNowOnly classification further down.
                            a.StartPrice = x(iCount)
                        Else
                            a.StartPrice = 0
                        End If

                        'get the current bin of item
                        iCount = getCounter(t, "BIN Price")
                        If iCount <= -1 Then
                            iCount = getCounter(t, "BuyItNowPrice")
                        End If
                        'continue if something found else set to default value
                        If iCount > -1 Then
                            'there is a bin price
                            If CStr(x(iCount)).Length > 0 Then
                                'see if it is numeric
                                If IsNumeric(x(iCount)) = True Then
                                    a.BuyNow = x(iCount)
                                End If
                            End If
                        End If

                        'get the bidincrement of item
                        If cDefaultValues.Contains("txtBidIncre") Then
                            If CStr(cDefaultValues("txtBidIncre")).Length > 0 Then
                                ' The increment always comes from defaults, never from the file.
                                ' Non-numeric default text makes CDbl throw and ends the import
                                ' through the outer Catch.
                                a.BidIncre = CDbl(cDefaultValues("txtBidIncre"))
                            End If
                        End If
                    End If

                    'get the auction duration
                    iCount = getCounter(t, "Duration")

                    'continue if something found else set to default value
                    If iCount > -1 Then
                        If IsNumeric(x(iCount)) Then
                            ' CByte accepts 0 to 255. For example, "30" becomes 30 and is then
                            ' capped to 14, while "300" overflows and ends the import through the
                            ' outer Catch. Non-numeric text gives 7 days, and a missing column
                            ' leaves the Item default.
                            a.Duration = CByte(x(iCount))
                            'set max auction duration to 14 days
                            If a.Duration > 14 Then
                                a.Duration = 14
                            End If
                        Else
                            a.Duration = 7
                        End If
                    End If
                End If

                'FIXED PRICE/CLASSIFIED/ STORE FIXED PRICE -------------------------------------------------------------------------
                If strFormat = "FixedPrice" Or strFormat = "Classified" Or strFormat = "StoresFixedPrice" Then
                    'get the current starting price of item
                    iCount = getCounter(t, "Starting Price")
                    If iCount <= -1 Then
                        iCount = getCounter(t, "StartPrice")
                    End If
                    'continue if something found else set to default value
                    If iCount > -1 Then
                        'see if it is numeric
                        If IsNumeric(x(iCount)) Then
                            ' For fixed-price, classified and store rows, the start price column
                            ' becomes the buy-now price, and StartPrice is left untouched.
                            a.BuyNow = x(iCount)
                        End If
                    End If

                    'get the fixed price duration
                    iCount = getCounter(t, "Duration")

                    'continue if something found else set to default value
                    If iCount > -1 Then
                        If IsNumeric(x(iCount)) Then
                            ' Any value from 29 to 255 becomes 60, so "30" becomes 60 while "28"
                            ' stays 28. Larger or negative numbers overflow CByte as in the
                            ' auction block.
                            a.Duration = CByte(x(iCount))

                            'durations over 28 days become 60 days
                            If a.Duration > 28 Then
                                a.Duration = 60
                            End If

                        Else
                            'set fixed price duration
                            a.Duration = 7
                        End If
                    End If
                End If

                'Set BuyNowOnly and BuyNow here so we do not confuse later
                If a.StartPrice = 0 And a.BidIncre = 0 And a.BuyNow > 0 Then
                    ' Classifies the item from three values. StartPrice 0, BidIncre 0 and BuyNow
                    ' 25 give "Y" and force 60 days. StartPrice 10, BidIncre 0.5 and BuyNow 0 give
                    ' "A". Anything else, such as an auction that also has a buy-now price, gives
                    ' "N". EndTime is computed after this, so the forced duration is included:
                    ' StartTime plus 60 days.
                    a.BuyNowOnly = "Y"
                    a.Duration = 60
                ElseIf a.StartPrice > 0 And a.BidIncre > 0 And a.BuyNow = 0 Then
                    a.BuyNowOnly = "A"
                Else
                    a.BuyNowOnly = "N"
                End If

                'calculate the end time
                a.EndTime = DateAdd(DateInterval.Day, a.Duration, a.StartTime)

                'get the payment instruction
                iCount = getCounter(t, "Payment Instructions")
                If iCount <= -1 Then
                    ' Either header spelling is accepted. Values shorter than 2 characters keep
                    ' the default instructions.
                    iCount = getCounter(t, "PaymentInstructions")
                End If
                If iCount > -1 Then
                    If CStr(x(iCount)).Length >= 2 Then
                        a.PayInstruction = CStr(x(iCount))
                    End If
                End If

                'get the current postage of item
                iCount = getCounter(t, "ShippingService-1:Cost")
                'continue if something found else set to default value
                If iCount > -1 Then
                    'making sure we have no casting error (rare but exist)
                    If CStr(x(iCount)).Length >= 2 Then
                        'see if it is numeric
                        If IsNumeric(x(iCount)) Then
                            ' Values shorter than 2 characters keep the default postage. For
                            ' example, "5" is ignored while "5.5" is used. "-2" is long enough and
                            ' numeric, so a file can set the special postage value that triggers
                            ' the dimensions row further down.
                            a.Postage = CDec(x(iCount))
                        End If
                    End If
                End If

                'ShowF3 Bold
                iCount = getCounter(t, "Bold")
                ' Only a numeric value equal to 1 after CInt sets the flag. "0", empty or other
                ' text leaves ShowF3 at the Item default.
                If iCount <= -1 Then
                    iCount = getCounter(t, "BoldTitle")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.ShowF3 = "Y"
                        End If
                    End If
                End If

                'ShowHighlight
                iCount = getCounter(t, "LE.Highlight")
                ' LE.Highlight is preferred over Highlight. The same rule applies: only a value of
                ' 1 sets the flag.
                If iCount <= -1 Then
                    iCount = getCounter(t, "Highlight")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.ShowHighlight = "Y"
                        End If
                    End If
                End If

                'ShowF1 Home page featured
                iCount = getCounter(t, "Home Page Featured")
                ' Home page featured maps to ShowF1, again set only by a value of 1.
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.ShowF1 = "Y"
                        End If
                    End If
                End If

                'bank deposit point
                'MoneyXferAccepted
                iCount = getCounter(t, "MoneyXferAccepted")
                ' Payment methods are appended in the fixed order of these blocks, each followed
                ' by a comma. For example, rows with Cash and PayPal set to 1 end up as
                ' "Cash,PayPal" once the trailing comma is removed below.
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Bank Deposit,"
                        End If
                    End If
                End If

                'cash point
                'CashOnPickupAccepted
                iCount = getCounter(t, "CashOnPickupAccepted")
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Cash,"
                        End If
                    End If
                End If

                'money order point
                'MOCashiers
                iCount = getCounter(t, "Accept MO Cashiers")
                If iCount <= -1 Then
                    ' The long header name is tried first, then the short one. This pattern
                    ' repeats for the remaining payment columns.
                    iCount = getCounter(t, "MOCashiers")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Money Order,"
                        End If
                    End If
                End If

                'PayPal
                'PayPalAccepted
                iCount = getCounter(t, "Accept PayPal")
                If iCount <= -1 Then
                    iCount = getCounter(t, "PayPalAccepted")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "PayPal,"
                        End If
                    End If
                End If

                'Escrow
                iCount = getCounter(t, "Escrow")
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Escrow,"
                        End If
                    End If
                End If

                'Display COD point
                'COD
                iCount = getCounter(t, "Accept COD")
                If iCount <= -1 Then
                    iCount = getCounter(t, "COD")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "COD,"
                        End If
                    End If
                End If

                'Visa/MC
                'VisaMastercard
                iCount = getCounter(t, "Accept Visa/Mastercard")
                If iCount <= -1 Then
                    iCount = getCounter(t, "VisaMastercard")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Credit Card,"
                        End If
                    End If
                End If

                'Personal Cheque
                'PersonalCheck
                iCount = getCounter(t, "Accept Personal Check")
                If iCount <= -1 Then
                    iCount = getCounter(t, "PersonalCheck")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Personal Cheque,"
                        End If
                    End If
                End If

                'OTHER
                'PaymentSeeDescription
                iCount = getCounter(t, "Payment See Description")
                If iCount <= -1 Then
                    iCount = getCounter(t, "PaymentSeeDescription")
                End If
                If iCount > -1 Then
                    If IsNumeric(x(iCount)) Then
                        If CInt(x(iCount)) = 1 Then
                            a.PayMethod &= "Other,"
                        End If
                    End If
                End If

                'take out last comma
                If a.PayMethod.Length >= 2 Then
                    ' Drops the trailing comma the same way as for PostLoc. With no accepted
                    ' method, PayMethod keeps its starting value.
                    a.PayMethod = Mid(a.PayMethod, 1, a.PayMethod.Length - 1)
                End If

                'ProductStockCode from EBay, but is mostly empty
                iCount = getCounter(t, "Custom Label")
                If iCount > -1 Then
                    If CStr(x(iCount)).Length >= 2 Then
                        a.Reference = CStr(x(iCount))
                    End If
                End If
                'get the pic path
                Dim strPicFolder As String = Application.StartupPath & _
                                "\UserDat\" & MyLogin.GetUserName & _
                                "\Pics\" & a.ItemID
                ' The per-item picture folder is created for every row, even when no picture is
                ' later saved into it.
                If FileIO.FileSystem.DirectoryExists(strPicFolder) = False Then
                    FileIO.FileSystem.CreateDirectory(strPicFolder)
                End If

                Dim iPicCol As Integer

                'PICS------------------------------------------------------
                If bGenerateAfterLoop = 1 Or bGenerateAfterLoop = 2 Then
                    'picture 1
                    iPicCol = getCounter(t, "PicURL")
                    ' bGenerateAfterLoop is only ever set to 1 or 2, so the outer check always
                    ' passes and the PicURL column is tried for every row of both layouts.
                    If iPicCol > -1 Then
                        If CStr(x(iPicCol)).Length > 10 Then

                            'we REALLY need http:// to work
                            Dim r As New Regex("http://")

                            'if it matches the format required we proceed
                            If r.IsMatch(CStr(x(iPicCol))) Then
                                Dim b As Bitmap
                                Dim tCountP As Integer
                                Dim sValueP() As String
                                Dim strPIC As String
                                Dim strPicData As Stream = Nothing

                                strPIC = CStr(x(iPicCol))
                                ' Several addresses are separated by ";". One address fills slot
                                ' 1, two fill slots 1 and 2, and three or more fill slots 1 to 3
                                ' with any extras ignored. For example, "u1;u2;u3;u4" gives a
                                ' count of 4 and takes the third case.
                                sValueP = strPIC.Split(";")
                                tCountP = sValueP.Length
                                ' One WebClient serves every download of this row and is disposed
                                ' after the Select, whichever slots succeeded.
                                Dim myWebClient As New Net.WebClient()
                                Select Case tCountP
                                    Case 1
                                        Try
                                            ' The download is loaded straight into a 500x375
                                            ' thumbnail and saved as _1b.jpg. The 120x90 image is
                                            ' then made from that saved file, not from a second
                                            ' download.
                                            strPicData = myWebClient.OpenRead(sValueP(0))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_1b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData1b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic1: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            ' On failure the row is still imported. A path already
                                            ' stored (for example PicData1b, when only the small
                                            ' image failed) stays on the item, and the failure is
                                            ' logged and listed as a missing image.
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try
                                    ' Each slot has its own Try, so a failed first picture does
                                    ' not prevent the second.
                                    Case 2
                                        Try
                                            strPicData = myWebClient.OpenRead(sValueP(0))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_1b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData1b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic1: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try
                                        Try
                                            strPicData = myWebClient.OpenRead(sValueP(1))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_2b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData2b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic2: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try
                                    ' Three or more addresses: the same download-and-shrink steps
                                    ' run for slots 1, 2 and 3, each independently.
                                    Case Is >= 3
                                        Try
                                            strPicData = myWebClient.OpenRead(sValueP(0))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_1b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData1b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic1: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try

                                        Try
                                            strPicData = myWebClient.OpenRead(sValueP(1))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_2b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData2b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic2: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try

                                        Try
                                            strPicData = myWebClient.OpenRead(sValueP(2))

                                            b = New Bitmap()
                                            b.LoadThumbnail(strPicData, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                a.ItemID & "_3b.jpg")
                                            a.PicData3b = strPicFolder & _
                                                                    "\" & a.ItemID & _
                                                                    "_3b.jpg"
                                            b = Nothing
                                            strPicData.Close()

                                            'store pic data as bitmap object
                                            b = New Bitmap()

                                            'load thumbnail into 120,90 bitmap
                                            b.LoadThumbnail(a.PicData3b, 120, 90)

                                            'save thumbnail
                                            b.Save(strPicFolder & "\" & _
                                                        a.ItemID & "_3.jpg")
                                            a.PicData3 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_3.jpg"
                                            'reset thumbnail value
                                            b = Nothing

                                        Catch ex As Exception
                                            'ignore; not reading anything from ebay data
                                            el.WriteToErrorLog("Try to import pic3: " & ex.Message, "", "")
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                            If Not strPicData Is Nothing Then strPicData.Close()
                                        End Try

                                End Select
                                ' Disposes the row's client after all downloads, including failed
                                ' ones.
                                myWebClient.Dispose()
                            End If
                        End If
                    End If
                End If
                Dim strServerPath As String = "C:\Documents and Settings\All Users\eBay\Turbo Lister2\"
                ' Local picture paths matched from the image column. They are declared inside the
                ' loop, so each row starts with empty paths. An empty path fails File.Exists and
                ' is reported as not found.
                Dim strPIC1 As String = ""
                Dim strPIC2 As String = ""
                Dim strPIC3 As String = ""

                'ExportedImages Ebay
                If bGenerateAfterLoop = 2 Then 'Ebay imports
                    ' The image column is read the same way for both layouts. Only this branch
                    ' runs for value 2, and the identical Else branch runs for value 1.
                    iPicCol = getCounter(t, "Item.ExportedImages")
                    If iPicCol > -1 Then
                        If CStr(x(iPicCol)).Length > 10 Then
                            Dim tArraySplit As String = CStr(x(iPicCol))
                            ' The value must contain "|". The part before it is a "*"-separated
                            ' list of picture paths, and the part after it holds per-picture
                            ' entries split on the encoded line-break-plus-"*" sequence. Without a
                            ' "|", tEbayPic(1) throws and the outer Catch ends the import.
                            Dim tEbayPic() As String = tArraySplit.Split("|")
                            Dim tServerPic() As String = tEbayPic(0).Split("*")
                            Dim tClientPic() As String = tEbayPic(1).Replace("%0d%0a*", "@").Split("@")
                            Dim b As Bitmap

                            'Check pic info
                            Dim iNumberEbayAPic As Integer = 0
                            Dim tStringEbayAPic As String = ""
                            Dim iPosEbayAPic As Integer = 0
                            Dim tPosChrEbay As String = ""
                            Dim iPosEbayAPicLb As Integer = 0
                            Dim iPosEbayAPicUb As Integer = 0
                            Dim tPosChrEbayPic As String = ""
                            Dim tEbayPicIDCheck As String = ""
                            Dim re As Integer = 0

                            ' Scans the entries until three positioned pictures have been matched
                            ' (re counts them). Quotes are removed first, and entries without
                            ' "Position" are skipped.
                            For iNumberEbayAPic = 0 To tClientPic.Length - 1
                                If re >= 3 Then Exit For
                                tStringEbayAPic = tClientPic(iNumberEbayAPic).Replace("""", "")
                                If Not tStringEbayAPic.Contains("Position") Then Continue For
                                iPosEbayAPicLb = tStringEbayAPic.IndexOf("Position")
                                iPosEbayAPicUb = iPosEbayAPicLb + 10
                                ' Takes the 10 characters starting at "Position", which is exactly
                                ' "Position=1" for one digit. "Position=10" would also read as
                                ' position 1. Fewer than 10 characters after the marker makes
                                ' Substring throw.
                                tPosChrEbayPic = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                If tPosChrEbayPic.Contains("Position=1") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    ' Keeps the text from "PST_Url" up to "PictureStorageType",
                                    ' trims it, and drops the first 8 characters, which is the
                                    ' length of "PST_Url=". For example, "PST_Url=a.jpg
                                    ' PictureStorageType" becomes "a.jpg". A missing marker makes
                                    ' IndexOf return -1, and Substring then throws.
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        ' The first path in the list that contains the extracted
                                        ' value becomes picture 1. If none matches, strPIC1 stays
                                        ' empty.
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC1 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                                If tPosChrEbayPic.Contains("Position=2") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC2 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                                If tPosChrEbayPic.Contains("Position=3") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC3 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                            Next

                            ' The number of "*" pieces decides how many slots are tried: 2 pieces
                            ' gives slot 1, 3 pieces gives slots 1 and 2, and 4 or more gives
                            ' slots 1 to 3. For example, "a.jpg*b.jpg*" splits into 3 pieces and
                            ' handles two pictures. One piece handles none.
                            Dim iServerPicCount As Integer = tServerPic.Length
                            Select Case iServerPicCount
                                Case 2
                                    ' Here the 120x90 image is made first and the 500x375 one
                                    ' second, both from the local source file. A missing file or a
                                    ' load failure is listed as a missing image, and the row still
                                    ' imports.
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If
                                Case 3
                                    ' Three pieces: slots 1 and 2 are each checked and converted
                                    ' independently, so a missing first picture does not stop the
                                    ' second.
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC2) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If
                                ' Four or more pieces: slots 1 to 3 are handled the same way. Any
                                ' further pieces are ignored.
                                Case Is >= 4
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC2) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC3) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC3, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_3.jpg")
                                            a.PicData3 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_3.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC3, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_3b.jpg")
                                            a.PicData3b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_3b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                            End Select

                        End If
                    End If
                Else 'Ezi imports
                    ' Same parsing and slot rules as the branch above, used when the header marked
                    ' the second layout (value 1). A change to one branch needs the same change in
                    ' the other.
                    iPicCol = getCounter(t, "Item.ExportedImages")
                    If iPicCol > -1 Then
                        If CStr(x(iPicCol)).Length > 10 Then
                            Dim tArraySplit As String = CStr(x(iPicCol))
                            Dim tEbayPic() As String = tArraySplit.Split("|")
                            Dim tServerPic() As String = tEbayPic(0).Split("*")
                            Dim tClientPic() As String = tEbayPic(1).Replace("%0d%0a*", "@").Split("@")
                            Dim b As Bitmap

                            'Check pic info
                            Dim iNumberEbayAPic As Integer = 0
                            Dim tStringEbayAPic As String = ""
                            Dim iPosEbayAPic As Integer = 0
                            Dim tPosChrEbay As String = ""
                            Dim iPosEbayAPicLb As Integer = 0
                            Dim iPosEbayAPicUb As Integer = 0
                            Dim tPosChrEbayPic As String = ""
                            Dim tEbayPicIDCheck As String = ""
                            Dim re As Integer = 0

                            ' Stops after three matched positions, the same as in the branch
                            ' above.
                            For iNumberEbayAPic = 0 To tClientPic.Length - 1
                                If re >= 3 Then Exit For
                                tStringEbayAPic = tClientPic(iNumberEbayAPic).Replace("""", "")
                                If Not tStringEbayAPic.Contains("Position") Then Continue For
                                iPosEbayAPicLb = tStringEbayAPic.IndexOf("Position")
                                iPosEbayAPicUb = iPosEbayAPicLb + 10
                                tPosChrEbayPic = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                If tPosChrEbayPic.Contains("Position=1") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    ' Same extraction as above: the text between the two markers,
                                    ' minus the 8-character "PST_Url=" prefix.
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC1 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                                If tPosChrEbayPic.Contains("Position=2") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC2 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                                If tPosChrEbayPic.Contains("Position=3") Then
                                    iPosEbayAPicLb = tStringEbayAPic.IndexOf("PST_Url")
                                    iPosEbayAPicUb = tStringEbayAPic.IndexOf("PictureStorageType")
                                    tEbayPicIDCheck = tStringEbayAPic.Substring(iPosEbayAPicLb, iPosEbayAPicUb - iPosEbayAPicLb).Trim 'Use Size info to construct expression to truncate string
                                    tEbayPicIDCheck = tEbayPicIDCheck.Substring(8)

                                    Dim iServerPic As Integer = 0
                                    For iServerPic = 0 To tServerPic.Length - 1
                                        If tServerPic(iServerPic).Contains(tEbayPicIDCheck) Then
                                            strPIC3 = tServerPic(iServerPic)
                                            Exit For
                                        End If
                                    Next iServerPic
                                    re += 1
                                End If
                            Next

                            ' The piece count chooses the slots as above: 2 gives one picture, 3
                            ' gives two, and 4 or more gives three.
                            Dim iServerPicCount As Integer = tServerPic.Length
                            Select Case iServerPicCount
                                Case 2
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If
                                Case 3
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC2) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If
                                Case Is >= 4
                                    If File.Exists(strPIC1) Then
                                        'Save thumb image and full image
                                        Try
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1.jpg")
                                            a.PicData1 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC1, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_1b.jpg")
                                            a.PicData1b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_1b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC2) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2.jpg")
                                            a.PicData2 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC2, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_2b.jpg")
                                            a.PicData2b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_2b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If

                                    If File.Exists(strPIC3) Then
                                        'Save thumb image and full image
                                        Try
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC3, 120, 90)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_3.jpg")
                                            a.PicData3 = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_3.jpg"
                                            b = Nothing
                                            b = New Bitmap()
                                            b.LoadThumbnail(strPIC3, 500, 375)
                                            b.Save(strPicFolder & "\" & _
                                                                               a.ItemID & "_3b.jpg")
                                            a.PicData3b = strPicFolder & _
                                                        "\" & a.ItemID & _
                                                        "_3b.jpg"
                                            b = Nothing
                                        Catch ex As Exception
                                            AddMissingImg(a.ItemID.ToString, a.Title, ex.Message)
                                        End Try
                                    Else
                                        AddMissingImg(a.ItemID.ToString, a.Title, "Image not found")
                                    End If
                            End Select

                        End If
                    End If
                End If

                'INSERT ITEM----------------------------------
                'inform sub that we start to write to file / data table
                'and do not want any new insertion until the 
                'current insertion is completed
                IsWritingToFile = True

                'create a new row and add item to new data table
                Dim d As DataRow
                ' A new row of the target import table. Every column is copied from the Item,
                ' including values no column or default ever set.
                d = dtSCART.NewRow

                'populate row with data
                d("Seller") = a.Seller
                d("StartTime") = a.StartTime
                d("EndTime") = a.EndTime
                d("Title") = a.Title
                d("StartPrice") = a.StartPrice
                d("BidIncre") = a.BidIncre
                d("Viewed") = a.Viewed
                d("Status") = a.Status
                d("ShowEndTime") = a.ShowEndTime
                d("ShowHighlight") = a.ShowHighlight
                d("Suburb") = a.Suburb
                d("State") = a.State
                d("Postcode") = a.Postcode
                d("ShowF1") = a.ShowF1
                d("ShowF2") = a.ShowF2
                d("ShowF3") = a.ShowF3
                d("ShowF4") = a.ShowF4
                d("ShowF5") = a.ShowF5
                d("ShowF6") = a.ShowF6
                d("PayMethod") = a.PayMethod
                d("PayInst") = a.PayInstruction
                d("Postage") = a.Postage
                ' Postage values -2 and -3 add a dimensions row to tbl_ItemDetails_<user>, but
                ' only when cItemDetails was supplied. Weight and sizes go through CInt and state
                ' rates through CDec, so non-numeric values there throw and end the import.
                If CDec(a.Postage) = -2 Or CDec(a.Postage) = -3 Then
                    If Not cItemDetails Is Nothing Then
                        Dim dtItemDimensions As DataTable
                        Dim drItemDimensions As DataRow
                        dtItemDimensions = im.GetItemMan.Tables("tbl_ItemDetails_" & MyLogin.GetUserName)

                        drItemDimensions = dtItemDimensions.NewRow
                        drItemDimensions.Item("ItemID") = a.ItemID

                        drItemDimensions.Item("Weight") = CInt(cItemDetails("Weight"))
                        drItemDimensions.Item("Length") = CInt(cItemDetails("Length"))
                        drItemDimensions.Item("Height") = CInt(cItemDetails("Height"))
                        drItemDimensions.Item("Width") = CInt(cItemDetails("Width"))
                        drItemDimensions.Item("OfferAPRegular") = cItemDetails("OfferAPRegular")
                        ' Fixed-rate fields are always written as 0 for imported items. Only the
                        ' offer flags and per-state rates come from cItemDetails.
                        drItemDimensions.Item("FixedRateAPRegular") = 0
                        drItemDimensions.Item("OfferAPExpress") = cItemDetails("OfferAPExpress")
                        drItemDimensions.Item("FixedRateAPExpress") = 0
                        drItemDimensions.Item("ACT") = CDec(cItemDetails("ACT"))
                        drItemDimensions.Item("VIC") = CDec(cItemDetails("VIC"))
                        drItemDimensions.Item("NSW") = CDec(cItemDetails("NSW"))
                        drItemDimensions.Item("QLD") = CDec(cItemDetails("QLD"))
                        drItemDimensions.Item("WA") = CDec(cItemDetails("WA"))
                        drItemDimensions.Item("NT") = CDec(cItemDetails("NT"))
                        drItemDimensions.Item("SA") = CDec(cItemDetails("SA"))
                        drItemDimensions.Item("TAS") = CDec(cItemDetails("TAS"))
                        dtItemDimensions.Rows.Add(drItemDimensions)
                    End If


                End If
                ' PostLoc and PayMethod are the comma lists built above, with the trailing comma
                ' already removed.
                d("PostLoc") = a.PostLoc
                d("PostInst") = a.PostInstruction
                d("Bnew") = a.Bnew
                d("ExtendTime") = a.Extime
                d("Duration") = a.Duration
                d("HrsToStart") = a.HrsToStart
                d("PicCount") = a.PicCount
                d("BuyNow") = a.BuyNow
                d("AutoRelist") = a.AutoRelist

                ' This form-level flag adds every imported ItemID to tbl_ListTillSold_<user>,
                ' whatever the per-item AutoRelist value is.
                If bHasAutoRelist = True Then
                    Dim Tbl_ListTillSold As DataTable
                    Dim Drow_ListTillSold As DataRow
                    Tbl_ListTillSold = im.GetItemMan.Tables("tbl_ListTillSold_" & _
                                                                    MyLogin.GetUserName)
                    Drow_ListTillSold = Nothing
                    Drow_ListTillSold = Tbl_ListTillSold.NewRow
                    Drow_ListTillSold("ItemID") = a.ItemID
                    Tbl_ListTillSold.Rows.Add(Drow_ListTillSold)
                End If
                d("SubTitle") = a.SubTitle
                d("BuyNowOnly") = a.BuyNowOnly
                d("Quantity") = a.Quantity
                d("AutoResell") = a.AutoResell
                d("PicFileName") = a.PicFileName
                d("PicLoc") = a.PicLoc
                d("bidcount2") = a.Bidcount2
                d("currentbid2") = a.Currentbid2
                d("CatID") = a.CatID
                d("CatTree") = a.CatTree
                ' ItemID links this row to its detail row, its mapping entry and its picture
                ' folder.
                d("ItemID") = a.ItemID
                d("Detail") = a.Detail
                d("Reference") = a.Reference
                d("PicData1") = a.PicData1
                d("PicData1b") = a.PicData1b
                d("PicData2") = a.PicData2
                d("PicData2b") = a.PicData2b
                d("PicData3") = a.PicData3
                d("PicData3b") = a.PicData3b
                d("IsValid") = a.IsValid
                d("IsCategorised") = a.IsCategorised
                d("SellingFormat") = a.SellingFormat
                d("DateModified") = a.DateModified

                ' dr is created for every row above, so this always runs. The whole detail dataset
                ' is rewritten to Details.xml after each item, so the file on disk holds every
                ' detail added so far.
                If Not dr Is Nothing Then
                    dtItemDetails.Rows.Add(dr)
                    dsItemDetails.WriteXml(strPath, XmlWriteMode.WriteSchema)
                    dr = Nothing
                End If
                'add row to table
                dtSCART.Rows.Add(d)

                'update write status so this item can be written
                IsWritingToFile = False

                'reset array
                x.Clear()

                'Update the title bar to notify that we finished
                iCountImportFile = iCountImportFile + 1
                ' we import the items from ebay
                Try
                    ' Progress is marshalled to the UI thread. Both branches call Invoke, and any
                    ' error (for example a closed form) is swallowed so the import continues.
                    If lblStatus.InvokeRequired = True Then
                        Me.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Imported ", iCountImportFile, iTotalItems)
                    Else
                        lblStatus.Invoke(New UpdateImportLabel(AddressOf DoUpdateImportLable), "Imported ", iCountImportFile, iTotalItems)
                    End If
                Catch ex As Exception

                End Try
            Loop
            'save ebay mapping categories
            Dim ChildFilePath As String
            ' Saved once, after the last row. An exception during the loop skips this save, so
            ' that run's mapping entries are lost.
            ChildFilePath = Application.StartupPath & "\EbayMapItems.xml"
            xmldoc.Save(ChildFilePath)

            ' Set before the waiting form is closed, so anything that polls ImportComplete sees
            ' the import as finished by then.
            ImportComplete = True
            'close the bar
            Try
                ' Closes the waiting form through the UI thread. Errors are ignored, for example
                ' when the form never got a window within the 5-second wait.
                If frmWaitingImport.InvokeRequired = True Then
                    Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                Else
                    frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                End If
            Catch ex As Exception

            End Try

            'Inform user of completion
            RecordActivity("Import complete!")
            ' MsgBox is modal on this worker thread. The grid refresh, mapping and category prompt
            ' wait until the user dismisses it.
            MsgBox("Import complete!", MsgBoxStyle.Information, "Express Lister")

            'load dgv
            If dgOverView.InvokeRequired = True Then
                ' Reloads the overview grid on the UI thread with the newly added rows.
                Me.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            Else
                dgOverView.Invoke(New UpdateDGV(AddressOf DoUpdateDGV))
            End If


            ' if eBay is imported first then map the tbl_eBay to tbl_Inv or another Mapped table
            Dim Ebaytbl As DataTable

            ' The same target table, now containing the imported rows, is handed to MapDataTable
            ' so the items appear in the mapped table shown next.
            Ebaytbl = im.GetItemMan.Tables(TargetImportTable)

            'eBay first
            'map Data table
            MapDataTable(Ebaytbl)

            ' the eItems will display in the Mapped table

            If dgOverView.InvokeRequired = True Then
                ' Shows cMappedTable in the grid and hides its columns. Both calls run on the UI
                ' thread in this order.
                Me.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                Me.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            Else
                dgOverView.Invoke(New UpdateDGV2(AddressOf DoUpdateDGV2), cMappedTable)
                dgOverView.Invoke(New UpdateHideCols(AddressOf DoUpdateHideColsMappedTable))
            End If

            'allow each user to import only one file at a time
            FolderInUse = False
            ' Logged only on the success path. Errors reach the message box in the Catch instead.
            el.WriteToErrorLog("Import complete", "", "MainForm")

            'close the file
            str.Close()
            ' Defaults and item details are cleared only after a successful import, so the next
            ' import needs them set again. After an error they are kept.
            cDefaultValues = Nothing
            cItemDetails = Nothing

            ' Category matching is offered only after the import, the grid update and the mapping
            ' have finished. It runs on the UI thread, whose default forms are the main window's.
            Me.Invoke(New MethodInvoker(AddressOf AskMapeBayCat))

        Catch ex As Threading.ThreadAbortException
            ' An aborted thread only marks the import complete. There is no message, and the
            ' Finally block still releases the reader and resets the flags.
            ImportComplete = True

        Catch ex As Exception
            ' Rows added before the error stay in the tables and in Details.xml. The waiting form
            ' is closed as on completion, since its own close is refused.
            Try
                ' Same UI-thread close as on success. Errors from it are ignored.
                If frmWaitingImport.InvokeRequired = True Then
                    Me.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                Else
                    frmWaitingImport.Invoke(New DisposeWaitingImportForm(AddressOf DoDisposeWaitingImportForm))
                End If
            Catch exClose As Exception
            End Try
            ' Shows only the exception text. The rows, details and dimensions already added stay
            ' in the tables.
            MsgBox(ex.Message, _
                    MsgBoxStyle.Information, "Error")
        Finally
            ' The reader may already be closed on the success path, and closing it again has no
            ' effect. FolderInUse and IsWritingToFile are reset on every path.
            If Not str Is Nothing Then
                ' Covers paths where the reader was left open, such as an exception during the
                ' loop.
                str.Close()
            End If
            ' FolderInUse is released even after a failure, so another import can start.
            FolderInUse = False
            IsWritingToFile = False
            ' Disposes the dataset used for Details.xml. Its contents are already on disk from the
            ' per-row writes.
            dsItemDetails.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke. MapeBayCat is called only if the user answers Yes, and
    ''' it receives the current login and the item manager.
    ''' </summary>
    Private Sub AskMapeBayCat()
        If MsgBox("Please match eBay categories to TorviVio categories.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Match Categories") = MsgBoxResult.Yes Then
            MapeBayCat(MyLogin, im)
        End If
    End Sub

#End Region

End Class
