' Handles editing and checking of the postage part of the item form: a fixed postage box, one
' postage box per location (ACT, NSW, VIC, QLD, SA, WA, NT, TAS), and length, height and width
' boxes with a weight choice for auto-calculated postage. The location boxes share one cycle:
' GotFocus selects the text and records whether it holds a ".", KeyPress filters keys through
' RestrictTxt and adjusts MaxLength, TextChanged re-reads the "." and raises cAreFieldsChanged,
' and LostFocus rounds the amount to two places and sets or clears an ErrorProvider message. The
' fixed postage box takes part only in the GotFocus and LostFocus steps here. One DecimalPoint
' flag serves all these boxes, so it only describes the box that last had focus or was edited.
' IsValidPostage returns 0 when the chosen postage type passes its checks, otherwise a numeric
' code from the fixed or auto-calculated check.
Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records whether the postage box being edited already contains a "."; it is reset from the
    ''' box's own text on each postage box's GotFocus and each location box's TextChanged, and
    ''' handed to RestrictTxt on every keystroke, so one flag is reused by every box in turn.
    ''' </summary>
    Dim DecimalPoint As Boolean

    ''' <summary>
    ''' Signature for a handler that receives a download progress as a whole-number percentage.
    ''' </summary>
    Public Delegate Sub DownloadURLImageEventHandler(ByVal PercentDownloaded As Integer)

#Region "Postage"

    ''' <summary>
    ''' Normalises the fixed postage when the box loses focus: the text is converted to Decimal and
    ''' rounded to two places by Decimal.Round, whose default midpoint rule rounds to even, so
    ''' "2.345" becomes 2.34 and "2.355" becomes 2.36. Empty text is left empty and counts as valid
    ''' here; IsValidFixedPostage reports it later with code 400.
    ''' </summary>
    Private Sub txtFixedPostage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFixedPostage.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtFixedPostage.Text.Length > 0 Then
                ' CType from String throws for text that is no number, such as "1.2.3", which
                ' jumps to the Catch and shows the message while leaving the typed text in place.
                CurrencyValue = Decimal.Round(CType(txtFixedPostage.Text, Decimal), 2)
                ' Writing the Decimal back turns it into text, so "7.456" becomes "7.46" and "7"
                ' stays "7". MaxLength limits only what the user types, never text assigned from
                ' code, so this assignment is not cut short.
                txtFixedPostage.Text = CurrencyValue
                If txtFixedPostage.Text.Contains(".") Then
                    txtFixedPostage.MaxLength = 5
                End If
            End If
            ' Setting an empty message removes any earlier error icon for this box, so a corrected
            ' amount stops showing the warning.
            Me.ErrorProvider1.SetError(txtFixedPostage, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtFixedPostage, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Selecting all lets the first keystroke replace the old amount; DecimalPoint is refreshed
    ''' here because the shared flag may still describe whichever box had focus before.
    ''' </summary>
    Private Sub txtFixedPostage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFixedPostage.GotFocus
        txtFixedPostage.SelectAll()
        Me.DecimalPoint = txtFixedPostage.Text.Contains(".")
    End Sub
#End Region

#Region "Postage By Loc."

#Region "ACT State"

    ''' <summary>
    ''' Filters each typed character for the ACT box. RestrictTxt receives the character code and
    ''' the shared DecimalPoint flag, and its result becomes e.Handled, so a True result drops the
    ''' keystroke. KeyPress fires before the character is inserted, so the text below still holds
    ''' the value before this key.
    ''' </summary>
    Private Sub txtPostByLocACT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocACT.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            ' MaxLength after an accepted ".": an empty box gets 5; a box of up to five characters
            ' gets its length plus three, room for the point and two decimals, so "123" allows up
            ' to "123.45" at 6 characters; longer text gets 5.
            If txtPostByLocACT.Text.Length <= 0 Then
                txtPostByLocACT.MaxLength = 5
            Else
                If (txtPostByLocACT.Text.Length <= 5) Then
                    txtPostByLocACT.MaxLength = txtPostByLocACT.Text.Length + 3
                Else
                    txtPostByLocACT.MaxLength = 5
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs for typing and for the LostFocus rewrite alike. An empty box falls back to MaxLength 5,
    ''' and DecimalPoint is re-read so that deleting the "." clears the flag again.
    ''' </summary>
    Private Sub txtPostByLocACT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.TextChanged
        If txtPostByLocACT.Text.Length <= 0 Then
            txtPostByLocACT.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocACT.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub

    ''' <summary>
    ''' Rounds the ACT amount to two places exactly as the fixed postage box does; text that is no
    ''' number keeps its value and gets the ErrorProvider message, and an empty box is accepted with
    ''' the message cleared.
    ''' </summary>
    Private Sub txtPostByLocACT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocACT.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocACT.Text, Decimal), 2)
                txtPostByLocACT.Text = CurrencyValue
                If txtPostByLocACT.Text.Contains(".") Then
                    txtPostByLocACT.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocACT, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocACT, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes the shared flag from this box so that keystrokes are judged against the ACT text,
    ''' not the text of the box that last had focus.
    ''' </summary>
    Private Sub txtPostByLocACT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocACT.GotFocus
        txtPostByLocACT.SelectAll()
        DecimalPoint = txtPostByLocACT.Text.Contains(".")
    End Sub

#End Region

#Region "NSW State"
    ''' <summary>
    ''' Same key filter and MaxLength rule as the ACT box; the Me. prefix reaches the same shared
    ''' DecimalPoint field as the unprefixed name in the other handlers.
    ''' </summary>
    Private Sub txtPostByLocNSW_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocNSW.KeyPress

        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, Me.DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocNSW.Text.Length <= 0 Then
                txtPostByLocNSW.MaxLength = 5
            Else
                If (txtPostByLocNSW.Text.Length <= 5) Then
                    ' Example: with "45" in the box and "." accepted, MaxLength becomes 5, enough
                    ' for "45.99".
                    txtPostByLocNSW.MaxLength = txtPostByLocNSW.Text.Length + 3
                Else
                    txtPostByLocNSW.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Keeps DecimalPoint in step with the NSW text after every change, including the rewrite made
    ''' by LostFocus, and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocNSW_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.TextChanged
        If txtPostByLocNSW.Text.Length <= 0 Then
            txtPostByLocNSW.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocNSW.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the NSW amount to two places; "10.005" becomes 10.00 by rounding to even, and a
    ''' failed conversion keeps the text and sets the message.
    ''' </summary>
    Private Sub txtPostByLocNSW_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocNSW.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocNSW.Text, Decimal), 2)
                txtPostByLocNSW.Text = CurrencyValue
                If txtPostByLocNSW.Text.Contains(".") Then
                    txtPostByLocNSW.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocNSW, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocNSW, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Selects the NSW text and takes the shared flag from it before any key is filtered.
    ''' </summary>
    Private Sub txtPostByLocNSW_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNSW.GotFocus
        txtPostByLocNSW.SelectAll()
        DecimalPoint = txtPostByLocNSW.Text.Contains(".")
    End Sub
#End Region

#Region "VIC State"
    ''' <summary>
    ''' Key filter for the VIC box, following the ACT rule: the key code and shared flag go to
    ''' RestrictTxt, and only an accepted "." (code 46) sets the flag and resizes MaxLength.
    ''' </summary>
    Private Sub txtPostByLocVIC_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocVIC.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocVIC.Text.Length <= 0 Then
                txtPostByLocVIC.MaxLength = 5
            Else
                If (txtPostByLocVIC.Text.Length <= 5) Then
                    ' Example: "12345" plus "." gives MaxLength 8, allowing "12345.67".
                    txtPostByLocVIC.MaxLength = txtPostByLocVIC.Text.Length + 3
                Else
                    txtPostByLocVIC.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any edit to the VIC text re-reads the flag and raises cAreFieldsChanged; emptying the box
    ''' restores MaxLength 5.
    ''' </summary>
    Private Sub txtPostByLocVIC_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.TextChanged
        If txtPostByLocVIC.Text.Length <= 0 Then
            txtPostByLocVIC.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocVIC.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the VIC amount to two places on leaving; a box with a "." in the result has MaxLength
    ''' set back to 5.
    ''' </summary>
    Private Sub txtPostByLocVIC_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocVIC.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocVIC.Text, Decimal), 2)
                txtPostByLocVIC.Text = CurrencyValue
                If txtPostByLocVIC.Text.Contains(".") Then
                    txtPostByLocVIC.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocVIC, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocVIC, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the shared flag from the VIC text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocVIC_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocVIC.GotFocus
        txtPostByLocVIC.SelectAll()
        DecimalPoint = txtPostByLocVIC.Text.Contains(".")
    End Sub
#End Region

#Region "QLD State"
    ''' <summary>
    ''' Key filter for the QLD box with the same MaxLength rule; when the "." is refused by
    ''' RestrictTxt, neither the flag nor MaxLength changes.
    ''' </summary>
    Private Sub txtPostByLocQLD_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocQLD.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocQLD.Text.Length <= 0 Then
                txtPostByLocQLD.MaxLength = 5
            Else
                If (txtPostByLocQLD.Text.Length <= 5) Then
                    txtPostByLocQLD.MaxLength = txtPostByLocQLD.Text.Length + 3
                Else
                    ' Reached with six or more characters before the point, where MaxLength is set
                    ' to 5.
                    txtPostByLocQLD.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-reads the flag from the QLD text on every change and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocQLD_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.TextChanged
        If txtPostByLocQLD.Text.Length <= 0 Then
            txtPostByLocQLD.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocQLD.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the QLD amount to two places; text that is no number keeps its value and gets the
    ''' ErrorProvider message.
    ''' </summary>
    Private Sub txtPostByLocQLD_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocQLD.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocQLD.Text, Decimal), 2)
                txtPostByLocQLD.Text = CurrencyValue
                If txtPostByLocQLD.Text.Contains(".") Then
                    txtPostByLocQLD.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocQLD, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocQLD, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the shared flag from the QLD text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocQLD_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocQLD.GotFocus
        txtPostByLocQLD.SelectAll()
        DecimalPoint = txtPostByLocQLD.Text.Contains(".")
    End Sub
#End Region

#Region "SA State"
    ''' <summary>
    ''' Key filter for the SA box, following the ACT rule.
    ''' </summary>
    Private Sub txtPostByLocSA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocSA.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocSA.Text.Length <= 0 Then
                txtPostByLocSA.MaxLength = 5
            Else
                If (txtPostByLocSA.Text.Length <= 5) Then
                    txtPostByLocSA.MaxLength = txtPostByLocSA.Text.Length + 3
                Else
                    txtPostByLocSA.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-reads the flag from the SA text on every change and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocSA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.TextChanged
        If txtPostByLocSA.Text.Length <= 0 Then
            txtPostByLocSA.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocSA.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the SA amount to two places, e.g. "8.1" stays "8.1" and "8.125" becomes 8.12.
    ''' </summary>
    Private Sub txtPostByLocSA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocSA.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocSA.Text, Decimal), 2)
                txtPostByLocSA.Text = CurrencyValue
                If txtPostByLocSA.Text.Contains(".") Then
                    txtPostByLocSA.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocSA, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocSA, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub

    ''' <summary>
    ''' Takes the shared flag from the SA text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocSA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocSA.GotFocus
        txtPostByLocSA.SelectAll()
        DecimalPoint = txtPostByLocSA.Text.Contains(".")
    End Sub
#End Region

#Region "WA State"

    ''' <summary>
    ''' Key filter for the WA box, following the ACT rule.
    ''' </summary>
    Private Sub txtPostByLocWA_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocWA.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocWA.Text.Length <= 0 Then
                txtPostByLocWA.MaxLength = 5
            Else
                If (txtPostByLocWA.Text.Length <= 5) Then
                    txtPostByLocWA.MaxLength = txtPostByLocWA.Text.Length + 3
                Else
                    txtPostByLocWA.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-reads the flag from the WA text on every change and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocWA_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.TextChanged
        If txtPostByLocWA.Text.Length <= 0 Then
            txtPostByLocWA.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocWA.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the WA amount to two places and sets or clears its error message.
    ''' </summary>
    Private Sub txtPostByLocWA_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocWA.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocWA.Text, Decimal), 2)
                txtPostByLocWA.Text = CurrencyValue
                If txtPostByLocWA.Text.Contains(".") Then
                    txtPostByLocWA.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocWA, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocWA, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the shared flag from the WA text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocWA_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocWA.GotFocus
        txtPostByLocWA.SelectAll()
        DecimalPoint = txtPostByLocWA.Text.Contains(".")
    End Sub
#End Region

#Region "NT State"

    ''' <summary>
    ''' Key filter for the NT box, following the ACT rule.
    ''' </summary>
    Private Sub txtPostByLocNT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocNT.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocNT.Text.Length <= 0 Then
                txtPostByLocNT.MaxLength = 5
            Else
                If (txtPostByLocNT.Text.Length <= 5) Then
                    txtPostByLocNT.MaxLength = txtPostByLocNT.Text.Length + 3
                Else
                    txtPostByLocNT.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-reads the flag from the NT text on every change and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocNT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.TextChanged
        If txtPostByLocNT.Text.Length <= 0 Then
            txtPostByLocNT.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocNT.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the NT amount to two places and sets or clears its error message.
    ''' </summary>
    Private Sub txtPostByLocNT_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocNT.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocNT.Text, Decimal), 2)
                txtPostByLocNT.Text = CurrencyValue
                If txtPostByLocNT.Text.Contains(".") Then
                    txtPostByLocNT.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocNT, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocNT, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the shared flag from the NT text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocNT_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocNT.GotFocus
        txtPostByLocNT.SelectAll()
        DecimalPoint = txtPostByLocNT.Text.Contains(".")
    End Sub
#End Region

#Region "TAS State"

    ''' <summary>
    ''' Key filter for the TAS box, following the ACT rule.
    ''' </summary>
    Private Sub txtPostByLocTAS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPostByLocTAS.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, DecimalPoint)

        If KeyAsc = 46 AndAlso Not e.Handled Then 'if user inputs "." set max length and set decimaPoint to true
            DecimalPoint = True
            If txtPostByLocTAS.Text.Length <= 0 Then
                txtPostByLocTAS.MaxLength = 5
            Else
                If (txtPostByLocTAS.Text.Length <= 5) Then
                    txtPostByLocTAS.MaxLength = txtPostByLocTAS.Text.Length + 3
                Else
                    txtPostByLocTAS.MaxLength = 5
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Re-reads the flag from the TAS text on every change and raises cAreFieldsChanged.
    ''' </summary>
    Private Sub txtPostByLocTAS_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.TextChanged
        If txtPostByLocTAS.Text.Length <= 0 Then
            txtPostByLocTAS.MaxLength = 5
        End If
        DecimalPoint = txtPostByLocTAS.Text.Contains(".")
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Rounds the TAS amount to two places and sets or clears its error message.
    ''' </summary>
    Private Sub txtPostByLocTAS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtPostByLocTAS.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtPostByLocTAS.Text, Decimal), 2)
                txtPostByLocTAS.Text = CurrencyValue
                If txtPostByLocTAS.Text.Contains(".") Then
                    txtPostByLocTAS.MaxLength = 5
                End If
            End If
            Me.ErrorProvider1.SetError(txtPostByLocTAS, "")
        Catch ex As Exception
            Me.ErrorProvider1.SetError(txtPostByLocTAS, "Postage is not valid. Please enter an amount ($0.00 - $99999.00)")
        End Try
    End Sub
    ''' <summary>
    ''' Takes the shared flag from the TAS text when it gains focus.
    ''' </summary>
    Private Sub txtPostByLocTAS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostByLocTAS.GotFocus
        txtPostByLocTAS.SelectAll()
        DecimalPoint = txtPostByLocTAS.Text.Contains(".")
    End Sub
#End Region

#End Region


#Region "Auto Calculated Postage"

    ''' <summary>
    ''' Any edit to a dimension counts as a form change, like the weight and checkbox handlers
    ''' further down.
    ''' </summary>
    Private Sub txtLength_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength.TextChanged
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' The dimension boxes always pass True as the flag to RestrictTxt, independent of DecimalPoint
    ''' and of the box's own text.
    ''' </summary>
    Private Sub txtLength_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLength.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, True)
    End Sub
    Private Sub txtLength_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength.GotFocus
        txtLength.SelectAll()
    End Sub
    ''' <summary>
    ''' Rounds a numeric length to two places, e.g. "30.456" becomes 30.46; unlike the postage
    ''' boxes, no ErrorProvider message is set here. IsValidAutoCalculatedPostage later reads the
    ''' value as an Integer.
    ''' </summary>
    Private Sub txtLength_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLength.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtLength.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtLength.Text, Decimal), 2)
                txtLength.Text = CurrencyValue
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub

    Private Sub txtHeight_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.TextChanged
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Same fixed True flag as the length box.
    ''' </summary>
    Private Sub txtHeight_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHeight.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, True)
    End Sub
    Private Sub txtHeight_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.GotFocus
        txtHeight.SelectAll()
    End Sub
    ''' <summary>
    ''' Rounds the height to two places, or leaves the text as typed when it is no number.
    ''' </summary>
    Private Sub txtHeight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHeight.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtHeight.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtHeight.Text, Decimal), 2)
                txtHeight.Text = CurrencyValue
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub

    Private Sub txtWidth_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.TextChanged
        cAreFieldsChanged = True
    End Sub
    ''' <summary>
    ''' Same fixed True flag as the length box.
    ''' </summary>
    Private Sub txtWidth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWidth.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        e.Handled = RestrictTxt(KeyAsc, True)
    End Sub
    Private Sub txtWidth_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.GotFocus
        txtWidth.SelectAll()
    End Sub
    ''' <summary>
    ''' Rounds the width to two places, or leaves the text as typed when it is no number.
    ''' </summary>
    Private Sub txtWidth_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWidth.LostFocus
        Try
            Dim CurrencyValue As Decimal = 0
            If txtWidth.Text.Length > 0 Then
                CurrencyValue = Decimal.Round(CType(txtWidth.Text, Decimal), 2)
                txtWidth.Text = CurrencyValue
            End If
        Catch ex As Exception
            ' Text that is no number stays as typed; the postage check refuses it on save.
        End Try
    End Sub
    ''' <summary>
    ''' When focus leaves the weight and dimension group with a weight chosen but all three
    ''' dimensions empty, the reminder dialog is shown modally. On OK, focus goes back to the length
    ''' box; writing "*" and then "" raises TextChanged twice, which sets cAreFieldsChanged, and
    ''' leaves the box empty.
    ''' </summary>
    Private Sub gboWeightAndDimension_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles gboWeightAndDimension.Leave
        If Me.cboWeight.SelectedIndex > -1 Then
            If (txtLength.Text.Length <= 0 And txtHeight.Text.Length <= 0 And txtWidth.Text.Length <= 0) Then
                If (frmDimensionsReminder.ShowDialog = Windows.Forms.DialogResult.OK) Then
                    txtLength.Text = "*"
                    txtLength.Focus()
                    txtLength.Text = ""
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when the chosen postage type passes, otherwise an error code: 400 from the fixed
    ''' check, or 401 to 405, 408 or 409 from the auto-calculated check. None, Postage by Location,
    ''' Telephone and Free return 0 without checks, and so does any index outside 0 to 5, such as -1
    ''' with nothing selected, because no Case matches and the function keeps its default of 0.
    ''' </summary>
    Function IsValidPostage() As Integer
        Try
            Dim Ok As Integer = 0
            Select Case (cboPostageType.SelectedIndex)
                Case 0 'None
                    IsValidPostage = 0
                Case 1 ' Fixed Postage
                    Ok = IsValidFixedPostage()
                    ' Both helpers return only 0 or a positive code, so this branch passes the
                    ' helper's code through unchanged.
                    If (Ok > 0) Then
                        IsValidPostage = Ok
                    Else
                        IsValidPostage = 0
                    End If
                Case 2 ' Postage by Location
                    IsValidPostage = 0
                Case 3 ' Auto Calculate Postage
                    Ok = IsValidAutoCalculatedPostage()
                    If (Ok > 0) Then
                        IsValidPostage = Ok
                    Else
                        IsValidPostage = 0
                    End If
                Case 4 ' Telephone
                    IsValidPostage = 0
                Case 5 ' Free
                    IsValidPostage = 0
            End Select
        Catch ex As Exception
            ' Any exception, such as a dimension that fails to convert in
            ' IsValidAutoCalculatedPostage, is shown to the user and then thrown again, so the
            ' caller still sees the failure.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Postage Validation Exception")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Checks only that the box is not empty: 0 for any text, 400 for none. Whether the text is a
    ''' number is not tested here; txtFixedPostage_LostFocus reports that through its ErrorProvider
    ''' message.
    ''' </summary>
    Function IsValidFixedPostage() As Integer
        If (txtFixedPostage.Text.Length > 0) Then
            Return 0 'OK
        Else
            Return 400
        End If
    End Function


    ''' <summary>
    ''' Checks the auto-calculated inputs in a fixed order and returns the first failing code, or 0.
    ''' A weight must be chosen (401). Dimensions are optional, but once any is filled all three
    ''' must be (402); length must be the largest (408) and at most 105 (403); twice the sum of
    ''' height and width must lie between 16 and 140 (404 above, 409 below), and height and width
    ''' may not both be under 5 (409). One of the two checkboxes must be ticked (405).
    ''' </summary>
    Function IsValidAutoCalculatedPostage() As Integer
        If Me.cboWeight.SelectedIndex < 0 Then
            Return 401
        Else
            Dim lgh As String = "" ' Length
            Dim hgt As String = "" ' Height
            Dim wdt As String = "" ' Width
            ' The trimmed copies serve only the emptiness tests; the Integer conversions below
            ' read the untrimmed text.
            lgh = txtLength.Text.Trim
            hgt = txtHeight.Text.Trim
            wdt = txtWidth.Text.Trim
            If ((lgh & hgt & wdt) <> "") Then
                ' Joining with an empty string leaves the other string unchanged, so lgh & hgt
                ' equals lgh exactly when hgt is empty, and equals hgt when lgh is empty. With
                ' length "10", height "" and width "5", "10" & "" = "10", so 402 is returned.
                If (((lgh & hgt) = lgh) Or ((lgh & hgt) = hgt)) Then
                    Return 402
                End If
                ' Length is in both pairs, so an empty height or width beside a filled length is
                ' caught, and so is an empty length beside any filled dimension.
                If (((lgh & wdt) = lgh) Or ((lgh & wdt) = wdt)) Then
                    Return 402
                End If
            End If
            If ((lgh & hgt & wdt) <> "") Then
                Dim L As Integer = 0
                Dim H As Integer = 0
                Dim W As Integer = 0
                ' A value that is no number makes CType throw, and nothing here catches it;
                ' through IsValidPostage it ends in that method's message box and rethrow.
                L = CType(Me.txtLength.Text, Integer)
                H = CType(Me.txtHeight.Text, Integer)
                W = CType(Me.txtWidth.Text, Integer)
                ' Example: L=30, H=20, W=15 passes every check, since 2 × (20 + 15) = 70 lies
                ' within 16 to 140 and H is at least 5. With H=40 instead, L < H gives 408.
                If ((L < H) Or (L < W)) Then
                    Return 408
                End If
                If (L > 105) Then
                    Return 403
                End If
                ' H=40, W=31 gives 2 × 71 = 142, above 140, so 404; H=40, W=30 gives exactly 140
                ' and passes.
                If ((((H + W) * 2) > 140)) Then
                    Return 404
                End If
                ' H=3, W=4 gives 14, below 16, so 409; H=4, W=4 gives exactly 16 and passes this
                ' test, but the next one catches it because both are under 5.
                If ((((H + W) * 2) < 16)) Then
                    Return 409
                End If
                If (H < 5 And W < 5) Then
                    Return 409
                End If
            End If

            ' Runs whether or not dimensions were given, so a weight with no dimensions still
            ' needs one of the two boxes ticked.
            If (Me.chkAPRegular.Checked = False And Me.chkAPExpress.Checked = False) Then
                Return 405
            End If
            Return 0 'OK
        End If
    End Function


    ''' <summary>
    ''' Changing the weight marks the form as edited.
    ''' </summary>
    Private Sub cboWeight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboWeight.SelectedIndexChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkAPRegular_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAPRegular.CheckedChanged
        cAreFieldsChanged = True
    End Sub
    Private Sub chkAPExpress_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAPExpress.CheckedChanged
        cAreFieldsChanged = True
    End Sub

#End Region


#Region "Links"
    ''' <summary>
    ''' Each of the four link handlers in this region only shows a fixed information message; none
    ''' changes any field of the form.
    ''' </summary>
    Private Sub LinkLabel9_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel9.LinkClicked
        MsgBox("List Till Sold or Canceled By Me. Fee $0.06 will be applied.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel10_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        MsgBox("Listing will be Auto-Relisted until sold, fee of $0.06 will apply every 60 days after the free listing period.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel11_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        MsgBox("Listing will be Auto-Relisted during the free listing period only.", MsgBoxStyle.Information, "Express Lister")

    End Sub

    Private Sub LinkLabel12_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked
        MsgBox("Listing will not be Auto-Relisted.", MsgBoxStyle.Information, "Express Lister")
    End Sub

#End Region


End Class
