' Switches the item form between buy-now, classified-ad and auction-style selling formats, tracks
' which fields the user has edited, moves between grid rows in edit mode, and lays out the postage
' panels for each postage type. The ManipulateControlsFor routines set which price, duration and
' bid controls are enabled, and RestoreDataForAB then refills them from PreviousValues by control
' name, so the two must run in that order because the restore checks Enabled. Change handlers set
' the shared flags cNeedToUpdateDGV, cAreFieldsChanged and HasDescChange. The Shown handler and
' DisplayNextItem clear those flags after InitData runs. Navigation links call SaveInlineItem
' before DisplayNextItem moves the grid selection and reloads the form.
Imports winHTMLEditorControl
Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

#Region "Private Subroutine"

    ''' <summary>
    ''' Sets up the buy-now format: ManipulateControlsForB enables the buy-now price and postage
    ''' controls and disables start price, bid increment and both bid options, then saved values are
    ''' restored into the new layout.
    ''' </summary>
    Public Sub ShowBuyNow()
        Try
            ManipulateControlsForB(True)
            RestoreDataForAB()
            ' RestoreDataForAB puts any saved start price and bid increment back into these boxes,
            ' so they are blanked after the restore rather than before it.
            txtBidIncre.Text = ""
            txtStartPrice.Text = ""
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the classified-ad format: buy-now price enabled, start price, bid increment,
    ''' duration and bid options disabled, and the 45-day duration locked in.
    ''' </summary>
    Public Sub ShowClassifiedAd()
        Try
            ManipulateControlsForCA(True)
            RestoreDataForAB()
            ' Postage, bid increment and start price are cleared after the restore so saved values
            ' cannot reappear in them; free postage is then ticked.
            txtPostage.Text = ""
            txtBidIncre.Text = ""
            txtStartPrice.Text = ""
            chkFreePostage.Checked = True
            ' ManipulateControlsForCA already selects index 5, but 5 is below the restore's limit
            ' of 6, so a saved duration may have replaced it; this puts the 45-day entry back in
            ' the disabled box.
            cbxDuration.SelectedIndex = 5
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' With True, enables all three price boxes, the duration list and both bid options; the
    ''' postage controls are left in whatever state they were in.
    ''' </summary>
    Public Sub ManipulateControlsForAB(ByVal value As Boolean)

        Try
            txtStartPrice.Enabled = value
            txtBidIncre.Enabled = value
            txtBuyNow.Enabled = value
            cbxDuration.Enabled = value

            ' Clearing the items also drops the current selection, so SelectedIndex becomes -1.
            ' Each ManipulateControlsFor routine and DisplayNextItem rebuild the same seven
            ' entries in this order, so index 5 is the 45-day entry and index 6 the 60-day entry
            ' wherever an index is stored or compared.
            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")

            chkBidNow.Enabled = value
            chkAuto1Min.Enabled = value

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' With True, enables start price, bid increment, duration, postage and bid options and
    ''' disables the buy-now price; with False each of these flips.
    ''' </summary>
    Public Sub ManipulateControlsForA(ByVal value As Boolean)

        Try
            txtStartPrice.Enabled = value
            txtBidIncre.Enabled = value
            txtBuyNow.Enabled = Not value

            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")
            cbxDuration.Enabled = value

            txtPostage.Enabled = value
            chkFreePostage.Enabled = value
            chkWorldwide.Enabled = value
            chkNational.Enabled = value
            chkStatewide.Enabled = value
            chkLocal.Enabled = value

            chkBidNow.Enabled = value
            chkAuto1Min.Enabled = value

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub
    ''' <summary>
    ''' With True, the reverse of the A layout: buy-now price, duration and postage enabled, start
    ''' price, bid increment and bid options disabled.
    ''' </summary>
    Public Sub ManipulateControlsForB(ByVal value As Boolean)

        Try
            txtStartPrice.Enabled = Not value
            txtBidIncre.Enabled = Not value
            txtBuyNow.Enabled = value

            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")
            cbxDuration.Enabled = value

            txtPostage.Enabled = value
            chkFreePostage.Enabled = value
            chkWorldwide.Enabled = value
            chkNational.Enabled = value
            chkStatewide.Enabled = value
            chkLocal.Enabled = value

            ' Each bid option is unchecked before it is disabled, so a box ticked under another
            ' format is not left ticked but locked. Unchecking a ticked box fires its
            ' CheckedChanged handler and sets cAreFieldsChanged.
            chkBidNow.Checked = False
            chkBidNow.Enabled = Not value
            chkAuto1Min.Checked = False
            chkAuto1Min.Enabled = Not value

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' With True, enables only the buy-now price among the price fields and selects the 45-day
    ''' entry before disabling the duration list and both bid options.
    ''' </summary>
    Public Sub ManipulateControlsForCA(ByVal value As Boolean)

        Try
            txtStartPrice.Enabled = Not value
            txtBidIncre.Enabled = Not value
            txtBuyNow.Enabled = value

            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")
            cbxDuration.SelectedIndex = 5
            cbxDuration.Enabled = Not value

            chkBidNow.Enabled = Not value
            chkAuto1Min.Enabled = Not value
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' Copies saved values back into the selling-format controls, looking each one up in
    ''' PreviousValues by the control's name. The price texts are always restored when present. The
    ''' duration and the check boxes are restored only under the conditions below. Any exception
    ''' stops the remaining fields from being restored and is shown in a message box.
    ''' </summary>
    Public Sub RestoreDataForAB()

        Try
            Dim i As Integer
            If PreviousValues.Contains("txtStartPrice") Then
                txtStartPrice.Text = PreviousValues.Item("txtStartPrice")
            End If
            If PreviousValues.Contains("txtBidIncre") Then
                txtBidIncre.Text = PreviousValues.Item("txtBidIncre")
            End If
            If PreviousValues.Contains("txtBuyNow") Then
                txtBuyNow.Text = PreviousValues.Item("txtBuyNow")
            End If
            ' The saved duration is applied only while the current selection is below 6, which
            ' includes -1 after the list is rebuilt but excludes the 60-day entry. For example, a
            ' saved 4 with seven items selects "14 Days", while a saved 9 is ignored because 9 is
            ' not below 7.
            If cbxDuration.SelectedIndex < 6 Then
                If PreviousValues.Contains("cbxDuration") Then
                    ' The stored item is converted implicitly to Integer. A value that cannot
                    ' convert raises an exception that the Catch reports, and no check box is
                    ' restored after it.
                    i = PreviousValues.Item("cbxDuration")
                    If i < cbxDuration.Items.Count Then
                        cbxDuration.SelectedIndex = i
                    End If
                End If
            End If
            ' The location boxes are restored only when enabled, so a format or postage type that
            ' disabled them keeps the values it set.
            If PreviousValues.Contains("chkWorldwide") And chkWorldwide.Enabled Then
                chkWorldwide.Checked = Convert.ToBoolean(PreviousValues.Item("chkWorldwide"))
            End If
            If PreviousValues.Contains("chkNational") And chkNational.Enabled Then
                chkNational.Checked = Convert.ToBoolean(PreviousValues.Item("chkNational"))
            End If
            If PreviousValues.Contains("chkStatewide") And chkStatewide.Enabled Then
                chkStatewide.Checked = Convert.ToBoolean(PreviousValues.Item("chkStatewide"))
            End If
            If PreviousValues.Contains("chkLocal") And chkLocal.Enabled Then
                chkLocal.Checked = Convert.ToBoolean(PreviousValues.Item("chkLocal"))
            End If
            ' The bid options are only restored while their boxes are enabled.
            If PreviousValues.Contains("chkBidNow") And chkBidNow.Enabled Then
                chkBidNow.Checked = Convert.ToBoolean(PreviousValues.Item("chkBidNow"))
            End If
            If PreviousValues.Contains("chkAuto1Min") And chkAuto1Min.Enabled Then
                chkAuto1Min.Checked = Convert.ToBoolean(PreviousValues.Item("chkAuto1Min"))
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try

    End Sub

    ''' <summary>
    ''' On first display, edit mode sets the previous and next links from the selected grid row.
    ''' New-item mode hides the links and applies the free-postage layout. If the grid has no
    ''' selected row, SelectedRows(0) throws and the empty Catch ends the handler silently, so
    ''' InitData and the flag resets below do not run.
    ''' </summary>
    Private Sub frmAddNewItem2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            If EditMode Then
                frmMainForm.ShowEditSingleItemForm()

                Dim iCount As Integer = frmMainForm.dgOverView.Rows.Count
                Dim drSelRow As DataGridViewRow = frmMainForm.dgOverView.SelectedRows(0)
                Dim iSel As Integer = drSelRow.Index

                ' With 5 rows, a selection at 0 disables only the previous links, at 2 enables all
                ' four links, and at 4 disables only the next links; with a single row, the second
                ' branch disables all four.
                If iSel = 0 And iCount > 1 Then
                    linkPrevious.Enabled = False
                    linkPrevious2.Enabled = False
                    linkNextItem.Enabled = True
                    linkNext2.Enabled = True
                ElseIf iCount <= 1 Then
                    linkPrevious.Enabled = False
                    linkPrevious2.Enabled = False
                    linkNextItem.Enabled = False
                    linkNext2.Enabled = False
                ElseIf iSel > 0 And iSel < iCount - 1 Then
                    linkPrevious.Enabled = True
                    linkPrevious2.Enabled = True
                    linkNextItem.Enabled = True
                    linkNext2.Enabled = True
                ElseIf iSel = iCount - 1 Then
                    linkPrevious.Enabled = True
                    linkPrevious2.Enabled = True
                    linkNextItem.Enabled = False
                    linkNext2.Enabled = False
                End If
            Else
                linkPrevious.Visible = False
                linkPrevious2.Visible = False
                linkNextItem.Visible = False
                linkNext2.Visible = False
                ShowFreePostage()
            End If


            ' The flags are reset after InitData, so any change events raised while it fills the
            ' controls are discarded and the flags start false for the user's own edits.
            InitData()

            IsImageLoaded = False
            HasDescChange = False
            cDescFlag = False
            cNeedToUpdateDGV = False
            cAreFieldsChanged = False
            cQuickSave = True
            cIsDescLoaded = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Any change to the description text, including one made by code, marks the description as
    ''' changed.
    ''' </summary>
    Private Sub txtDesc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDesc.TextChanged
        HasDescChange = True
    End Sub

    ''' <summary>
    ''' Only the first press of a click opens the dialog, so the second press of a double-click does
    ''' not open it again. The button is disabled before the modal dialog is shown.
    ''' </summary>
    Private Sub btnDescBuilder_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDescBuilder.MouseDown
        If e.Clicks <= 1 Then
            btnDescBuilder.Enabled = False
            frmSpellChecker.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Title, subtitle, duration and reference changes set cNeedToUpdateDGV, while the other field
    ''' handlers below set cAreFieldsChanged instead.
    ''' </summary>
    Private Sub txtTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        cNeedToUpdateDGV = True
    End Sub

    Private Sub txtSubTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSubTitle.TextChanged
        cNeedToUpdateDGV = True
    End Sub

    ''' <summary>
    ''' Fires for changes made by code as well, such as setting SelectedIndex or clearing a list
    ''' that had a selection, so format switches also set cNeedToUpdateDGV.
    ''' </summary>
    Private Sub cbxDuration_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxDuration.SelectedIndexChanged
        cNeedToUpdateDGV = True
    End Sub

    Private Sub txtReference_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReference.TextChanged
        cNeedToUpdateDGV = True
    End Sub

    ''' <summary>
    ''' This and the handlers that follow only set cAreFieldsChanged. Changes made by code, such as
    ''' ShowNoPostage ticking chkLocal, set the flag just as user edits do.
    ''' </summary>
    Private Sub chkBrandNew_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBrandNew.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkWorldwide_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkWorldwide.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkNational_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNational.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkStatewide_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStatewide.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkLocal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLocal.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub txtPostIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostIns.TextChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkBankDep_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBankDep.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkPaymate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPaymate.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkCash_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCash.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkMoneyOrder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMoneyOrder.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkPaypal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPaypal.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkEscrow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEscrow.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkCOD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCOD.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkBankChe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBankChe.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkOther_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOther.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkCredit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCredit.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkPersonalChe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPersonalChe.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub txtPaymentIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPaymentIns.TextChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkFrontPage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFrontPage.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkCatSpecial_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCatSpecial.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkHighlight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkHighlight.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkBold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBold.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub rdoAutoRelist_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAutoRelist.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub rdoListTillSold_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoListTillSold.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub rdoNoAutoRelist_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoNoAutoRelist.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub chkBidNow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBidNow.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkAuto1Min_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAuto1Min.CheckedChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub txtURL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub txtURL2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL2.TextChanged
        cAreFieldsChanged = True
    End Sub

    Private Sub txtURL3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtURL3.TextChanged
        cAreFieldsChanged = True
    End Sub

    ''' <summary>
    ''' Quick finish saves through SaveWorks and reports any exception in a message box.
    ''' </summary>
    Private Sub btnQuickFinish_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnQuickFinish.Click
        Try
            SaveWorks()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the save-template dialog owned by this form; exceptions are ignored without a message.
    ''' </summary>
    Private Sub btnSaveTemplate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveTemplate.Click
        Try
            frmSaveItemTemplate.ShowDialog(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Moves the main grid selection one row back for direction 0 or forward for direction 1, then
    ''' reloads this form for that row's item. Any other direction, or a move past either end, exits
    ''' before anything changes. For example, with 3 rows and row 2 selected, direction 1 exits
    ''' because 2 is not below 2.
    ''' </summary>
    Public Sub DisplayNextItem(ByVal direction As Integer)
        Try
            Dim drSelRow As DataGridViewRow = frmMainForm.dgOverView.SelectedRows(0)
            Dim iSel As Integer = drSelRow.Index
            If direction = 0 And iSel > 0 Then
                iSel -= 1
            ElseIf direction = 1 And iSel < frmMainForm.dgOverView.Rows.Count - 1 Then
                iSel += 1
            Else
                Exit Sub
            End If

            ' Single-row grids never reach this point because both directions exit above, so
            ' unlike the Shown handler no case disables all four links.
            If iSel = 0 Then
                linkPrevious.Enabled = False
                linkPrevious2.Enabled = False
                linkNextItem.Enabled = True
                linkNext2.Enabled = True
            ElseIf iSel > 0 And iSel < frmMainForm.dgOverView.Rows.Count - 1 Then
                linkPrevious.Enabled = True
                linkPrevious2.Enabled = True
                linkNextItem.Enabled = True
                linkNext2.Enabled = True
            ElseIf iSel = frmMainForm.dgOverView.Rows.Count - 1 Then
                linkPrevious.Enabled = True
                linkPrevious2.Enabled = True
                linkNextItem.Enabled = False
                linkNext2.Enabled = False
            End If

            ' The new row must be the only selected one, because SelectedRows(0) is read back just
            ' after and is also what the Shown handler and the next call rely on.
            frmMainForm.dgOverView.ClearSelection()
            frmMainForm.dgOverView.Rows(iSel).Selected = True
            drSelRow = frmMainForm.dgOverView.SelectedRows(0)
            Dim strItemID As String = ""
            strItemID = drSelRow.Cells("ItemID").Value
            Dim strFilterName As String = ""
            ' The grid's DataSource, converted to text, is passed to EditNextItem as the filter
            ' name along with the row's ItemID.
            strFilterName = frmMainForm.dgOverView.DataSource.ToString
            ClearFormData()
            ' The duration list is rebuilt after ClearFormData and before EditNextItem, so its
            ' seven entries exist when the next item is loaded.
            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")

            frmMainForm.EditNextItem(strFilterName, strItemID)
            InitData()

            ' Same flag resets as in the Shown handler. The three picture file names are also
            ' emptied so the previous item's names do not carry over.
            IsImageLoaded = False
            HasDescChange = False
            cDescFlag = False
            cNeedToUpdateDGV = False
            cAreFieldsChanged = False
            cQuickSave = True
            cIsDescLoaded = False
            cGetPic1FileName = ""
            cGetPic2FileName = ""
            cGetPic3FileName = ""
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four navigation handlers saves the current item first and moves only when
    ''' SaveInlineItem returns True. Otherwise the form stays on the current item.
    ''' </summary>
    Private Sub linkPrevious_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkPrevious.LinkClicked
        Try
            If SaveInlineItem() Then
                DisplayNextItem(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub linkPrevious2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkPrevious2.Click
        Try
            If SaveInlineItem() Then
                DisplayNextItem(0)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub linkNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles linkNext2.Click
        Try
            If SaveInlineItem() Then
                DisplayNextItem(1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub linkNextItem_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linkNextItem.LinkClicked
        Try
            If SaveInlineItem() Then
                DisplayNextItem(1)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking either the picture's label or its bitmap viewer loads that picture slot; the two
    ''' handlers below do the same for slots 2 and 3.
    ''' </summary>
    Private Sub lblPic1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPic1.Click, BitmapViewer1.Click
        LoadPic1()
    End Sub

    Private Sub lblPic2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPic2.Click, BitmapViewer2.Click
        LoadPic2()
    End Sub

    Private Sub lblPic3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPic3.Click, BitmapViewer3.Click
        LoadPic3()
    End Sub

#End Region

#Region "Postage Type"

    ''' <summary>
    ''' Choosing a postage type marks the fields changed and swaps the postage panels to match the
    ''' selected index.
    ''' </summary>
    Private Sub cboPostageType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPostageType.SelectedIndexChanged
        cAreFieldsChanged = True
        ShowPostageType(cboPostageType.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Index 4 uses the free-postage layout, the same as index 0. An index outside 0 to 5, such as
    ''' -1 when nothing is selected, matches no case and leaves the layout unchanged.
    ''' </summary>
    Public Sub ShowPostageType(ByVal iType As Integer)
        Try
            Select Case iType
                Case 0 'Free Postage
                    ShowFreePostage()
                Case 1 'Fixed Postage
                    ShowFixedPostage()
                Case 2 'Fixed postage by Location
                    ShowFixedPostageByLocation()
                Case 3 'Auto calculated postage
                    ShowAutoCalculatedPostage()
                Case 4 'Weight and Dimension
                    ShowFreePostage()
                Case 5 ' No postage
                    ShowNoPostage()
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Hides every optional postage panel and re-enables the location group. The
    ''' postage-instruction label is placed at a fixed y of 120, and each following control is
    ''' stacked 3 pixels below the one above it, all at the label's x. For example, a 13-pixel label
    ''' puts the instruction box at y 136.
    ''' </summary>
    Public Sub ShowFreePostage()
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False
        gboPostToLoc.Enabled = True

        lblPostIns.Location = New Point(lblPostIns.Location.X, 120)
        txtPostIns.Location = New Point(lblPostIns.Location.X, lblPostIns.Location.Y + lblPostIns.Height + 3)
        gboPayMethods.Location = New Point(lblPostIns.Location.X, txtPostIns.Location.Y + txtPostIns.Height + 3)
        lblPaymentIns.Location = New Point(lblPostIns.Location.X, gboPayMethods.Location.Y + gboPayMethods.Height + 3)
        txtPaymentIns.Location = New Point(lblPostIns.Location.X, lblPaymentIns.Location.Y + lblPaymentIns.Height + 3)
    End Sub

    ''' <summary>
    ''' Same stacking as the free layout, but it starts 3 pixels below the fixed-postage panel. For
    ''' example, a panel at y 120 and 60 high puts the label at y 183.
    ''' </summary>
    Public Sub ShowFixedPostage()
        gboFixedPostage.Visible = True
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False
        gboPostToLoc.Enabled = True

        lblPostIns.Location = New Point(lblPostIns.Location.X, gboFixedPostage.Location.Y + gboFixedPostage.Height + 3)
        txtPostIns.Location = New Point(lblPostIns.Location.X, lblPostIns.Location.Y + lblPostIns.Height + 3)
        gboPayMethods.Location = New Point(lblPostIns.Location.X, txtPostIns.Location.Y + txtPostIns.Height + 3)
        lblPaymentIns.Location = New Point(lblPostIns.Location.X, gboPayMethods.Location.Y + gboPayMethods.Height + 3)
        txtPaymentIns.Location = New Point(lblPostIns.Location.X, lblPaymentIns.Location.Y + lblPaymentIns.Height + 3)
    End Sub

    ''' <summary>
    ''' Shows only the postage-by-location panel and starts the stack 3 pixels below its bottom
    ''' edge.
    ''' </summary>
    Public Sub ShowFixedPostageByLocation()
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = True
        gboPostToLoc.Enabled = True

        lblPostIns.Location = New Point(lblPostIns.Location.X, gboPostageByLoc.Location.Y + gboPostageByLoc.Height + 3)
        txtPostIns.Location = New Point(lblPostIns.Location.X, lblPostIns.Location.Y + lblPostIns.Height + 3)
        gboPayMethods.Location = New Point(lblPostIns.Location.X, txtPostIns.Location.Y + txtPostIns.Height + 3)
        lblPaymentIns.Location = New Point(lblPostIns.Location.X, gboPayMethods.Location.Y + gboPayMethods.Height + 3)
        txtPaymentIns.Location = New Point(lblPostIns.Location.X, lblPaymentIns.Location.Y + lblPaymentIns.Height + 3)
    End Sub

    ''' <summary>
    ''' Shows the weight-and-dimension and services panels. The stack is placed only under the
    ''' weight-and-dimension panel; the services panel's position does not enter the calculation.
    ''' </summary>
    Public Sub ShowAutoCalculatedPostage()
        gboFixedPostage.Visible = False
        gboPostageByLoc.Visible = False
        gboWeightAndDimension.Visible = True
        gboServices.Visible = True
        gboPostToLoc.Enabled = True

        lblPostIns.Location = New Point(lblPostIns.Location.X, gboWeightAndDimension.Location.Y + gboWeightAndDimension.Height + 3)
        txtPostIns.Location = New Point(lblPostIns.Location.X, lblPostIns.Location.Y + lblPostIns.Height + 3)
        gboPayMethods.Location = New Point(lblPostIns.Location.X, txtPostIns.Location.Y + txtPostIns.Height + 3)
        lblPaymentIns.Location = New Point(lblPostIns.Location.X, gboPayMethods.Location.Y + gboPayMethods.Height + 3)
        txtPaymentIns.Location = New Point(lblPostIns.Location.X, lblPaymentIns.Location.Y + lblPaymentIns.Height + 3)
    End Sub

    ''' <summary>
    ''' Forces local-only posting and disables the location group so those choices cannot be
    ''' changed. The boxes are set before the group is disabled, and their CheckedChanged handlers
    ''' set cAreFieldsChanged. Layout then starts at y 120, as in the free layout.
    ''' </summary>
    Public Sub ShowNoPostage()
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False

        chkLocal.Checked = True
        chkWorldwide.Checked = False
        chkNational.Checked = False
        chkStatewide.Checked = False
        gboPostToLoc.Enabled = False

        lblPostIns.Location = New Point(lblPostIns.Location.X, 120)
        txtPostIns.Location = New Point(lblPostIns.Location.X, lblPostIns.Location.Y + lblPostIns.Height + 3)
        gboPayMethods.Location = New Point(lblPostIns.Location.X, txtPostIns.Location.Y + txtPostIns.Height + 3)
        lblPaymentIns.Location = New Point(lblPostIns.Location.X, gboPayMethods.Location.Y + gboPayMethods.Height + 3)
        txtPaymentIns.Location = New Point(lblPostIns.Location.X, lblPaymentIns.Location.Y + lblPaymentIns.Height + 3)
    End Sub

    ''' <summary>
    ''' RestrictTxt decides from the key code and the current DecimalPoint state whether the key is
    ''' blocked. Key code 46 is the period. When a period gets through, MaxLength is set to leave
    ''' room for it plus two digits. For example, "12" gives 5, allowing "12.34", and empty text
    ''' gives 5 as well. Text longer than 5 characters also gets 5.
    ''' </summary>
    Private Sub txtFixedPostage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFixedPostage.KeyPress
        Dim keyVal As Integer = Microsoft.VisualBasic.Asc(e.KeyChar)
        e.Handled = RestrictTxt(keyVal, DecimalPoint)
        If keyVal = 46 AndAlso Not e.Handled Then
            ' DecimalPoint is set only when RestrictTxt let the point through. The TextChanged handler
            ' recomputes it from the text once the text changes.
            DecimalPoint = True
            If txtFixedPostage.Text.Length <= 0 Then
                txtFixedPostage.MaxLength = 5
            ElseIf txtFixedPostage.Text.Length <= 5 Then
                txtFixedPostage.MaxLength = txtFixedPostage.Text.Length + 3
            Else
                txtFixedPostage.MaxLength = 5
            End If
        End If

    End Sub

    ''' <summary>
    ''' Emptying the box resets MaxLength to 5. A limit raised by the KeyPress handler is not
    ''' lowered when the period is deleted from non-empty text, so "1234" left from "12.34" keeps a
    ''' limit of 5.
    ''' </summary>
    Private Sub txtFixedPostage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFixedPostage.TextChanged
        If txtFixedPostage.Text.Length <= 0 Then
            txtFixedPostage.MaxLength = 5
        End If


        DecimalPoint = txtFixedPostage.Text.Contains(".")
        cAreFieldsChanged = True

    End Sub

#End Region

End Class
