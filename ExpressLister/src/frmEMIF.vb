' Bulk-edit form that moves listed items into an edit list, gathers the chosen category, postage,
' shipping, payment and listing options, and writes them to every chosen item in one update. Load
' fills ListView1 from the main form's selected rows, and the move buttons or a double-click shift
' items into ListView2, whose item count enables OK and Apply. Apply runs a fixed chain:
' btnApply_Click screens the lists and category, EditBulkItems validates through CheckRequirements
' and ErrMsg, builds paired field and value lists and hands them to the main form's item manager,
' and the main form then saves. The postage textbox handlers share the DecimalPoint flag to allow
' one decimal point and limit the number of digits typed.
Partial Public Class frmEMIF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one of these relist radio buttons is read by EditBulkItems. It checks Auto Relist
    ''' first, then List Till Sold, then No Auto Relist.
    ''' </summary>
    Friend WithEvents rdoNoAutoRelist As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAutoRelist As System.Windows.Forms.RadioButton
    Friend WithEvents rdoListTillSold As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Hides the wait form, resets every input, then releases the category data set before the form
    ''' itself is disposed.
    ''' </summary>
    Private Sub frmEMIF_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If frmWait.Visible = True Then
            frmWait.Visible = False
        End If
        ' Clears the lists and inputs so no earlier selection remains in the form's controls.
        ClearFormData()
        '>>added 20060810
        If Not (dsCatV2 Is Nothing) Then
            dsCatV2.Dispose()
        End If
        ' Posted, so the form is disposed after its modal loop has ended (Mono cannot dispose a
        ' form inside its own ShowDialog).
        frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))
    End Sub

    ''' <summary>
    ''' Loads the item lists and the recent-category dropdown before the user sees the form.
    ''' </summary>
    Private Sub frmEMIF_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim i As Integer
        Dim stCat As Object

        ' Keeps the main form's selected rows as the source for ListView1. DisplayAllItems reads
        ' them from this field.
        dtSelectedItems = frmMainForm.SelectedItems
        DisplayAllItems()

        'Add recently selected category
        cbxCat.Items.Clear()
        ' Each recent category is added as its text. GetCatNum later splits that text at "-->" to
        ' get the category number.
        With frmMainForm.GetLastCat
            For i = 0 To (.Count - 1)
                stCat = .Item(i)
                cbxCat.Items.Add(Convert.ToString(stCat))
            Next
        End With
        ' Called after the lists and categories are filled, as the last step of loading.
        ShowFreePostage()
    End Sub

    ''' <summary>
    ''' Resets the list, category, postage, feature, shipping and payment inputs. The radio buttons,
    ''' ListView2 and the error icons are left as they are.
    ''' </summary>
    Public Sub ClearFormData()
        Me.ListView1.Items.Clear()
        Me.cbxCat.SelectedIndex = -1
        Me.chkBrandNew.Checked = False
        Me.cboPostageType.SelectedIndex = -1
        Me.txtFixedPostage.Text = ""

        Me.chkFrontPage.Checked = False
        Me.chkCatSpecial.Checked = False
        Me.chkHighlight.Checked = False
        Me.chkBold.Checked = False
        Me.chkBidNow.Checked = False
        Me.chkAuto1Min.Checked = False
        Me.chkWorldwide.Checked = False
        Me.chkStatewide.Checked = False
        Me.chkNational.Checked = False
        Me.chkLocal.Checked = False
        Me.txtPostIns.Text = ""
        Me.chkBankDep.Checked = False
        Me.chkMoneyOrder.Checked = False
        Me.chkCOD.Checked = False
        Me.chkCredit.Checked = False
        Me.chkPaymate.Checked = False
        Me.chkPaypal.Checked = False
        Me.chkBankChe.Checked = False
        Me.chkPersonalChe.Checked = False
        Me.chkCash.Checked = False
        Me.chkEscrow.Checked = False
        Me.chkOther.Checked = False
        Me.txtPaymentIns.Text = ""
    End Sub

    ''' <summary>
    ''' Adds one ListView1 entry per selected row. The entry shows the Title, and its Tag holds the
    ''' ItemID that EditBulkItems reads back as the key of each item to update.
    ''' </summary>
    Public Sub DisplayAllItems()
        Dim itm As ListViewItem
        Dim rw As DataRow
        For Each rw In dtSelectedItems.Rows
            itm = New ListViewItem(CType(rw("Title"), String))
            itm.Tag = CType(rw("ItemID"), String)
            Me.ListView1.Items.Add(itm)
        Next
    End Sub

    ''' <summary>
    ''' Moves the highlighted ListView1 entries into ListView2, which is the set EditBulkItems acts
    ''' on, and colours them yellow to mark them for editing.
    ''' </summary>
    Public Sub SelectItems()
        Dim itm As ListViewItem
        If Me.ListView1.SelectedItems.Count >= 1 Then
            For Each itm In Me.ListView1.SelectedItems
                ' A ListViewItem can belong to only one ListView at a time, so it is removed from
                ' its list before it is added to the other.
                Me.ListView1.Items.Remove(itm)
                itm.BackColor = Color.Yellow
                Me.ListView2.Items.Add(itm)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Returns highlighted ListView2 entries to ListView1 and clears their yellow marking, so they
    ''' drop out of the next apply.
    ''' </summary>
    Public Sub RemoveItems()
        Dim itm As ListViewItem

        If Me.ListView2.SelectedItems.Count >= 1 Then
            For Each itm In Me.ListView2.SelectedItems
                Me.ListView2.Items.Remove(itm)
                itm.BackColor = Color.Transparent
                Me.ListView1.Items.Add(itm)
            Next
        End If
    End Sub

    ''' <summary>
    ''' After a move, CheckItemInListView2 updates the OK and Apply buttons to match whether
    ''' anything is left to edit.
    ''' </summary>
    Private Sub btnSelectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectItem.Click
        'select
        SelectItems()
        CheckItemInListView2()
    End Sub

    Private Sub btnSelectAllItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllItems.Click
        SelectAllItems()
    End Sub

    ''' <summary>
    ''' This only ticks the items. EditBulkItems works on the items moved to ListView2, the items
    ''' to edit.
    ''' </summary>
    Public Sub SelectAllItems()
        Dim itm As ListViewItem
        For Each itm In Me.ListView1.Items
            itm.Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Clears only the check boxes of ListView1 entries. EditBulkItems reads ListView2 alone, so
    ''' this does not change which items get edited.
    ''' </summary>
    Public Sub DeselectAllItems()
        Dim itm As ListViewItem
        For Each itm In Me.ListView1.Items
            itm.Checked = False
        Next
    End Sub

    Private Sub btnRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveItem.Click
        RemoveItems()
        CheckItemInListView2()
    End Sub

    Private Sub btnRemoveAllItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllItems.Click
        DeselectAllItems()
    End Sub

    ''' <summary>
    ''' The wait form stays visible while the modal category picker is open. ShowDialog blocks until
    ''' the picker closes, and the wait form is then hidden again.
    ''' </summary>
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        If frmWait.Visible = False Then
            frmWait.Visible = True
        End If
        Me.Select()
        frmCatV2.ShowDialog(Me)
        If frmWait.Visible = True Then
            frmWait.Visible = False
        End If
    End Sub
    '>added  20060405

    Public Function CheckRequirements() As Integer

        ' Checks run in order and the first failure wins. Its code matches a case in ErrMsg, and
        ' zero means all checks passed.
        Dim iret As Integer
        Try
            'Check postage
            iret = IsValidPostage()
            If iret > 0 Then
                Return iret
            End If

            ' Instruction texts are limited to 1000 characters. For example, 1001 characters of
            ' postage text returns 21 and ErrMsg flags Label1.
            If Me.txtPostIns.Text.Length > 1000 Then
                Return 21
            End If

            If Me.txtPaymentIns.Text.Length > 1000 Then
                Return 22
            End If
            Return 0

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Function

    ''' <summary>
    ''' Maps a numeric error code, passed as text, to a message on the matching control. Each case
    ''' clears earlier icons first, so only one error shows at a time.
    ''' </summary>
    Public Sub ErrMsg(ByVal ErrNum As String)
        Dim msg As String
        Select Case ErrNum

            ' Code 0 means success, so nothing is shown. EditBulkItems has already cleared the
            ' error icons before calling here.
            Case "0"

            Case "2"
                ResetErrorProvider()
                msg = "Please select a category for item!"
                Me.ErrorProvider1.SetError(Me.cbxCat, msg)
            Case "11"
                ResetErrorProvider()
                msg = "Please select Postage & Handling or Free Postage"
                Me.ErrorProvider1.SetError(Me.txtPostage, msg)
            Case "12"
                ResetErrorProvider()
                msg = "Postage is not valid. Please enter an amount ($1.00 - $99999.00)"
                Me.ErrorProvider1.SetError(Me.txtPostage, msg)
            ' Code 104 shows the same message and control as code 12.
            Case "104"
                ResetErrorProvider()
                msg = "Postage is not valid. Please enter an amount ($1.00 - $99999.00)"
                Me.ErrorProvider1.SetError(Me.txtPostage, msg)
            Case "13" ' for bulkedit item
                ResetErrorProvider()
                msg = "Please select at least one Post To Location"
                Me.ErrorProvider1.SetError(Me.chkWorldwide, msg)
            Case "14" ''for bulkedit item
                ResetErrorProvider()
                msg = "Please select at least one accepted payment method"
                Me.ErrorProvider1.SetError(Me.chkPaymate, msg)

            Case "140"
                ResetErrorProvider()
                msg = "Please enter a postage instruction!"
                Me.ErrorProvider1.SetError(Me.txtPostage, msg)

            Case "21"
                ResetErrorProvider()
                msg = "Postage instructions cannot exceed 1000 chars!"
                Me.ErrorProvider1.SetError(Me.Label1, msg)
            Case "22"
                ResetErrorProvider()
                msg = "Payment instructions cannot exceed 1000 chars!"
                Me.ErrorProvider1.SetError(Me.Label2, msg)

            Case "400"
                ResetErrorProvider()
                msg = "Please enter a postage or select Free Postage!"
                Me.ErrorProvider1.SetError(Me.txtFixedPostage, msg)

            Case "401"
                ResetErrorProvider()
                msg = "Please choose a Weight!"
                Me.ErrorProvider1.SetError(Me.cboWeight, msg)

            Case "402"
                ResetErrorProvider()
                msg = "Please enter Length, Height and Width!"
                Me.ErrorProvider1.SetError(Me.txtLength, msg)

            Case "403"
                ResetErrorProvider()
                msg = "Length cannot exceed 105cm!"
                Me.ErrorProvider1.SetError(Me.txtLength, msg)

            Case "404"
                ResetErrorProvider()
                msg = "The dimensions exceed the maximum dimensions permitted by Australia Post!"
                Me.ErrorProvider1.SetError(Me.txtWidth, msg)

            Case "405"
                ResetErrorProvider()
                msg = "Please select at least one service!"
                Me.ErrorProvider1.SetError(Me.chkAPRegular, msg)

            Case "408"
                ResetErrorProvider()
                msg = "Length must be the greatest value!"
                Me.ErrorProvider1.SetError(Me.txtLength, msg)


            Case "409"
                ResetErrorProvider()
                msg = "Dimensions must be at least 16cm in girth and Height or Width must be greater than 5cm!"
                Me.ErrorProvider1.SetError(Me.txtWidth, msg)
        End Select
    End Sub

    ''' <summary>
    ''' Applies the form's choices to every item in ListView2 through one UpdateItem call. ArValue
    ''' holds field names and arCode holds values, and both are added together so index i of one
    ''' matches index i of the other. Only filled or ticked inputs add a pair, plus the DateModified
    ''' pair that is always added.
    ''' </summary>
    Public Sub EditBulkItems()
        Dim i, nCount As Integer
        Dim ArValue, arCode As Collections.ArrayList
        Dim TempCode, ShipServ, ItemLoc As String
        Dim pType, retCode As Integer
        Dim stSpecial As Boolean
        Dim ItemDetails() As String
        Dim ItemItm As ListViewItem

        Try
            ResetErrorProvider()
            retCode = CheckRequirements()
            ' ErrMsg is called even when retCode is 0, which has no case of its own and leaves the
            ' cleared icons blank.
            ErrMsg(Convert.ToString(retCode))
            If retCode = 0 Then
                ' The items to edit are those moved to ListView2, the list OK and Apply follow.
                nCount = Me.ListView2.Items.Count
                ' btnApply has already rejected an empty list. With nCount 0 this would declare
                ' an empty array.
                Dim ItemID(nCount - 1) As String

                ' Copies each ListView2 Tag (the ItemID set by DisplayAllItems) into the array
                ' passed to UpdateItem and CheckItemValid.
                For i = 0 To nCount - 1
                    ItemID(i) = Convert.ToString(Me.ListView2.Items.Item(i).Tag)
                Next

                'fields and values that will be updated in DB
                ArValue = New Collections.ArrayList
                arCode = New Collections.ArrayList

                'Common Information

                '>>bypass for selection items
                If Me.cbxCat.SelectedIndex > -1 Then
                    TempCode = "CatID"
                    ArValue.Add(TempCode)
                    arCode.Add(GetCatNum(Me.cbxCat.Text))

                    TempCode = "CatTree"
                    ArValue.Add(TempCode)
                    arCode.Add(Me.cbxCat.Text)
                End If

                If Me.chkBrandNew.Checked = True Then
                    TempCode = "Bnew"
                    ArValue.Add(TempCode)

                    arCode.Add("Y"c)
                End If

                ' Each postage choice stores a coded decimal under Postage. pType is 1 or 0 by
                ' choice, and -1 when no postage type is selected, in which case no Postage pair
                ' is added.
                pType = 0
                Select Case Me.cboPostageType.SelectedIndex
                    Case 0 ''Using P&H
                        pType = 1
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        arCode.Add(Convert.ToDecimal("-1"))
                    Case 1 ''Fixed Postage
                        pType = 1
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        ' Convert.ToDecimal throws on text that is not a number. That exception
                        ' reaches the Catch below, which shows its message, and the update does
                        ' not run.
                        arCode.Add(Convert.ToDecimal(Me.txtFixedPostage.Text))
                    Case 2 ''Calculated Postage
                        pType = 0
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        arCode.Add(Convert.ToDecimal("-3"))

                    Case 3
                        pType = 0
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        arCode.Add(Convert.ToDecimal("-2"))
                    Case 4
                        pType = 1
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        arCode.Add(Convert.ToDecimal("0"))
                    Case 5  ''Free PostageDetails
                        pType = 1 ' 1= normal (selected)
                        TempCode = "Postage"
                        ArValue.Add(TempCode)
                        arCode.Add(Convert.ToDecimal("-4")) ' -4 is free postage
                    Case Else
                        pType = -1
                End Select

                ItemDetails = GetItemDetails()

                ' Builds a comma list of ticked post-to areas. For example, Worldwide and Local
                ' give "Worldwide,Local-pickup," and the trailing comma is removed below.
                ShipServ = ""
                If Me.chkWorldwide.Checked = True Then
                    ShipServ = ShipServ & "Worldwide" & ","
                End If

                If Me.chkNational.Checked = True Then
                    ShipServ = ShipServ & "National" & ","
                End If

                If Me.chkStatewide.Checked = True Then
                    ShipServ = ShipServ & "Statewide" & ","
                End If

                If Me.chkLocal.Checked = True Then
                    ShipServ = ShipServ & "Local-pickup" & ","
                End If

                ' With nothing ticked the string stays empty and fails this test, so no PostLoc
                ' pair is added.
                If ShipServ.Length >= 2 Then
                    ShipServ = Mid(ShipServ, 1, ShipServ.Length - 1) 'Remove lasst ,
                    TempCode = "PostLoc"
                    ArValue.Add(TempCode)
                    arCode.Add(ShipServ)
                End If

                ' The length test uses the untrimmed text, so whitespace alone still adds a
                ' PostInst pair holding an empty string. Line breaks are stored as "<br>".
                If Me.txtPostIns.Text.Length > 0 Then
                    TempCode = "PostInst"
                    ArValue.Add(TempCode)
                    arCode.Add(Me.txtPostIns.Text.Trim.Replace(vbCrLf, "<br>"))
                End If

                ' Payment methods are collected in ItemLoc in the same comma-list way, in this
                ' fixed order.
                ItemLoc = ""
                If Me.chkBankDep.Checked = True Then
                    ItemLoc = ItemLoc & "Bank Deposit" & ","
                End If
                If Me.chkPaymate.Checked = True Then
                    ItemLoc = ItemLoc & "Paymate" & ","
                End If
                If Me.chkCash.Checked = True Then
                    ItemLoc = ItemLoc & "Cash" & ","
                End If
                If Me.chkMoneyOrder.Checked = True Then
                    ItemLoc = ItemLoc & "Money Order" & ","
                End If
                If Me.chkPaypal.Checked = True Then
                    ItemLoc = ItemLoc & "PayPal" & ","
                End If
                If Me.chkEscrow.Checked = True Then
                    ItemLoc = ItemLoc & "Escrow" & ","
                End If
                If Me.chkCOD.Checked = True Then
                    ItemLoc = ItemLoc & "COD" & ","
                End If
                If Me.chkBankChe.Checked = True Then
                    ItemLoc = ItemLoc & "Bank Cheque" & ","
                End If
                If Me.chkCredit.Checked = True Then
                    ItemLoc = ItemLoc & "Credit Card" & ","
                End If
                If Me.chkPersonalChe.Checked = True Then
                    ItemLoc = ItemLoc & "Personal Cheque" & ","
                End If
                If Me.chkOther.Checked = True Then
                    ItemLoc = ItemLoc & "Other" & ","
                End If

                If ItemLoc.Length >= 2 Then
                    ItemLoc = Mid(ItemLoc, 1, ItemLoc.Length - 1) 'Remove lasst ,
                    TempCode = "PayMethod"
                    ArValue.Add(TempCode)
                    arCode.Add(ItemLoc)
                End If

                If Me.txtPaymentIns.Text.Length > 0 Then
                    TempCode = "PayInst"
                    ArValue.Add(TempCode)
                    arCode.Add(Me.txtPaymentIns.Text.Trim.Replace(vbCrLf, "<br>"))
                End If

                If Me.chkFrontPage.Checked = True Then
                    TempCode = "ShowF1"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                End If


                If Me.chkCatSpecial.Checked = True Then
                    TempCode = "ShowF2"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                End If

                If Me.chkHighlight.Checked = True Then
                    TempCode = "ShowHighlight"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                End If

                If Me.chkBold.Checked = True Then
                    TempCode = "ShowF3"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                End If


                ' stSpecial is a Boolean, so 0 and 1 become False and True. List Till Sold stores
                ' the same "Y" as Auto Relist and differs only by passing True here.
                stSpecial = 0
                If Me.rdoAutoRelist.Checked = True Then
                    TempCode = "AutoRelist"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                    stSpecial = 0
                ElseIf Me.rdoListTillSold.Checked = True Then
                    TempCode = "AutoRelist"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))

                    stSpecial = 1
                ElseIf Me.rdoNoAutoRelist.Checked = True Then
                    TempCode = "AutoRelist"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("N"))
                    stSpecial = 0
                End If


                ' Ticking this option writes "N" to ShowEndTime, the opposite letter of the other
                ' feature boxes.
                If Me.chkBidNow.Checked = True Then
                    TempCode = "ShowEndTime"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("N"))
                End If

                If Me.chkAuto1Min.Checked = True Then
                    TempCode = "ExtendTime"
                    ArValue.Add(TempCode)
                    arCode.Add(Convert.ToChar("Y"))
                End If

                ' DateModified is always added, so the update lists are never empty even if
                ' nothing else was chosen.
                TempCode = "DateModified"
                ArValue.Add(TempCode)
                arCode.Add(Date.Now)

                ' Sends all IDs and the paired lists in one call, together with the login, the
                ' postage-type flag, GetItemDetails' result and the relist flag.
                frmMainForm.ItemMan.UpdateItem(ItemID, ArValue, arCode, frmMainForm.Login, pType, ItemDetails, stSpecial)

                ' Each updated item is then checked one by one with the same login.
                For i = 0 To nCount - 1
                    frmMainForm.ItemMan.CheckItemValid(ItemID(i), frmMainForm.Login)
                Next
                '>added 20071206
                frmMainForm.FormatDGVDateModified(ItemID, frmMainForm.dgOverView.DataSource.ToString)

                ' btnApply sets CloseForm to False, so Apply keeps the form open for more batches.
                If Me.CloseForm = True Then
                    frmMainForm.Select()
                    Me.Close()
                Else
                    ' Applied items leave ListView2, so the lists show only items not yet edited.
                    Me.ListView2.Items.Clear()
                    CheckItemInListView2()
                End If

            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try


    End Sub

    ''' <summary>
    ''' Screens the lists and category, shows the wait form, applies the edit and then saves through
    ''' the main form.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Dim StrMessage As String
        Dim bClassified As Boolean
        Dim catCode As String
        Try
            ' The checks run in order: no items at all, no items to edit, then classified category.
            ' Each shows a message and stops.
            If Me.ListView1.Items.Count + Me.ListView2.Items.Count <= 0 Then
                MsgBox("You have no items to edit!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If

            If Me.ListView2.Items.Count <= 0 Then
                MsgBox("Please select items to edit!", MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            '>>added 1415 20070302 for preventing editing classified items with bulk edit page
            StrMessage = ""
            ' The classified check runs only when a category is chosen, because only then is a new
            ' category written to the items.
            If Me.cbxCat.SelectedIndex > -1 Then
                catCode = GetCatNum(Me.cbxCat.Text)
                bClassified = CheckClassified(catCode)
                If bClassified = True Then
                    StrMessage = "You cannot use the Bulk Edit page to edit Classified ads. Please edit classified ads individually."
                    MsgBox(StrMessage, MsgBoxStyle.Information, "Express Lister")
                    Exit Sub
                End If
            End If

            If frmWait.Visible = False Then
                frmWait.Visible = True
            End If
            ' Tells EditBulkItems to keep the form open after a successful apply.
            Me.CloseForm = False
            EditBulkItems()
            ' SaveData runs once EditBulkItems returns, whether or not its checks passed.
            ' EditBulkItems reports its own errors and returns nothing here.
            frmMainForm.SaveData()
            If frmWait.Visible = True Then
                frmWait.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the text before the first "--&gt;". For example, "1234--&gt;Books" gives InStr 5 and
    ''' Mid(s, 1, 4) "1234". Without "--&gt;", InStr gives 0 and Mid receives a length of -1, which
    ''' throws an ArgumentException.
    ''' </summary>
    Public Function GetCatNum(ByVal s As String) As String
        Dim t As Integer
        Dim st As String
        t = InStr(s, "-->", CompareMethod.Binary)
        st = Mid(s, 1, t - 1)
        Return st
    End Function

    Public Sub ResetErrorProvider()
        Me.ErrorProvider1.Clear()
    End Sub

    ''' <summary>
    ''' A double-click acts like the select button, moving highlighted entries to ListView2.
    ''' </summary>
    Private Sub ListView1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListView1.MouseDoubleClick
        SelectItems()
        CheckItemInListView2()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' OK and Apply are enabled only while ListView2 holds at least one item. This runs after every
    ''' move and after an applied batch is cleared.
    ''' </summary>
    Sub CheckItemInListView2()
        If Me.ListView2.Items.Count > 0 Then
            Me.btnOK.Enabled = True
            Me.btnApply.Enabled = True
        Else
            Me.btnOK.Enabled = False
            Me.btnApply.Enabled = False
        End If
    End Sub

    'Bulk edit
    Private Sub txtPostage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostage.GotFocus
        ' Selecting the whole text lets typing replace it. DecimalPoint is synced with the current
        ' text so KeyPress knows whether another "." may be typed.
        Me.txtPostage.SelectAll()
        If Me.txtPostage.Text.Contains(".") = True Then
            DecimalPoint = True
        Else
            DecimalPoint = False
        End If

    End Sub

    Private Sub txtPostage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostage.TextChanged
        ' When the box is emptied, the limit goes back to 5 characters. DecimalPoint is re-read so
        ' edits and pastes that add or remove the point keep the flag correct.
        If Not (Me.txtPostage.Text.Length > 0) Then
            Me.txtPostage.MaxLength = 5
        End If
        If Me.txtPostage.Text.Contains(".") = True Then
            DecimalPoint = True
        Else
            DecimalPoint = False
        End If
    End Sub

    Private Sub txtPostage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostage.LostFocus
        Dim cost As Decimal = 0
        ' Valid input is rounded to two places. For example, "3.456" becomes "3.46". An amount
        ' clears Free Postage, and text that does not parse is left unchanged.
        If Me.txtPostage.Text.Length > 0 AndAlso Decimal.TryParse(Me.txtPostage.Text, cost) Then
            cost = Decimal.Round(cost, 2)
            Me.txtPostage.Text = CType(cost, String)
            Me.chkFreePostage.Checked = False
        End If

    End Sub

    Private Sub txtPostage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostage.KeyPress
        Dim key As Integer

        key = Asc(e.KeyChar)

        ' RestrictTxt returns True to reject a key, and setting e.Handled stops the character from
        ' being entered.
        e.Handled = RestrictTxt(key, DecimalPoint)
        ' When an accepted "." is typed, the length limit is reset. For example, with "12" typed
        ' the limit becomes 5, which allows "12.34": the point plus two decimals.
        If key = 46 AndAlso Not e.Handled Then
            DecimalPoint = True
            If Not (Me.txtPostage.Text.Length > 0) Then
                Me.txtPostage.MaxLength = 5
            ElseIf Me.txtPostage.Text.Length <= 5 Then
                Me.txtPostage.MaxLength = Me.txtPostage.Text.Length + 3
            Else
                Me.txtPostage.MaxLength = 5
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True when the key should be rejected. Digits, backspace (8) and 127 are always
    ''' accepted, "." (46) is accepted only when HasDecimalPoint is False, and every other key is
    ''' rejected. For example, typing "." into "12.5" returns True.
    ''' </summary>
    Public Function RestrictTxt(ByVal keyz As Integer, ByVal HasDecimalPoint As Boolean) As Boolean
        Dim bret As Boolean
        Select Case keyz
            Case Asc("0") To Asc("9")
                bret = True
            Case Else
                bret = False
        End Select
        'case backspace and period
        If bret = True Then
            Return False
        Else
            If keyz = 46 Then
                If HasDecimalPoint = False Then
                    Return False
                Else
                    Return True
                End If
            ElseIf keyz = 8 Then
                Return False
            ElseIf keyz = 127 Then
                Return False
            Else
                Return True
            End If
        End If


    End Function

    ''' <summary>
    ''' Loads the category data set once from CTV2.bin in the startup folder. If dsCatV2 is already
    ''' set, nothing is read.
    ''' </summary>
    Public Sub LoadCatV2DataSet()
        Dim oXMLEncryptor As XMLEncryptor
        Dim stFileSave As String

        If (dsCatV2 Is Nothing) Then
            stFileSave = Application.StartupPath & "\CTV2.bin"
            oXMLEncryptor = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsCatV2 = New DataSet
            ' ReadEncryptedXML's result replaces the DataSet created on the line above.
            dsCatV2 = oXMLEncryptor.ReadEncryptedXML(stFileSave)
        End If
    End Sub


End Class
