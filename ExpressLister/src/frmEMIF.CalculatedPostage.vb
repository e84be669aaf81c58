Imports System.Data.OleDb
Imports Keyoti.RapidSpell
Imports System.Net.Mail

Partial Public Class frmEMIF
    Inherits System.Windows.Forms.Form

#Region "Common Functions"

    ''' <summary>
    ''' Returns 0 when the fields allow calculated postage. Otherwise it returns the code of the
    ''' first check that fails: 401 no weight, 402 dimensions partly filled, 408 length not the
    ''' longest side, 403 too long, 404 girth too large, 409 too small, 405 no parcel service
    ''' offered. If all three dimensions are blank, their checks are skipped.
    ''' </summary>
    Public Function IsValidAutoCalculatedPostage() As Integer
        'to validate controls required for auto calculated postage

        If cboWeight.SelectedIndex < 0 Then
            Return 401
        End If

        'Item Dimensions items validation start

        'If any of the Length, Height, Width is filled
        'then all of them must be filled
        Dim Length As String = ""
        Dim Height As String = ""
        Dim Width As String = ""

        Length = txtLength.Text.Trim
        Height = txtHeight.Text.Trim
        Width = txtWidth.Text.Trim

        If (Length & Height & Width) <> "" Then

            ' Joining two strings equals one of them only when the other is empty. So this catches
            ' Length or Height left blank while another dimension is filled.
            If (Length & Height) = Length Or _
                (Length & Height) = Height Then
                Return 402
            End If

            If (Length & Width) = Length Or _
               (Length & Width) = Width Then
                Return 402
            End If

        End If

        'Item Dimensions items validation end


        'ItemLength, ItemHeight,ItemWidth validation start
        If (Length & Height & Width) <> "" Then

            Dim length2 As Integer = 0
            Dim height2 As Integer = 0
            Dim width2 As Integer = 0

            ' The text converts implicitly to Integer here. A box that does not hold a number
            ' within the Integer range returns 402.
            Try
                length2 = txtLength.Text
                height2 = txtHeight.Text
                width2 = txtWidth.Text
            Catch ex As InvalidCastException
                Return 402
            Catch ex As OverflowException
                Return 402
            End Try

            ' Length must be the longest side; equal sides pass.
            If length2 < height2 Or length2 < width2 Then
                Return 408
            End If

            'max length limit
            If length2 > 105 Then
                Return 403
            End If

            'max girth limit
            If ((height2 + width2) * 2) > 140 Then
                ' Girth is twice the sum of height and width: 30 by 40 gives 140 and passes, while
                ' 31 by 40 gives 142 and fails.
                Return 404

            End If

            'The girth of the item should be at least 16cm and/or the smallest side of the item should 
            'be at least 5cm. 
            If ((height2 + width2) * 2) < 16 Then
                ' For example, 3 by 4 gives a girth of 14 and fails.
                Return 409
            End If

            ' Only one of height or width has to reach 5: 4 by 6 passes, 4 by 4 fails.
            If height2 < 5 And width2 < 5 Then
                Return 409
            End If


        End If
        'ItemLength, ItemHeight,ItemWidth validation end

        'pls offer at least either regular and/or express parcel post

        If chkAPRegular.Checked = False And _
           chkAPExpress.Checked = False Then
            Return 405
        End If

        Return 0

    End Function

    ''' <summary>
    ''' Builds the item's shipping fields as strings for the selected postage type. Both handled
    ''' types return 16 entries in the same order: weight, length, height, width, regular flag, "0",
    ''' express flag, "0", then the states ACT, VIC, NSW, QLD, WA, NT, SA, TAS. Any other selection
    ''' returns an empty array.
    ''' </summary>
    Public Function GetItemDetails() As String()
        'Selling Post-By-Location
        'item-weight,item length,item height,item width,item offer parcel regular,
        'item offer parcel express,item postable to act,item postable to vic

        'Selling Post-By-Weight
        'item weight,item length,item height,item width,item offer parcel regular,
        'item offer parcel express

        Dim lstItemDetails As New List(Of String)

        Dim weight As Integer = 0

        'We do this to ensure that province is set to no value
        'if the selling type is not Post By Location
        Select Case cboPostageType.SelectedIndex

            ' Post-By-Location carries no weight, dimensions or parcel offers. Each state box
            ' passes its text through as entered, spaces included, and an empty box becomes "0".
            Case 2 'Post-By-Location
                lstItemDetails.Add("0") ' item-weight
                lstItemDetails.Add("0") ' item length default value
                lstItemDetails.Add("0") ' item height default value
                lstItemDetails.Add("0") ' item width default value
                lstItemDetails.Add("N") ' item offer parcel regular
                lstItemDetails.Add("0")
                lstItemDetails.Add("N") ' item offer parcel express
                lstItemDetails.Add("0")

                If txtPostByLocACT.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocACT.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocVIC.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocVIC.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocNSW.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocNSW.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocQLD.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocQLD.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocWA.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocWA.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocNT.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocNT.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocSA.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocSA.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                If txtPostByLocTAS.Text.Length > 0 Then
                    lstItemDetails.Add(txtPostByLocTAS.Text)
                Else
                    lstItemDetails.Add("0")
                End If

                Return lstItemDetails.ToArray

            Case 3 'Post-By-Weight

                ' Index 0 gives 250 and index 1 gives 500. From index 2 the value is (index - 1) *
                ' 1000, so index 21 gives 20000. No selection, or an index past 21, leaves 0.
                Select Case cboWeight.SelectedIndex
                    Case 0
                        weight = 250

                    Case 1
                        weight = 500

                    Case 2
                        weight = 1000

                    Case 3
                        weight = 2000

                    Case 4
                        weight = 3000

                    Case 5
                        weight = 4000

                    Case 6
                        weight = 5000

                    Case 7
                        weight = 6000

                    Case 8
                        weight = 7000

                    Case 9
                        weight = 8000

                    Case 10
                        weight = 9000

                    Case 11
                        weight = 10000

                    Case 12
                        weight = 11000

                    Case 13
                        weight = 12000

                    Case 14
                        weight = 13000

                    Case 15
                        weight = 14000

                    Case 16
                        weight = 15000

                    Case 17
                        weight = 16000

                    Case 18
                        weight = 17000

                    Case 19
                        weight = 18000

                    Case 20
                        weight = 19000

                    Case 21
                        weight = 20000

                End Select
                lstItemDetails.Add(CType(weight, String)) ' Item Weight
                lstItemDetails.Add(txtLength.Text)
                lstItemDetails.Add(txtHeight.Text)
                lstItemDetails.Add(txtWidth.Text)

                If chkAPRegular.Checked = True Then
                    lstItemDetails.Add("Y") 'item offer parcel regular
                Else
                    lstItemDetails.Add("N") 'item offer parcel regular
                End If

                lstItemDetails.Add("0")

                If chkAPExpress.Checked = True Then
                    lstItemDetails.Add("Y") ' item offer parcel express
                Else
                    lstItemDetails.Add("N") ' item offer parcel express
                End If

                lstItemDetails.Add("0")

                ' The eight state slots are always "0" for Post-By-Weight.
                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                lstItemDetails.Add("0")

                Return lstItemDetails.ToArray

            Case Else
                Return lstItemDetails.ToArray
        End Select

    End Function

#End Region

#Region "Control Events"
    Private Sub gboWeightAndDimension_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles gboWeightAndDimension.Leave
        ' Reminds about dimensions when a weight is chosen but all three dimension boxes are
        ' empty. A box holding only spaces counts as filled here.
        If cboWeight.SelectedIndex > -1 Then
            If (txtLength.Text.Length <= 0 And txtHeight.Text.Length <= 0 And txtWidth.Text.Length <= 0) Then
                If frmDimensionsReminder.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Focus returns to the length box and leaves it empty. The brief "*" raises
                    ' its TextChanged event twice.
                    txtLength.Text = "*"
                    txtLength.Focus()
                    txtLength.Text = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three links explain the relisting choices: relist until sold with a recurring fee,
    ''' relist only during the free period, or no relisting.
    ''' </summary>
    Private Sub LinkLabel10_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel10.LinkClicked
        Dim LabelFullText As String = "Listing will be Auto-Relisted until sold, fee of $0.06 will apply every 60 days after the free listing period."
        MsgBox(LabelFullText, MsgBoxStyle.Information, "Express Lister")
    End Sub

    Private Sub LinkLabel11_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel11.LinkClicked
        Dim LabelFullText As String = "Listing will be Auto-Relisted during the free listing period only."
        MsgBox(LabelFullText, MsgBoxStyle.Information, "Express Lister")
    End Sub

    Private Sub LinkLabel12_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel12.LinkClicked
        Dim LabelFullText As String = "Listing will not be Auto-Relisted."
        MsgBox(LabelFullText, MsgBoxStyle.Information, "Express Lister")
    End Sub
#End Region

End Class
