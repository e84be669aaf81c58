''' <summary>
''' Lets the user either clear the scheduled start time or set one on items in the main form's
''' overview grid, writing the result into the user's upload-list table and saving it. On load, the
''' form asks the EL2 service for its current date and keeps it in cToday. On OK, the clear path
''' writes that value to the items and shows them as ASAP. The schedule path builds a date from the
''' picker and the hour and minute lists, checks it against cToday, stores it back in cToday and
''' applies it. Each apply or clear routine matches grid rows to table rows by ItemID, recomputes
''' EndTime from Duration, restyles the grid cell and calls SaveData once.
''' </summary>
Public Class frmScheduleStartTime
    ''' <summary>
    ''' Holds the service's date from InitData until the schedule path overwrites it, so the clear
    ''' routines always write the fetched value.
    ''' </summary>
    Dim cToday As Date = Nothing
    Dim cScheduleStartTime As Date = Nothing
    ''' <summary>
    ''' Set only in OK's not-in-the-past branch, from the same list items used to build
    ''' cDateSelected.
    ''' </summary>
    Dim cHour As Integer = 0
    Dim cMin As Integer = 0
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Returns focus to the main form and discards this form without touching any item.
        frmMainForm.Select()
        Me.Dispose()
    End Sub

    Private Sub frmScheduleStartTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitData()
    End Sub

    Sub InitData()
        ' ASAP is the default choice, so the time group starts out disabled.
        Me.rdoASAP.Checked = True
        Me.cbxHour.SelectedIndex = 7
        Me.cbxMin.SelectedIndex = 0
        ' The service's date, not the local clock, is the reference for the past-time checks in
        ' btnOK_Click and the value written when clearing.
        Dim el2 As New TorviVioWS_Stage.EL2
        cToday = el2.GetTorviVioToday
        Me.lblToday.Text = "(Today is " & cToday.ToLongDateString & ")"
    End Sub

    Private Sub rdoASAP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoASAP.CheckedChanged
        ' Only the newly checked button acts; the handler of the button being unchecked sees
        ' Checked as False and does nothing.
        If Me.rdoASAP.Checked = True Then
            Me.GroupBox1.Enabled = False
        End If
    End Sub

    Private Sub rdoSchedule_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoSchedule.CheckedChanged
        If Me.rdoSchedule.Checked = True Then
            Me.GroupBox1.Enabled = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Me.rdoSchedule.Checked = True Then
                'ScheduleStartTime
                If frmMainForm.dgOverView.SelectedRows.Count <= 0 And Me.chkApplyAllItems.Checked = False Then
                    MsgBox("Please select item(s) to apply scheduled start time or tick apply to all items checkbox!", MsgBoxStyle.Information, "Express Lister")
                    Exit Sub
                End If
                Dim HourScheduled As Integer
                Dim MinsSchedled As Integer

                Dim strMsg As String
                ' One prompt serves all four past-time branches below.
                strMsg = "The Date you have selected is invalid." & vbCrLf
                strMsg += "It will be automatically adjusted to ASAP later on." & vbCrLf
                strMsg += "Do you accept this?"

                Dim cDateSelected As Date = Nothing
                cDateSelected = Me.DateTimePicker1.Value
                ' With no list selection or a non-numeric item this throws, the outer Catch shows
                ' the message, and the form stays open.
                HourScheduled = CInt(Me.cbxHour.SelectedItem.ToString)
                MinsSchedled = CInt(Me.cbxMin.SelectedItem.ToString)
                ' Adding the difference replaces the hour and minute while keeping the picker's
                ' date and seconds: picker 09:41, hour 14, minute 30 gives +5 hours to 14:41, then
                ' -11 minutes to 14:30.
                cDateSelected = cDateSelected.AddHours((HourScheduled - cDateSelected.Hour))
                cDateSelected = cDateSelected.AddMinutes((MinsSchedled - cDateSelected.Minute))
                ' Year, month, day, and hour with minute are checked against cToday in turn, so
                ' an earlier minute in the current hour also counts as past.
                If cDateSelected.Year < cToday.Year Then
                    ' Yes applies the past time as chosen; No exits and leaves the form open for
                    ' another choice.
                    If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Date Adjustment") = MsgBoxResult.Yes Then
                        cToday = cDateSelected
                        Call ApplyScheduleStartTime()
                    Else
                        Exit Sub
                    End If
                ElseIf cDateSelected.Year = cToday.Year And cDateSelected.Month < cToday.Month Then
                    If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Date Adjustment") = MsgBoxResult.Yes Then
                        cToday = cDateSelected
                        Call ApplyScheduleStartTime()
                    Else
                        Exit Sub
                    End If
                ElseIf cDateSelected.Year = cToday.Year And cDateSelected.Month = cToday.Month And cDateSelected.Day < cToday.Day Then
                    If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Date Adjustment") = MsgBoxResult.Yes Then
                        cToday = cDateSelected
                        Call ApplyScheduleStartTime()
                    Else
                        Exit Sub
                    End If
                ElseIf cDateSelected.Year = cToday.Year And cDateSelected.Month = cToday.Month And cDateSelected.Day = cToday.Day And (cDateSelected.Hour < cToday.Hour Or (cDateSelected.Hour = cToday.Hour And cDateSelected.Minute < cToday.Minute)) Then
                    If MsgBox(strMsg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Date Adjustment") = MsgBoxResult.Yes Then
                        cToday = cDateSelected
                        Call ApplyScheduleStartTime()
                    Else
                        Exit Sub
                    End If
                Else
                    ' Same-minute example: with cToday at 10:15, a choice of 10:05 falls in the
                    ' branch above, while 10:15 itself lands here and is applied.
                    cToday = cDateSelected
                    cHour = CInt(Me.cbxHour.SelectedItem.ToString)
                    cMin = CInt(Me.cbxMin.SelectedItem.ToString)
                    ' Because cDateSelected already carries the chosen hour and minute, these
                    ' adjustments add zero and cToday equals cDateSelected.
                    cToday = cToday.AddHours((cHour - cToday.Hour))
                    cToday = cToday.AddMinutes((cMin - cToday.Minute))
                    Call ApplyScheduleStartTime()
                End If
                ' The routines catch their own errors, so this runs and closes the form even when
                ' applying failed.
                frmMainForm.Select()
                Me.Dispose()
            Else
                'ClearScheduleStartTime
                Call ClearScheduleStartTime()

                frmMainForm.Select()
                Me.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Sub ClearScheduleStartTime()
        Try
            ' The guard lives here because btnOK_Click checks the selection only on the schedule
            ' path.
            Dim cntSelectedItems As Integer = frmMainForm.dgOverView.SelectedRows.Count
            Dim msgItemSelection As String = "Please select item(s) to clear scheduled start time or tick apply to all items checkbox!"
            If cntSelectedItems <= 0 And Me.chkApplyAllItems.Checked = False Then
                MsgBox(msgItemSelection, MsgBoxStyle.Information, "Express Lister")
                Exit Sub
            End If
            If Me.chkApplyAllItems.Checked = True Then
                Call ClearScheduleStartTimeForAllItems()
            Else
                Call ClearScheduleStartTimeForSelectedItems()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Sub ClearScheduleStartTimeForAllItems()
        Try
            ' The table name is built from the logged-in user, so each user has a separate upload
            ' list.
            Dim dt As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_UploadList_" & frmMainForm.Login.GetUserName)
            Dim ItemID As String = ""
            ' Every grid row is matched by a linear scan of the table; the first matching ItemID
            ' wins, and grid rows without a match are left unchanged.
            For Each r1 As DataGridViewRow In frmMainForm.dgOverView.Rows
                ItemID = r1.Cells("ItemID").Value
                For Each dr As DataRow In dt.Rows
                    If CStr(dr("ItemID")) = ItemID Then
                        dr("StartTime") = cToday
                        ' EndTime moves with StartTime by Duration days: a start at 14:30 with
                        ' Duration 7 ends seven days later at 14:30.
                        dr("EndTime") = DateAdd(DateInterval.Day, dr("Duration"), dr("StartTime"))
                        ' The row's own cell gets a new centred style whose Format is the text to
                        ' show. Assigning a new cell to the row would, under Mono, insert it and
                        ' shift the cells after it, and there the row's cells share their
                        ' template's style, so the style is replaced rather than changed.
                        Dim cell As DataGridViewCell = r1.Cells("StartTime")
                        cell.Style = New DataGridViewCellStyle()
                        cell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        cell.ValueType = Type.GetType("System.String")
                        cell.Style.Format = "ASAP"
                        Exit For
                    End If
                Next
            Next
            ' Saving happens once after the loop; an exception mid-loop skips it, leaving earlier
            ' rows changed but unsaved.
            Call frmMainForm.SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    Sub ClearScheduleStartTimeForSelectedItems()
        Try
            ' Same as ClearScheduleStartTimeForAllItems, but only for the grid's selected rows.
            Dim dt As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_UploadList_" & frmMainForm.Login.GetUserName)
            Dim ItemID As String = ""
            ' Only highlighted rows are visited, which is why ClearScheduleStartTime refuses an
            ' empty selection unless the apply-to-all box is ticked.
            For Each r1 As DataGridViewRow In frmMainForm.dgOverView.SelectedRows
                ItemID = r1.Cells("ItemID").Value
                For Each dr As DataRow In dt.Rows
                    If CStr(dr("ItemID")) = ItemID Then
                        dr("StartTime") = cToday
                        dr("EndTime") = DateAdd(DateInterval.Day, dr("Duration"), dr("StartTime"))
                        Dim cell As DataGridViewCell = r1.Cells("StartTime")
                        cell.Style = New DataGridViewCellStyle()
                        cell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        cell.ValueType = Type.GetType("System.String")
                        cell.Style.Format = "ASAP"
                        Exit For
                    End If
                Next
            Next
            Call frmMainForm.SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Sub ApplyScheduleStartTime()
        Try
            ' btnOK_Click has already refused an empty selection without the apply-to-all box.
            If Me.chkApplyAllItems.Checked = True Then
                ' cToday holds the time chosen in btnOK_Click by now and is passed on as
                ' ScheduleDateTime.
                Call ChangeAllItemsToScheduleStartTime(cToday)
            Else
                'Apply to selected items
                Call ChangeSelectedItemsToScheduleStartTime(cToday)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Sub ChangeAllItemsToScheduleStartTime(ByVal ScheduleDateTime As Date)
        Try
            ' Unlike the clear routines, the value written comes from the parameter rather than
            ' the field.
            Dim dt As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_UploadList_" & frmMainForm.Login.GetUserName)
            Dim ItemID As String = ""
            For Each r1 As DataGridViewRow In frmMainForm.dgOverView.Rows
                ItemID = r1.Cells("ItemID").Value
                For Each dr As DataRow In dt.Rows
                    If CStr(dr("ItemID")) = ItemID Then
                        dr("StartTime") = ScheduleDateTime
                        dr("EndTime") = DateAdd(DateInterval.Day, dr("Duration"), dr("StartTime"))
                        Dim cell As DataGridViewCell = r1.Cells("StartTime")
                        cell.Style = New DataGridViewCellStyle()
                        cell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        cell.ValueType = Type.GetType("System.String")
                        ' The shown text is built from the stored StartTime, so seconds from the
                        ' picker appear too, for example 14:30:27.
                        cell.Style.Format = CDate(dr("StartTime")).ToString("dd/MM/yyyy HH:mm:ss")
                        Exit For
                    End If
                Next
            Next
            Call frmMainForm.SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Sub ChangeSelectedItemsToScheduleStartTime(ByVal ScheduleDateTime As Date)
        Try
            ' Mirrors ChangeAllItemsToScheduleStartTime, limited to the grid's selected rows.
            Dim dt As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_UploadList_" & frmMainForm.Login.GetUserName)
            Dim ItemID As String = ""
            For Each r1 As DataGridViewRow In frmMainForm.dgOverView.SelectedRows
                ItemID = r1.Cells("ItemID").Value
                For Each dr As DataRow In dt.Rows
                    If CStr(dr("ItemID")) = ItemID Then
                        dr("StartTime") = ScheduleDateTime
                        dr("EndTime") = DateAdd(DateInterval.Day, dr("Duration"), dr("StartTime"))
                        Dim cell As DataGridViewCell = r1.Cells("StartTime")
                        cell.Style = New DataGridViewCellStyle()
                        cell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        cell.ValueType = Type.GetType("System.String")
                        cell.Style.Format = CDate(dr("StartTime")).ToString("dd/MM/yyyy HH:mm:ss")
                        Exit For
                    End If
                Next
            Next
            ' As in the other routines, one SaveData call persists all rows changed in this pass.
            Call frmMainForm.SaveData()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
End Class
