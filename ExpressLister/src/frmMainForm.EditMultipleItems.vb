' Gathers the listings selected in the overview grid and opens an editor for them. A fresh table,
' dtSelectedItems, gets a fixed schema, and then each selected grid row's ItemID is matched
' against the item store's table that is bound to the grid. Each matching record is copied field
' by field into the new table. The number of copied rows then picks the editor: frmEMIF as a modal
' dialog for two or more, EditSingleItem for exactly one, and nothing for none. The schema must be
' built before any copying, and dtSelectedItems is a form-level field replaced on every call, so
' it holds only the latest selection.
Imports System.Data.OleDb
Imports Microsoft.Win32
Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the selection table, fills it from the bound item table by ItemID, and opens the
    ''' matching editor; any error is reported in a message box instead of reaching the caller.
    ''' </summary>
    Public Sub EditMultipleItems()
        Try
            ' A new table is created on each call, so rows from an earlier selection never carry
            ' over into this one.
            dtSelectedItems = New DataTable("tbl_SelectedItems")
            Dim column_ As DataColumn

            ' Every column name added here must also be a name written in the copy loop below.
            ' Writing to a name the table lacks throws, which ends the whole method in the Catch.
            column_ = New DataColumn("Seller", _
                        System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Title", _
                        System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            ' Quantity is Int16, so a source value that can't convert into that range throws when
            ' it is assigned to the row.
            column_ = New DataColumn("Quantity", _
                        System.Type.GetType("System.Int16"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("StartPrice", _
                        System.Type.GetType("System.Decimal"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("StartTime", _
                        System.Type.GetType("System.DateTime"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("EndTime", _
                        System.Type.GetType("System.DateTime"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("BidIncre", _
                        System.Type.GetType("System.Double"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("Viewed", _
                        System.Type.GetType("System.Int16"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Status", _
                        System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            ' The Char flag columns hold one character each, and a source value is converted when
            ' it is assigned. A value that doesn't convert throws ArgumentException and aborts the
            ' copy.
            column_ = New DataColumn("ShowEndTime", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowHighlight", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Suburb", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("State", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Postcode", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF1", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF2", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF3", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF4", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF5", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ShowF6", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PayMethod", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PayInst", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Postage", _
            System.Type.GetType("System.Double"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PostLoc", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PostInst", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("Bnew", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("ExtendTime", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            ' Duration and HrsToStart are Byte columns, so source values must fall within 0 to 255
            ' or the assignment fails.
            column_ = New DataColumn("Duration", _
            System.Type.GetType("System.Byte"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("HrsToStart", _
            System.Type.GetType("System.Byte"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicCount", _
            System.Type.GetType("System.Int16"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("BuyNow", _
            System.Type.GetType("System.Decimal"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("AutoRelist", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("SubTitle", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("BuyNowOnly", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("AutoResell", _
            System.Type.GetType("System.Char"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicFileName", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicLoc", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)

            ' The copy loop writes "bidcount2" in lowercase. That still resolves to this column
            ' because a DataTable's column lookup falls back to a case-insensitive match.
            column_ = New DataColumn("Bidcount2", _
            System.Type.GetType("System.Int16"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("currentbid2", _
            System.Type.GetType("System.Decimal"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("CatID", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("CatTree", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            ' ItemID is stored as Int32 here, but matching below compares IDs as strings, so the
            ' two types never meet directly.
            column_ = New DataColumn("ItemID", _
            System.Type.GetType("System.Int32"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("Detail", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("Reference", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("PicData1", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicData1b", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicData2", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicData2b", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicData3", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("PicData3b", _
            System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("IsValid", _
            System.Type.GetType("System.Boolean"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("IsCategorised", _
          System.Type.GetType("System.Boolean"))
            dtSelectedItems.Columns.Add(column_)
            column_ = New DataColumn("SellingFormat", _
                                      System.Type.GetType("System.String"))
            dtSelectedItems.Columns.Add(column_)

            column_ = New DataColumn("DateModified", _
                        System.Type.GetType("System.DateTime"))
            dtSelectedItems.Columns.Add(column_)


            ' Rows are processed in whatever order SelectedRows yields them, which also becomes
            ' their order in dtSelectedItems.
            Dim SelectedRows As DataGridViewSelectedRowCollection = dgOverView.SelectedRows
            Dim dgr As DataGridViewRow
            ' The grid's data source is converted to a string and used as a table name in
            ' im.GetItemMan. If no table has that name, the lookup returns Nothing, the Rows
            ' access below throws, and the Catch reports the error.
            Dim itemsToEditDatatable As DataTable = im.GetItemMan.Tables(dgOverView.DataSource.ToString)
            Dim currentItemID As String = ""
            For Each dgr In SelectedRows
                ' A detached row is created for every selected grid row, but it is added only when
                ' a match is found. An unmatched selection is therefore dropped without any
                ' message.
                Dim row_ As DataRow = dtSelectedItems.NewRow()
                ' The ID is taken as text so it can be compared with the source table's ID. For
                ' example, a cell holding 1042 becomes "1042" and matches a record whose ItemID
                ' also converts to "1042".
                currentItemID = CStr(dgr.Cells("ItemID").Value)
                ' The source table is scanned from the start for each selection, so the work grows
                ' with selected rows times stored records.
                For Each item_row As DataRow In itemsToEditDatatable.Rows
                    If CStr(item_row("ItemID")) = currentItemID Then
                        ' Each field is copied individually, so a column absent from the source
                        ' table raises an error and stops the method with the table only partly
                        ' filled.
                        row_("Seller") = item_row("Seller")
                        row_("StartTime") = item_row("StartTime")
                        row_("EndTime") = item_row("EndTime")
                        row_("Title") = item_row("Title")
                        row_("StartPrice") = item_row("StartPrice")
                        row_("BidIncre") = item_row("BidIncre")
                        row_("Viewed") = item_row("Viewed")
                        row_("Status") = item_row("Status")
                        row_("ShowEndTime") = item_row("ShowEndTime")
                        row_("ShowHighlight") = item_row("ShowHighlight")
                        row_("Suburb") = item_row("Suburb")
                        row_("State") = item_row("State")
                        row_("Postcode") = item_row("Postcode")
                        row_("ShowF1") = item_row("ShowF1")
                        row_("ShowF2") = item_row("ShowF2")
                        row_("ShowF3") = item_row("ShowF3")
                        row_("ShowF4") = item_row("ShowF4")
                        row_("ShowF5") = item_row("ShowF5")
                        row_("ShowF6") = item_row("ShowF6")
                        row_("PayMethod") = item_row("PayMethod")
                        row_("PayInst") = item_row("PayInst")
                        row_("Postage") = item_row("Postage")
                        row_("PostLoc") = item_row("PostLoc")
                        row_("PostInst") = item_row("PostInst")
                        row_("Bnew") = item_row("Bnew")
                        row_("ExtendTime") = item_row("ExtendTime")
                        row_("Duration") = item_row("Duration")
                        row_("HrsToStart") = item_row("HrsToStart")
                        row_("PicCount") = item_row("PicCount")
                        row_("BuyNow") = item_row("BuyNow")
                        row_("AutoRelist") = item_row("AutoRelist")
                        row_("SubTitle") = item_row("SubTitle")
                        row_("BuyNowOnly") = item_row("BuyNowOnly")
                        row_("Quantity") = item_row("Quantity")
                        row_("AutoResell") = item_row("AutoResell")
                        row_("PicFileName") = item_row("PicFileName")
                        row_("PicLoc") = item_row("PicLoc")
                        row_("bidcount2") = item_row("Bidcount2")
                        ' "Currentbid2" is read from the source row under that casing, and the row
                        ' lookup there also accepts it case-insensitively.
                        row_("currentbid2") = item_row("Currentbid2")
                        row_("CatID") = item_row("CatID")
                        row_("CatTree") = item_row("CatTree")
                        row_("ItemID") = item_row("ItemID")
                        row_("Detail") = item_row("Detail")
                        row_("Reference") = item_row("Reference")
                        row_("PicData1") = item_row("PicData1")
                        row_("PicData1b") = item_row("PicData1b")
                        row_("PicData2") = item_row("PicData2")
                        row_("PicData2b") = item_row("PicData2b")
                        row_("PicData3") = item_row("PicData3")
                        row_("PicData3b") = item_row("PicData3b")
                        row_("IsValid") = item_row("IsValid")
                        row_("IsCategorised") = item_row("IsCategorised")
                        row_("SellingFormat") = item_row("SellingFormat")
                        ' DateModified is copied as stored, so whatever reads dtSelectedItems sees
                        ' the source record's last-modified value unchanged.
                        row_("DateModified") = item_row("DateModified")
                        ' The row is attached only after all of its fields are set, so a failure
                        ' partway through never leaves a half-filled row in the table.
                        dtSelectedItems.Rows.Add(row_)
                        ' Leaving the inner loop at the first match means that when two stored
                        ' records share an ID, only the first one is copied.
                        Exit For
                    End If
                Next
            Next
            ' The editor depends on how many records were actually found, not on how many rows
            ' were selected. For example, three selected rows with one match open EditSingleItem,
            ' and three with two matches open the dialog.
            If dtSelectedItems.Rows.Count > 1 Then
                ' The dialog is modal with this form as its owner, so the method doesn't continue
                ' until the dialog closes.
                Call frmEMIF.ShowDialog(Me)
            ElseIf dtSelectedItems.Rows.Count = 1 Then
                ' When exactly one record was found, dtSelectedItems still holds that single row
                ' when EditSingleItem runs.
                Call EditSingleItem()
            End If
        Catch ex As Exception
            ' Schema, lookup, conversion and dialog errors all end up here and are shown by
            ' message only. In that case dtSelectedItems may hold only the rows copied before the
            ' failure.
            MsgBox(ex.Message, , "Express Lister")
        End Try

    End Sub


End Class
