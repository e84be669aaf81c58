' Drives the postage and bulk-edit parts of this form: it swaps which postage group boxes are
' shown, filters and tidies the numeric postage and parcel fields, validates the chosen postage
' type and runs the bulk edit. Picking a postage type calls ShowPostageType, which hides the other
' group boxes and moves gboPayMethods to sit just below whichever box is left. Every price box
' shares the single DecimalPoint field. KeyPress passes it to RestrictTxt, while GotFocus and
' TextChanged recompute it from the box's own text. btnOK_Click checks the list views and the
' chosen category, then runs EditBulkItems and frmMainForm.SaveData in that order while the wait
' form is shown.
Imports System.io
Imports System.ComponentModel

Partial Public Class frmEMIF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the first row of dsCatV2's first table whose CatNum equals catnum has
    ''' IsClassified "Y" or "1". A missing category leaves the flag empty, so the result is False.
    ''' </summary>
    Public Function CheckClassified(ByVal catnum As String) As Boolean
        Try
            Dim rw As DataRow
            Dim IsClassified As String = ""

            ' The category table is loaded on every call, before the scan reads it.
            LoadCatV2DataSet()

            For Each rw In dsCatV2.Tables(0).Rows
                ' The first matching row decides the result, because Exit For stops at it; later
                ' rows with the same CatNum are never read.
                If catnum = rw("CatNum") Then
                    IsClassified = rw("IsClassified")
                    Exit For
                End If
            Next

            ' Only the exact strings "Y" and "1" count as classified. "y", "N", "0" and an empty
            ' value all give False.
            If IsClassified = "Y" Or IsClassified = "1" Then
                CheckClassified = True
            Else
                CheckClassified = False
            End If

        Catch ex As Exception
            ' Any exception from the load or from reading a row makes the method report not
            ' classified rather than raise.
            CheckClassified = False
        End Try
    End Function

    ''' <summary>
    ''' Looks up which ItemMan table holds ItemID, then tests each row with that ItemID by passing
    ''' its CatID value to CheckClassified. The first classified match returns True.
    ''' </summary>
    Public Function IsItemClassified(ByVal ItemID As String) As Boolean
        Try
            Dim TbName As String = frmMainForm.ItemMan.FindItem(ItemID, frmMainForm.Login)
            ' DataTableCollection returns Nothing for an unknown name. The loop then throws, and
            ' the Catch below turns that into False.
            Dim tb As DataTable = frmMainForm.ItemMan.GetItemMan.Tables(TbName)

            For Each rw As DataRow In tb.Rows
                If ItemID = CStr(rw("ItemID")) Then
                    ' CheckClassified reloads the category data on each call, so a table with
                    ' several rows for the same ItemID repeats that load once per matching row.
                    If CheckClassified(rw("CatID")) Then Return True
                End If
            Next

            ' Reached when no row matches ItemID, or when no matching row has a classified
            ' category.
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The rejections come first, because nothing has changed before them. After that, the order is
    ''' fixed: the wait form is shown, CloseForm is set, the items are edited, and only then is the
    ''' data saved.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' No items at all and no items to edit are both rejected before any work starts,
            ' each with its own message.
            If ListView1.Items.Count + ListView2.Items.Count <= 0 Then MsgBox("You have no items to edit!", vbInformation, "Express Lister") : Exit Sub
            If ListView2.Items.Count <= 0 Then MsgBox("Please select items to edit!", vbInformation, "Express Lister") : Exit Sub

            Dim ErrMsg As String = ""
            ' With no category selected (SelectedIndex -1), the classified check is skipped and
            ' the bulk edit goes ahead.
            If cbxCat.SelectedIndex > -1 Then
                ' The category number comes from the combo box text through GetCatNum.
                ' CheckClassified then looks for it in the CatNum column.
                Dim CatNum As String = GetCatNum(cbxCat.Text)
                Dim IsClassified As Boolean = CheckClassified(CatNum)
                If IsClassified Then
                    ErrMsg = "You cannot use the Bulk Edit page to edit Classified ads. Please edit classified ads individually."
                    MsgBox(ErrMsg, vbInformation, "Express Lister")
                    Exit Sub
                End If
            End If

            ' The wait form is shown before the edit and the save, and hidden after both finish
            ' or when either of them fails.
            If frmWait.Visible = False Then frmWait.Visible = True
            ' CloseForm is set before the edit starts. If the edit or the save throws, this
            ' handler does not reset it.
            CloseForm = True
            EditBulkItems()
            ' The save runs only if EditBulkItems returns without throwing. An exception from
            ' either call jumps to the Catch.
            frmMainForm.SaveData()
            If frmWait.Visible = True Then frmWait.Visible = False

        Catch ex As Exception
            ' The wait form is hidden before the message box, so the error message is not left
            ' behind it.
            If frmWait.Visible = True Then frmWait.Visible = False
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' This link only shows a fixed explanation in a message box. Links 1 to 7 all follow this
    ''' pattern and change no form state.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        MsgBox("Listing will be featured on TorviVio's home page", vbInformation, "Express Lister")
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        MsgBox("Listing will be shown in the Category Special section and have 'Category Special' included in the title", vbInformation, "Express Lister")
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        MsgBox("Listing will be highlighted in yellow", vbInformation, "Express Lister")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        MsgBox("Title will be in BOLD font", MsgBoxStyle.Information, "Express Lister")
    End Sub

    ''' <summary>
    ''' Process.Start with a URL hands it to whatever the system uses to open that address. Any
    ''' failure to start is shown in a message box instead of being raised.
    ''' </summary>
    Private Sub LinkLabel8_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel8.LinkClicked
        Try
            Dim PsInfo As New System.Diagnostics.ProcessStartInfo("iexplore")
            Dim Ps As New System.Diagnostics.Process()
            Ps.StartInfo = PsInfo
            System.Diagnostics.Process.Start("http://www.torvivio.example/public/fees/Default.aspx")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub LinkLabel5_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel5.LinkClicked
        MsgBox("Item will relist automatically if not sold", vbInformation, "Express Lister")
    End Sub

    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel6.LinkClicked
        MsgBox("Do not disclose the remaining time of the auction.", vbInformation, "Express Lister")
    End Sub

    Private Sub LinkLabel7_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel7.LinkClicked
        ' The message is split with vbNewLine so the message box shows it as three lines.
        Dim msg As String = "Auto-1-Min extends the auction time for one minute" & vbNewLine & _
                           "automatically if a bid is placed on an item within" & vbNewLine & _
                           "the last 60 seconds"
        MsgBox(msg, vbInformation, "Express Lister")
    End Sub

    ''' <summary>
    ''' This link works like LinkLabel8 but opens a different page. Its failures are handled the
    ''' same way.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        Try
            Dim PsInfo As New System.Diagnostics.ProcessStartInfo("iexplore")
            Dim Ps As New System.Diagnostics.Process()
            Ps.StartInfo = PsInfo
            System.Diagnostics.Process.Start("http://www.torvivio.example/content/0012005/help/lister/faq2.aspx#3")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Express Lister")
        End Try
    End Sub

    Private Sub cboPostageType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPostageType.SelectedIndexChanged
        ' The combo box index is passed straight through, so the order of the combo items must
        ' match the PostageType values.
        ShowPostageType(cboPostageType.SelectedIndex)
    End Sub
    Public Sub ShowPostageType(ByVal iType As Integer)
        Try
            ' Each case shows one layout. An index that matches no case, such as -1 when nothing
            ' is selected, leaves the layout as it is. Any exception is shown to the user instead
            ' of being raised.
            Select Case iType
                Case PostageType.GEM_Free
                    ShowFreePostage()

                Case PostageType.GEM_Fixed
                    ShowFixedPostage()

                Case PostageType.GEM_Postage_By_Location
                    ShowFixedPostageByLocation()

                Case PostageType.GEM_WeightOrDimension
                    ShowAutoCalculatedPostage()

                ' Free domestic postage reuses the free layout, so the two types look the same on
                ' screen.
                Case PostageType.GEM_FreeDomestic
                    ShowFreePostage()

                Case PostageType.GEM_NoPostage
                    ShowNoPostage()

            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Hides all four postage detail boxes and keeps the destination choices enabled. The payment
    ''' box then goes to a fixed position because nothing sits above it.
    ''' </summary>
    Public Sub ShowFreePostage()
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False
        gboPostToLoc.Enabled = True

        Dim loc As Point
        ' The fixed spot (14, 343) is also used by ShowNoPostage. Both layouts leave the payment
        ' box in the same place.
        loc = New Point(14, 343)
        gboPayMethods.Location = loc
    End Sub

    Public Sub ShowFixedPostage()
        gboFixedPostage.Visible = True
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False
        gboPostToLoc.Enabled = True

        Dim loc As Point
        ' The payment box is placed 3 pixels under the fixed-postage box. For example, a box at Y
        ' 200 with height 60 puts it at Y 263.
        loc = New Point(14, gboFixedPostage.Location.Y + gboFixedPostage.Height + 3)
        gboPayMethods.Location = loc
    End Sub

    Public Sub ShowFixedPostageByLocation()
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = True
        gboPostToLoc.Enabled = True

        Dim loc As Point
        ' Same placement rule as fixed postage, measured from the postage-by-location box.
        loc = New Point(14, gboPostageByLoc.Location.Y + gboPostageByLoc.Height + 3)
        gboPayMethods.Location = loc
    End Sub

    Public Sub ShowAutoCalculatedPostage()
        gboFixedPostage.Visible = False
        gboPostageByLoc.Visible = False
        gboWeightAndDimension.Visible = True
        ' The services box is shown here too, but the payment box is placed only by the weight and
        ' dimension box. Their relative positions come from the designer.
        gboServices.Visible = True
        gboPostToLoc.Enabled = True

        Dim loc As Point
        loc = New Point(14, gboWeightAndDimension.Location.Y + gboWeightAndDimension.Height + 3)
        gboPayMethods.Location = loc
    End Sub

    ''' <summary>
    ''' The only layout that disables the destination group. It also forces the destination
    ''' checkboxes to local only.
    ''' </summary>
    Public Sub ShowNoPostage()
        'clear visible
        gboFixedPostage.Visible = False
        gboWeightAndDimension.Visible = False
        gboServices.Visible = False
        gboPostageByLoc.Visible = False
        gboPostToLoc.Enabled = False

        ' These boxes are set in code after gboPostToLoc is disabled, so the user cannot change
        ' them from local only while this type is active.
        chkLocal.Checked = True
        chkWorldwide.Checked = False
        chkNational.Checked = False
        chkStatewide.Checked = False

        Dim loc As Point
        loc = New Point(14, 343)
        gboPayMethods.Location = loc
    End Sub

    '------------------------ Fixed Postage ------------------------------
    Private Sub txtFixedPostage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFixedPostage.KeyPress
        ' KeyPress fires before the character is inserted, so Text.Length below does not yet
        ' include the key being typed.
        Dim C As Integer = Asc(e.KeyChar)
        ' DecimalPoint tells RestrictTxt whether this box already holds a point. A True result
        ' suppresses the key.
        e.Handled = RestrictTxt(C, DecimalPoint)

        ' Code 46 is '.'. MaxLength changes only when a point is actually accepted.
        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            ' MaxLength becomes the current length plus 3, which leaves room for the point and two
            ' decimals. "12" gives 5 ("12.34") and "123" gives 6 ("123.45"). An empty box gets 5,
            ' and six or more characters fall back to 5.
            If txtFixedPostage.Text.Length <= 0 Then
                txtFixedPostage.MaxLength = 5
            ElseIf txtFixedPostage.Text.Length <= 5 Then
                txtFixedPostage.MaxLength = txtFixedPostage.Text.Length + 3
            Else
                txtFixedPostage.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtFixedPostage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFixedPostage.TextChanged
        ' Clearing the box puts the limit back to 5 characters. This undoes any wider limit set
        ' when a point was typed.
        If txtFixedPostage.Text.Length <= 0 Then txtFixedPostage.MaxLength = 5
        ' Recomputing here means deleting or pasting over the point updates the shared flag right
        ' away.
        DecimalPoint = txtFixedPostage.Text.Contains(".")
    End Sub

    Private Sub txtFixedPostage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFixedPostage.LostFocus
        Dim d As Decimal = 0
        ' Empty text is skipped, so the box can be left blank. IsValidFixedPostage later turns
        ' that blank into error 400.
        If txtFixedPostage.Text.Length > 0 AndAlso Decimal.TryParse(txtFixedPostage.Text, d) Then
            ' Decimal.Round uses banker's rounding and never adds digits. "2.345" becomes 2.34,
            ' "2.355" becomes 2.36, "5.1" stays 5.1 and "5" stays 5. Text that cannot be parsed
            ' under the current culture is left as it is.
            d = Decimal.Round(d, 2)
            ' Assigning the Decimal formats it under the current culture. The assignment also
            ' fires TextChanged, which recomputes DecimalPoint.
            txtFixedPostage.Text = d

            ' Only text that shows a '.' after formatting gets the 5-character limit. A whole
            ' number keeps whatever limit it had.
            If txtFixedPostage.Text.Contains(".") Then
                txtFixedPostage.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtFixedPostage_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFixedPostage.GotFocus
        ' DecimalPoint is one field shared by every price box. It is recomputed here so a value
        ' left by the box that had focus before is not carried over.
        txtFixedPostage.SelectAll()
        DecimalPoint = txtFixedPostage.Text.Contains(".")
    End Sub

    '------------------------ Postage By Location ------------------------------
    Private Sub txtPostByLocACT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocACT.KeyPress
        ' Same key filter and MaxLength rule as txtFixedPostage, applied to this location's price.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocACT.Text.Length <= 0 Then
                txtPostByLocACT.MaxLength = 5
            ElseIf txtPostByLocACT.Text.Length <= 5 Then
                txtPostByLocACT.MaxLength = txtPostByLocACT.Text.Length + 3
            Else
                txtPostByLocACT.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocACT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.TextChanged
        ' Both TextChanged and GotFocus write the shared DecimalPoint, so it always reflects the
        ' box being edited.
        If txtPostByLocACT.Text.Length <= 0 Then txtPostByLocACT.MaxLength = 5
        DecimalPoint = txtPostByLocACT.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocACT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.LostFocus
        Dim d As Decimal = 0
        ' Rounded to two places on leaving, like the other price boxes. Text that cannot be parsed
        ' is left untouched.
        If txtPostByLocACT.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocACT.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocACT.Text = d

            If txtPostByLocACT.Text.Contains(".") Then
                txtPostByLocACT.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocACT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.GotFocus
        txtPostByLocACT.SelectAll()
        DecimalPoint = txtPostByLocACT.Text.Contains(".")
    End Sub
    '------------------
    Private Sub txtPostByLocNSW_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocNSW.KeyPress
        ' Same filter as the other location boxes, with its own MaxLength worked out from its own
        ' text.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocNSW.Text.Length <= 0 Then
                txtPostByLocNSW.MaxLength = 5
            ElseIf txtPostByLocNSW.Text.Length <= 5 Then
                txtPostByLocNSW.MaxLength = txtPostByLocNSW.Text.Length + 3
            Else
                txtPostByLocNSW.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocNSW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.TextChanged
        If txtPostByLocNSW.Text.Length <= 0 Then txtPostByLocNSW.MaxLength = 5
        DecimalPoint = txtPostByLocNSW.Text.Contains(".")
    End Sub

    ''' <summary>
    ''' Rounds on leaving. Its assignment triggers the TextChanged handler above.
    ''' </summary>
    Private Sub txtPostByLocNSW_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.LostFocus
        Dim d As Decimal = 0
        If txtPostByLocNSW.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocNSW.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocNSW.Text = d

            If txtPostByLocNSW.Text.Contains(".") Then
                txtPostByLocNSW.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocNSW_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.GotFocus
        txtPostByLocNSW.SelectAll()
        DecimalPoint = txtPostByLocNSW.Text.Contains(".")
    End Sub
    '---------------------
    Private Sub txtPostByLocVIC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocVIC.KeyPress
        ' Follows the same point and length rule. Typing '.' after "9" allows up to "9.99".
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocVIC.Text.Length <= 0 Then
                txtPostByLocVIC.MaxLength = 5
            ElseIf txtPostByLocVIC.Text.Length <= 5 Then
                txtPostByLocVIC.MaxLength = txtPostByLocVIC.Text.Length + 3
            Else
                txtPostByLocVIC.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocVIC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.TextChanged
        If txtPostByLocVIC.Text.Length <= 0 Then txtPostByLocVIC.MaxLength = 5
        DecimalPoint = txtPostByLocVIC.Text.Contains(".")
    End Sub

    ''' <summary>
    ''' The TryParse guard means a failed parse changes neither the text nor the limit.
    ''' </summary>
    Private Sub txtPostByLocVIC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.LostFocus
        Dim d As Decimal = 0
        If txtPostByLocVIC.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocVIC.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocVIC.Text = d

            If txtPostByLocVIC.Text.Contains(".") Then
                txtPostByLocVIC.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocVIC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.GotFocus
        txtPostByLocVIC.SelectAll()
        DecimalPoint = txtPostByLocVIC.Text.Contains(".")
    End Sub
    '---------------------
    Private Sub txtPostByLocQLD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocQLD.KeyPress
        ' Same filter and length rule as the other location boxes.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocQLD.Text.Length <= 0 Then
                txtPostByLocQLD.MaxLength = 5
            ElseIf txtPostByLocQLD.Text.Length <= 5 Then
                txtPostByLocQLD.MaxLength = txtPostByLocQLD.Text.Length + 3
            Else
                txtPostByLocQLD.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocQLD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.TextChanged
        If txtPostByLocQLD.Text.Length <= 0 Then txtPostByLocQLD.MaxLength = 5
        DecimalPoint = txtPostByLocQLD.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocQLD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.LostFocus
        Dim d As Decimal = 0
        ' Leaving a blank box skips rounding and leaves MaxLength as TextChanged last set it.
        If txtPostByLocQLD.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocQLD.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocQLD.Text = d

            If txtPostByLocQLD.Text.Contains(".") Then
                txtPostByLocQLD.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocQLD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.GotFocus
        txtPostByLocQLD.SelectAll()
        DecimalPoint = txtPostByLocQLD.Text.Contains(".")
    End Sub
    '---------------------
    Private Sub txtPostByLocSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocSA.KeyPress
        ' Same filter and length rule. It relies on GotFocus having refreshed DecimalPoint for
        ' this box.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocSA.Text.Length <= 0 Then
                txtPostByLocSA.MaxLength = 5
            ElseIf txtPostByLocSA.Text.Length <= 5 Then
                txtPostByLocSA.MaxLength = txtPostByLocSA.Text.Length + 3
            Else
                txtPostByLocSA.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocSA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.TextChanged
        If txtPostByLocSA.Text.Length <= 0 Then txtPostByLocSA.MaxLength = 5
        DecimalPoint = txtPostByLocSA.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocSA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.LostFocus
        Dim d As Decimal = 0
        ' Rounds to two places with banker's rounding, like the other price boxes.
        If txtPostByLocSA.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocSA.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocSA.Text = d

            If txtPostByLocSA.Text.Contains(".") Then
                txtPostByLocSA.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocSA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.GotFocus
        txtPostByLocSA.SelectAll()
        DecimalPoint = txtPostByLocSA.Text.Contains(".")
    End Sub
    '---------------------
    Private Sub txtPostByLocWA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocWA.KeyPress
        ' Same filter and length rule as the other location boxes.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocWA.Text.Length <= 0 Then
                txtPostByLocWA.MaxLength = 5
            ElseIf txtPostByLocWA.Text.Length <= 5 Then
                txtPostByLocWA.MaxLength = txtPostByLocWA.Text.Length + 3
            Else
                txtPostByLocWA.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocWA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.TextChanged
        If txtPostByLocWA.Text.Length <= 0 Then txtPostByLocWA.MaxLength = 5
        DecimalPoint = txtPostByLocWA.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocWA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.LostFocus
        Dim d As Decimal = 0
        ' The rounded value replaces the text only when it parses.
        If txtPostByLocWA.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocWA.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocWA.Text = d

            If txtPostByLocWA.Text.Contains(".") Then
                txtPostByLocWA.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocWA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.GotFocus
        txtPostByLocWA.SelectAll()
        DecimalPoint = txtPostByLocWA.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocNT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocNT.KeyPress
        ' Same filter and length rule as the other location boxes.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocNT.Text.Length <= 0 Then
                txtPostByLocNT.MaxLength = 5
            ElseIf txtPostByLocNT.Text.Length <= 5 Then
                txtPostByLocNT.MaxLength = txtPostByLocNT.Text.Length + 3
            Else
                txtPostByLocNT.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocNT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.TextChanged
        If txtPostByLocNT.Text.Length <= 0 Then txtPostByLocNT.MaxLength = 5
        DecimalPoint = txtPostByLocNT.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocNT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.LostFocus
        Dim d As Decimal = 0
        ' Rounding on leaving, as in the other location boxes.
        If txtPostByLocNT.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocNT.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocNT.Text = d

            If txtPostByLocNT.Text.Contains(".") Then
                txtPostByLocNT.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocNT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.GotFocus
        txtPostByLocNT.SelectAll()
        DecimalPoint = txtPostByLocNT.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocTAS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocTAS.KeyPress
        ' Same filter and length rule as the other location boxes.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, DecimalPoint)

        If C = 46 AndAlso Not e.Handled Then
            DecimalPoint = True

            If txtPostByLocTAS.Text.Length <= 0 Then
                txtPostByLocTAS.MaxLength = 5
            ElseIf txtPostByLocTAS.Text.Length <= 5 Then
                txtPostByLocTAS.MaxLength = txtPostByLocTAS.Text.Length + 3
            Else
                txtPostByLocTAS.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocTAS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.TextChanged
        If txtPostByLocTAS.Text.Length <= 0 Then txtPostByLocTAS.MaxLength = 5
        DecimalPoint = txtPostByLocTAS.Text.Contains(".")
    End Sub

    Private Sub txtPostByLocTAS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.LostFocus
        Dim d As Decimal = 0
        ' Same TryParse guard and rounding as the other location boxes.
        If txtPostByLocTAS.Text.Length > 0 AndAlso Decimal.TryParse(txtPostByLocTAS.Text, d) Then
            d = Decimal.Round(d, 2)
            txtPostByLocTAS.Text = d

            If txtPostByLocTAS.Text.Contains(".") Then
                txtPostByLocTAS.MaxLength = 5
            End If
        End If
    End Sub

    Private Sub txtPostByLocTAS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.GotFocus
        txtPostByLocTAS.SelectAll()
        DecimalPoint = txtPostByLocTAS.Text.Contains(".")
    End Sub
    '------------------------ Parcel Size --------------------------------------
    Private Sub txtLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLength.KeyPress
        ' The parcel size boxes always pass True as RestrictTxt's point flag, whatever the text
        ' holds. Unlike the price boxes, they neither read nor change DecimalPoint or MaxLength.
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, True)
    End Sub
    Private Sub txtLength_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength.GotFocus
        txtLength.SelectAll()
    End Sub
    Private Sub txtLength_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength.LostFocus
        Try
            Dim d As Decimal = 0
            If txtLength.Text.Length > 0 Then
                ' This uses the same two-place banker's rounding as the price fields.
                d = Decimal.Round((CDec(txtLength.Text)), 2)
                ' The assignment writes the rounded Decimal back as text formatted for the current
                ' culture.
                txtLength.Text = d
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub
    Private Sub txtHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHeight.KeyPress
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, True)
    End Sub
    Private Sub txtHeight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.GotFocus
        txtHeight.SelectAll()
    End Sub
    Private Sub txtHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.LostFocus
        Try
            Dim d As Decimal = 0
            If txtHeight.Text.Length > 0 Then
                ' CDec throws on text that is not a number. The Catch leaves the text as typed.
                d = Decimal.Round((CDec(txtHeight.Text)), 2)
                txtHeight.Text = d
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub
    Private Sub txtWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWidth.KeyPress
        Dim C As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(C, True)
    End Sub

    Private Sub txtWidth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.GotFocus
        txtWidth.SelectAll()
    End Sub

    Private Sub txtWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.LostFocus
        Try
            Dim d As Decimal = 0
            If txtWidth.Text.Length > 0 Then
                ' CDec throws on text that is not a number. The Catch leaves the text as typed.
                d = Decimal.Round((CDec(txtWidth.Text)), 2)
                txtWidth.Text = d
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub

    '------------------------- Validate Postage ----------------------------
    Public Function IsValidPostage() As Integer
        ' Returns 0 when the postage passes, or a positive error code from the type's own check.
        ' Only fixed and weight or dimension postage have checks here.
        Try
            Dim iErr As Integer = 0

            Select Case cboPostageType.SelectedIndex
                Case PostageType.GEM_Free
                    Return 0

                Case PostageType.GEM_Fixed
                    iErr = IsValidFixedPostage()
                    If iErr > 0 Then Return iErr Else Return 0

                Case PostageType.GEM_Postage_By_Location
                    ' Postage by location passes this check whatever its boxes hold.
                    Return 0

                Case PostageType.GEM_WeightOrDimension
                    iErr = IsValidAutoCalculatedPostage()
                    ' Only a positive code counts as an error. Zero or a negative result from the
                    ' check comes back as 0.
                    If iErr > 0 Then Return iErr Else Return 0

                Case PostageType.GEM_FreeDomestic
                    Return 0

                Case PostageType.GEM_NoPostage
                    Return 0

                Case Else
                    ' Unknown postage type
                    Return 0

            End Select

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Postage Validation Exception")
            ' The exception is shown to the user and also raised again, so the caller's own
            ' handling runs after the message box.
            Throw ex
        End Try
    End Function
    Public Function IsValidFixedPostage() As Integer
        'Returns error code 400 when the postage is missing
        'Error code description
        '400 - Postage information are missing or incomplete.

        If txtFixedPostage.Text.Length <= 0 Then Return 400

        ' Any non-empty text passes here, whether or not it parses as a number.
        Return 0
    End Function


End Class
