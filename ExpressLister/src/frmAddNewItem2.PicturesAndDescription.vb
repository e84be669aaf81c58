' Manages the three picture slots and the per-user description records behind the add-item form.
' Each slot pairs a viewer, a matching "b" viewer and a stored file name; the delete links clear
' all three, swap the slot's link labels and mark the form as changed. GetPicCount counts the
' slots that hold both a bitmap and a file name, while ShiftImages moves loaded pictures down so
' they fill the lowest slots first. HasDesc and SyncDesc both read the current user's Details.xml
' under the application's startup folder, and SyncDesc writes it back without the matching rows.
Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Sets field captions, postage and payment options and the group boxes back to black; it
    ''' changes only colours and never touches values.
    ''' </summary>
    Public Sub ChangeForeColor()

        lblTitle.ForeColor = Color.Black
        lblCat.ForeColor = Color.Black
        lblStartPrice.ForeColor = Color.Black
        lblBuyNow.ForeColor = Color.Black
        lblBidIncre.ForeColor = Color.Black
        lblQty.ForeColor = Color.Black
        lblDuration.ForeColor = Color.Black
        lblPostage.ForeColor = Color.Black
        chkFreePostage.ForeColor = Color.Black
        gboPostToLoc.ForeColor = Color.Black
        gboPayMethods.ForeColor = Color.Black
        lblPostIns.ForeColor = Color.Black
        lblPaymentIns.ForeColor = Color.Black
        lblFixedPostage.ForeColor = Color.Black
        lblWeight.ForeColor = Color.Black
        lblLength.ForeColor = Color.Black
        lblHeight.ForeColor = Color.Black
        lblWidth.ForeColor = Color.Black
        chkAPRegular.ForeColor = Color.Black
        chkAPExpress.ForeColor = Color.Black

    End Sub


    Private Sub lblDelPic1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDelPic1.LinkClicked
        Try
            ' The change flag is set before the check, so clicking the link marks the form changed
            ' even when the slot is already empty.
            cAreFieldsChanged = True

            If BitmapViewer1.Bitmap.IsEmpty = False Then
                BitmapViewer1.Bitmap.Unload()
                ' Both viewers of the pair are unloaded to keep them in step, and the file name is
                ' cleared so GetPicCount stops counting this slot.
                BitmapViewer1b.Bitmap.Unload()
                cGetPic1FileName = ""
                ' The add label reappears and the delete link hides, so each slot shows only the
                ' action that fits its state.
                lblPic1.Visible = True
                lblDelPic1.Visible = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as slot 1, applied to slot 2's viewers, file name and labels.
    ''' </summary>
    Private Sub lblDelPic2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDelPic2.LinkClicked
        Try
            cAreFieldsChanged = True

            If BitmapViewer2.Bitmap.IsEmpty = False Then
                BitmapViewer2.Bitmap.Unload()
                BitmapViewer2b.Bitmap.Unload()
                cGetPic2FileName = ""
                lblPic2.Visible = True
                lblDelPic2.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as slot 1, applied to slot 3's viewers, file name and labels.
    ''' </summary>
    Private Sub lblDelPic3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDelPic3.LinkClicked
        Try
            cAreFieldsChanged = True

            If BitmapViewer3.Bitmap.IsEmpty = False Then
                BitmapViewer3.Bitmap.Unload()
                BitmapViewer3b.Bitmap.Unload()
                cGetPic3FileName = ""
                lblPic3.Visible = True
                lblDelPic3.Visible = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub


    Private Sub chkFreePostage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFreePostage.CheckedChanged
        ' Checking free postage clears the postage amount, while unchecking leaves the box as it
        ' is; the change flag is set either way.
        If chkFreePostage.Checked = True Then txtPostage.Text = ""
        cAreFieldsChanged = True
    End Sub


    Private Function GetPicCount() As Integer
        Dim cPicCount As Integer

        cPicCount = 0

        ' A slot counts only if it has both a loaded bitmap and a non-empty file name. For
        ' example, slot 1 full and named, slot 2 loaded with an empty name, and slot 3 empty gives
        ' 1.
        If BitmapViewer1.Bitmap.IsEmpty = False And (cGetPic1FileName.Length > 0) Then
            cPicCount += 1
        End If

        If BitmapViewer2.Bitmap.IsEmpty = False And (cGetPic2FileName.Length > 0) Then
            cPicCount += 1
        End If
        If BitmapViewer3.Bitmap.IsEmpty = False And (cGetPic3FileName.Length > 0) Then
            cPicCount += 1
        End If


        Return cPicCount

    End Function


    Public Sub ShiftImages()
        'Shifts any image if pic1 is empty and there's pic2 and/or pic3
        'and if pic2 is empty but pic3 is not
        If BitmapViewer1.Bitmap.IsEmpty = True Then
            ' With slots 2 and 3 full, 2 moves to 1 and 3 moves to 2, and the paired "b" viewers
            ' follow.
            If BitmapViewer2.Bitmap.IsEmpty = False And BitmapViewer3.Bitmap.IsEmpty = False Then
                BitmapViewer1.Bitmap = BitmapViewer2.Bitmap
                BitmapViewer1b.Bitmap = BitmapViewer2b.Bitmap
                BitmapViewer2.Bitmap.Unload()
                BitmapViewer2b.Bitmap.Unload()
                BitmapViewer2.Bitmap = BitmapViewer3.Bitmap
                BitmapViewer2b.Bitmap = BitmapViewer3b.Bitmap
                BitmapViewer3.Bitmap.Unload()
                BitmapViewer3b.Bitmap.Unload()

            Else
                If BitmapViewer2.Bitmap.IsEmpty = False Then
                    BitmapViewer1.Bitmap = BitmapViewer2.Bitmap
                    BitmapViewer1b.Bitmap = BitmapViewer2b.Bitmap
                    BitmapViewer2.Bitmap.Unload()
                    BitmapViewer2b.Bitmap.Unload()
                End If

                ' This branch is reached only when 2 and 3 are not both loaded, so at most one of
                ' them moves into slot 1.
                If BitmapViewer3.Bitmap.IsEmpty = False Then
                    BitmapViewer1.Bitmap = BitmapViewer3.Bitmap
                    BitmapViewer1b.Bitmap = BitmapViewer3b.Bitmap
                    BitmapViewer3.Bitmap.Unload()
                    BitmapViewer3b.Bitmap.Unload()
                End If
            End If

        ElseIf BitmapViewer2.Bitmap.IsEmpty = True And BitmapViewer3.Bitmap.IsEmpty = False Then
            BitmapViewer2.Bitmap = BitmapViewer3.Bitmap
            BitmapViewer2b.Bitmap = BitmapViewer3b.Bitmap
            BitmapViewer3.Bitmap.Unload()
            BitmapViewer3b.Bitmap.Unload()
        End If
    End Sub

    Public Function HasDesc(ByVal sItemID As String) As Boolean
        Dim sInputXML As String
        Dim sDS As DataSet
        Dim sTB As DataTable
        Dim sDR() As DataRow

        ' The file path depends on the logged-in user name, so each user has their own
        ' Details.xml.
        sInputXML = Application.StartupPath & "\UserDat\" & My.Forms.frmMainForm.Login.GetUserName & "\Details.xml"

        sDS = New DataSet
        sDS.ReadXml(sInputXML, XmlReadMode.ReadSchema)
        sTB = sDS.Tables(0)

        ' sItemID is put into the filter without quotes, so it must form a valid literal for the
        ' ItemID column. Errors from the read or the filter reach the caller, since there is no
        ' Try here.
        sDR = sTB.Select("ItemID = " & sItemID)

        sDS = Nothing

        If sDR.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


    Public Sub SyncDesc(ByVal sItemID As String)
        Dim sInputXML As String
        Dim sDS As DataSet
        Dim sTB As DataTable
        Dim sIndex As Integer
        sInputXML = Application.StartupPath & "\UserDat\" & My.Forms.frmMainForm.Login.GetUserName & "\Details.xml"

        sDS = New DataSet
        sIndex = 0

        sDS.ReadXml(sInputXML, XmlReadMode.ReadSchema)
        sTB = sDS.Tables(0)

        sIndex = 0
        ' The index moves forward only when no row is removed, because RemoveAt shifts later rows
        ' down. For example, with rows A,B,B and target B, index 1 is checked twice.
        While sIndex < sTB.Rows.Count
            If sItemID = CStr(sTB.Rows(sIndex)("ItemID")) Then
                sTB.Rows.RemoveAt(sIndex)
            Else
                sIndex += 1
            End If
        End While

        ' The schema is written back so that later ReadSchema reads keep the column types. The
        ' file is rewritten even when no row matched.
        sDS.WriteXml(sInputXML, XmlWriteMode.WriteSchema)
        sDS = Nothing

    End Sub

End Class
