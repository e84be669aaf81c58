' A category picker dialog. It loads a category tree from a table file next to the executable and
' lets the user click a leaf node. Pressing Done sends that category to the category combo box of
' whichever listing form is visible. Category strings shared between this dialog and those forms
' have the shape "number-->path", and GetCatNum cuts out the number so entries are matched by
' number only. Done first calls CheckNode, which looks the number up in a lazily loaded encrypted
' dataset to switch the add-item form between classified and auction views. SelectCat then selects
' or appends the entry and, when the save box is ticked, records it in the main form's
' recent-category list and per-user table.
Imports System.Data
Public Class frmCatV2
    Private tvda As TreeViewDataAccess.TreeViewDataAccess = New TreeViewDataAccess.TreeViewDataAccess
    ''' <summary>
    ''' Category rows with CatNum and IsClassified columns, read on first use by LoadCatV2DataSet
    ''' and reused by every CheckClassified call until the form closes and disposes them.
    ''' </summary>
    Private dsCatV2 As DataSet
    ''' <summary>
    ''' Runs on every close path, including Done and Cancel, so the wait form is hidden and the tree
    ''' is handed to the main form through GetCatV2 before the dataset is disposed.
    ''' </summary>
    Private Sub frmCatV2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If frmWait.Visible Then
                frmWait.Visible = False
            End If
            frmMainForm.GetCatV2 = Me.tvCatV2
            Me.Label1.Visible = False
            If Not dsCatV2 Is Nothing Then
                dsCatV2.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")

        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the tree from CatV2.tbl on each load and sorts it by node text. If the add-item
    ''' form is open with a category already typed or chosen, that category is preselected so the
    ''' user starts from their current choice.
    ''' </summary>
    Private Sub frmCatV2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.tvCatV2.Nodes.Clear()
            TreeViewDataAccess.TreeViewDataAccess.LoadTreeViewData(Me.tvCatV2, Application.StartupPath & "\CatV2.tbl")
            Me.tvCatV2.Sort()
            If frmAddNewItem2.Visible Then
                ' The length check avoids handing an empty string to GetCatNum, which needs the
                ' "-->" separator; text without it makes Mid raise, and the Catch below shows the
                ' message.
                If frmAddNewItem2.cbxCat.Text.Length > 0 Then
                    SelectLastCat(frmAddNewItem2.cbxCat.Text)

                End If

            End If
            If frmWait.Visible Then
                frmWait.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")

        End Try

    End Sub

    Private Sub frmCatV2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If frmWait.Visible Then
            frmWait.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Expects a full "number--&gt;path" string, not a bare number: for "1234--&gt;Books\Fiction"
    ''' it searches for the node tagged "1234". When no node matches, the selection and label stay
    ''' unchanged.
    ''' </summary>
    Public Sub SelectLastCat(ByVal sCatNum As String)
        Dim sCat As String = GetCatNum(sCatNum)
        Dim tnCheck As TreeNode = GetNodeByTag(Me.tvCatV2.Nodes, sCat)
        If tnCheck IsNot Nothing Then
            Me.tvCatV2.Select()
            Me.tvCatV2.SelectedNode = tnCheck
            ' Builds the label in the same "number-->path" shape that SelectCat later parses with
            ' GetCatNum, so the label must keep that form.
            Me.lblCat.Text = "" & tnCheck.Tag & "-->" & tnCheck.FullPath

        End If
    End Sub
    ''' <summary>
    ''' Depth-first, pre-order search: a node is tested before its children, so if tags repeat, the
    ''' first match in tree order wins. Returns Nothing when neither the collection nor anything
    ''' below it matches. Tags are compared as strings.
    ''' </summary>
    Public Function GetNodeByTag(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        For Each tn As TreeNode In tNodes
            If CStr(tn.Tag) = s Then
                Return tn
            End If
            ' Returns as soon as a descendant matches, so later siblings are not visited.
            Dim tnInterNude As TreeNode = GetNodeByTag(tn.Nodes, s)
            If tnInterNude IsNot Nothing Then
                Return tnInterNude
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Only one node is highlighted at a time because the whole tree is reset to white first. Done
    ''' is enabled only for a leaf, so SelectCat is reached from the button only with a leaf
    ''' category.
    ''' </summary>
    Private Sub tvCatV2_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvCatV2.NodeMouseClick
        ClearTreeNodeBackColor(Me.tvCatV2.Nodes)
        e.Node.BackColor = Color.LightGray
        ' FullPath joins ancestor texts with the tree's path separator; a child Fiction under
        ' Books tagged 1234 gives "1234-->Books\Fiction".
        Me.lblCat.Text = "" & CStr(e.Node.Tag) & "-->" & e.Node.FullPath
        If e.Node.Nodes.Count = 0 Then
            Me.Label1.Visible = True
            Me.btnDone.Enabled = True

        Else
            Me.Label1.Visible = False
            Me.btnDone.Enabled = False

        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If frmWait.Visible Then
            frmWait.Visible = False

        End If
        Me.Close()

    End Sub

    ''' <summary>
    ''' CheckNode returns 0 on both of its paths, so SelectCat follows whenever CheckNode does not
    ''' throw.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Dim tn As TreeNode = Me.tvCatV2.SelectedNode
        Dim iCheck As Integer = CheckNode(tn)
        If iCheck = 0 Then
            SelectCat()
        End If
    End Sub
    ''' <summary>
    ''' Recursive walk that resets each node and all its descendants, clearing the previous
    ''' highlight.
    ''' </summary>
    Public Sub ClearTreeNodeBackColor(ByVal tnc As TreeNodeCollection)

        For Each tn As TreeNode In tnc
            tn.BackColor = Color.White
            ClearTreeNodeBackColor(tn.Nodes)
        Next
    End Sub
    ''' <summary>
    ''' Returns the text before the first "--&gt;". For "1234--&gt;Books", InStr finds position 5
    ''' and Mid takes 4 characters, giving "1234". InStr is 1-based and returns 0 when the separator
    ''' is absent, which passes length -1 to Mid and raises an ArgumentException.
    ''' </summary>
    Public Function GetCatNum(ByVal s As String) As String
        Dim sCat As String = ""
        Dim iIndex As Integer = InStr(s, "-->")
        sCat = Microsoft.VisualBasic.Mid(s, 1, iIndex - 1)
        Return sCat

    End Function
    ''' <summary>
    ''' Works on the category number in lblCat, not its path text. It first checks whether that
    ''' number is already in the main form's recent list. Then, for each visible listing form, it
    ''' selects the matching combo entry, appending lblCat's text when the number is new to the
    ''' recent list and absent from the combo. Any exception is shown in a message box and leaves
    ''' this dialog open.
    ''' </summary>
    Public Sub SelectCat()
        Try
            Dim bSamecat As Boolean = False
            Dim sLastCatNo As String = ""
            Dim sThisCatNo As String = ""

            Dim iLastCat As Integer = -1
            Dim aryTxt As ArrayList = frmMainForm.GetLastCat
            Dim odTxt As Object
            ' Stops at the first recent entry with the same number; bSamecat then chooses between
            ' the append-capable branches and the select-only branches below.
            For i As Integer = 0 To aryTxt.Count - 1
                odTxt = aryTxt.Item(i)
                sLastCatNo = GetCatNum(odTxt)
                sThisCatNo = GetCatNum(Me.lblCat.Text)
                If sLastCatNo = sThisCatNo Then
                    bSamecat = True
                    iLastCat = i
                    Exit For

                End If

            Next i

            ' Ticking the save box additionally records a category that is new to the recent list,
            ' both in that list and in the user's table.
            If CBool(Me.chkSaveCat.Checked) Then ' save this category
                If Not bSamecat Then

                    If frmAddNewItem2.Visible Then

                        Dim bFindInAuctionCat As Boolean = False
                        Dim iIAC As Integer = 0
                        Dim iAucCat As String = ""
                        Dim sAucCatNo As String = ""
                        iAucCat = GetCatNum(Me.lblCat.Text)

                        ' Exit For leaves iIAC at the matching index, which the selection below
                        ' relies on. The non-empty test keeps an empty number from matching an
                        ' entry that also yields an empty number.
                        For iIAC = 0 To frmAddNewItem2.cbxCat.Items.Count - 1
                            sAucCatNo = GetCatNum(frmAddNewItem2.cbxCat.Items(iIAC).ToString)
                            If iAucCat = sAucCatNo And iAucCat <> "" Then
                                bFindInAuctionCat = True
                                Exit For

                            End If
                        Next
                        If bFindInAuctionCat Then ' select it in the cbxlist
                            frmAddNewItem2.cbxCat.SelectedIndex = iIAC
                        Else
                            ' Appending the full "number-->path" text keeps combo entries
                            ' parseable by GetCatNum on later calls.
                            frmAddNewItem2.cbxCat.Items.Add(Me.lblCat.Text)
                            frmAddNewItem2.cbxCat.SelectedIndex = frmAddNewItem2.cbxCat.Items.Count - 1

                        End If


                    End If

                    ' Same select-or-append step for the other listing form; both forms are
                    ' handled in one call when both are visible.
                    If frmEMIF.Visible Then
                        Dim bFindEbayCat As Boolean = False
                        Dim iIEC As Integer = 0
                        Dim iEbayCat As String = ""
                        Dim sEbayCat As String = ""
                        iEbayCat = GetCatNum(Me.lblCat.Text)
                        For iIEC = 0 To frmEMIF.cbxCat.Items.Count - 1
                            sEbayCat = GetCatNum(frmEMIF.cbxCat.Items(iIEC).ToString)
                            If iEbayCat = sEbayCat And iEbayCat <> "" Then
                                bFindEbayCat = True
                                Exit For

                            End If
                        Next
                        If bFindEbayCat Then
                            frmEMIF.cbxCat.SelectedIndex = iIEC
                        Else

                            frmEMIF.cbxCat.Items.Add(Me.lblCat.Text)
                            frmEMIF.cbxCat.SelectedIndex = frmEMIF.cbxCat.Items.Count - 1

                        End If




                    End If
                    ' Only reached for a number not yet in the recent list, so this dialog does
                    ' not add duplicates to it.
                    aryTxt.Add(Me.lblCat.Text)
                    frmMainForm.GetLastCat = aryTxt

                    ' The table name is built from the logged-in user name, so each user keeps
                    ' separate recent categories. If that table is missing, no row is added, but
                    ' the in-memory list above is still updated.
                    Dim dtLastCat As DataTable = frmMainForm.ItemMan.GetItemMan.Tables("tbl_LastCat_" & frmMainForm.Login.GetUserName)
                    If dtLastCat IsNot Nothing Then
                        Dim rowLastCat As DataRow = dtLastCat.NewRow
                        rowLastCat("CatName") = Me.lblCat.Text
                        dtLastCat.Rows.Add(rowLastCat)

                    End If
                Else
                    ' The number is already recent here, so an entry is only selected when the
                    ' combo already holds it; nothing is appended, and with no match the combo
                    ' selection stays as it was.
                    If frmAddNewItem2.Visible Then
                        Dim iAuc As Integer = 0
                        Dim sAucCatNo As String = ""
                        Dim sAucCatNo2 As String = ""
                        sAucCatNo = GetCatNum(Me.lblCat.Text)
                        For iAuc = 0 To frmAddNewItem2.cbxCat.Items.Count - 1
                            sAucCatNo2 = GetCatNum(frmAddNewItem2.cbxCat.Items(iAuc).ToString)
                            If sAucCatNo = sAucCatNo2 And sAucCatNo <> "" Then
                                frmAddNewItem2.cbxCat.SelectedIndex = iAuc
                                Exit For

                            End If
                        Next

                    End If

                    If frmEMIF.Visible Then
                        Dim iEbay As Integer = 0
                        Dim sEbayCat As String = ""
                        Dim sEbayCat2 As String = ""
                        sEbayCat = GetCatNum(Me.lblCat.Text)
                        For iEbay = 0 To frmEMIF.cbxCat.Items.Count - 1
                            sEbayCat2 = GetCatNum(frmEMIF.cbxCat.Items(iEbay).ToString)
                            If sEbayCat = sEbayCat2 And sEbayCat <> "" Then
                                frmEMIF.cbxCat.SelectedIndex = iEbay
                                Exit For

                            End If
                        Next
                    End If
                End If

            Else ' don't save, just select a category from the lists
                ' Without saving, a category new to the recent list is still appended to the
                ' listing form combos, but neither the recent list nor the user table changes.
                If Not bSamecat Then

                    If frmAddNewItem2.Visible Then
                        Dim bFindInAuctionCat As Boolean = False
                        Dim iIAC As Integer = 0
                        Dim iAucCat As String = ""
                        Dim sAucCatNo As String = ""
                        iAucCat = GetCatNum(Me.lblCat.Text)

                        For iIAC = 0 To frmAddNewItem2.cbxCat.Items.Count - 1
                            sAucCatNo = GetCatNum(frmAddNewItem2.cbxCat.Items(iIAC).ToString)
                            If iAucCat = sAucCatNo And iAucCat <> "" Then
                                bFindInAuctionCat = True
                                Exit For

                            End If
                        Next
                        If bFindInAuctionCat Then ' select it in the cbxlist
                            frmAddNewItem2.cbxCat.SelectedIndex = iIAC
                        Else
                            frmAddNewItem2.cbxCat.Items.Add(Me.lblCat.Text)
                            frmAddNewItem2.cbxCat.SelectedIndex = frmAddNewItem2.cbxCat.Items.Count - 1

                        End If
                    End If

                    If frmEMIF.Visible Then
                        Dim bFindEbayCat As Boolean = False
                        Dim iIEC As Integer = 0
                        Dim iEbayCat As String = ""
                        Dim sEbayCat As String = ""
                        iEbayCat = GetCatNum(Me.lblCat.Text)
                        For iIEC = 0 To frmEMIF.cbxCat.Items.Count - 1
                            sEbayCat = GetCatNum(frmEMIF.cbxCat.Items(iIEC).ToString)
                            If iEbayCat = sEbayCat And iEbayCat <> "" Then
                                bFindEbayCat = True
                                Exit For
                            End If
                        Next
                        If bFindEbayCat Then
                            frmEMIF.cbxCat.SelectedIndex = iIEC
                        Else
                            frmEMIF.cbxCat.Items.Add(Me.lblCat.Text)
                            frmEMIF.cbxCat.SelectedIndex = frmEMIF.cbxCat.Items.Count - 1
                        End If
                    End If
                Else
                    ' same cat, just select 
                    If frmAddNewItem2.Visible Then
                        Dim iAuc As Integer = 0
                        Dim sAucCatNo As String = ""
                        Dim sAucCatNo2 As String = ""
                        sAucCatNo = GetCatNum(Me.lblCat.Text)
                        For iAuc = 0 To frmAddNewItem2.cbxCat.Items.Count - 1
                            sAucCatNo2 = GetCatNum(frmAddNewItem2.cbxCat.Items(iAuc).ToString)
                            If sAucCatNo = sAucCatNo2 And sAucCatNo <> "" Then
                                frmAddNewItem2.cbxCat.SelectedIndex = iAuc
                                Exit For

                            End If
                        Next
                    End If

                    If frmEMIF.Visible Then
                        Dim iEbay As Integer = 0
                        Dim sEbayCat As String = ""
                        Dim sEbayCat2 As String = ""
                        sEbayCat = GetCatNum(Me.lblCat.Text)
                        For iEbay = 0 To frmEMIF.cbxCat.Items.Count - 1
                            sEbayCat2 = GetCatNum(frmEMIF.cbxCat.Items(iEbay).ToString)
                            If sEbayCat = sEbayCat2 And sEbayCat <> "" Then
                                frmEMIF.cbxCat.SelectedIndex = iEbay
                                Exit For

                            End If
                        Next
                    End If
                End If

            End If

            ' Focus goes back to whichever listing form is open before this dialog is disposed.
            ' The Dispose is posted, so it runs after the modal loop has ended (Mono cannot
            ' dispose a form inside its own ShowDialog).
            If frmAddNewItem2.Visible Then
                frmAddNewItem2.Select()
            End If
            If frmEMIF.Visible Then
                frmEMIF.Select()
            End If
            Me.Close()
            frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Me.Dispose))

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Repeats only the leaf test for Done and Label1; it does not change the highlight or the
    ''' label text.
    ''' </summary>
    Private Sub tvCatV2_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvCatV2.NodeMouseDoubleClick
        If e.Node.Nodes.Count = 0 Then
            Me.Label1.Visible = True
            Me.btnDone.Enabled = True

        Else
            Me.Label1.Visible = False
            Me.btnDone.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Treats the node's tag as the category number and switches the add-item form to its
    ''' classified or auction view before SelectCat fills the combos. Both branches return 0, so the
    ''' result never blocks the selection.
    ''' </summary>
    Public Function CheckNode(ByVal tn As TreeNode) As Integer

        Dim s As String = tn.Tag

        If CheckClassified(s) Then
            frmAddNewItem2.ShowClassifiedView()
            Return 0
        Else
            frmAddNewItem2.ShowAuctionBuyNowView()

            Return 0

        End If

    End Function
    ''' <summary>
    ''' Reads the encrypted category file only once per form instance; later calls return at once
    ''' because dsCatV2 is already set.
    ''' </summary>
    Public Sub LoadCatV2DataSet()
        If dsCatV2 Is Nothing Then
            Dim sFileCatV2 As String = Application.StartupPath & "\CTV2.bin"

            Dim xmlCatV2 As XMLEncryptor = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsCatV2 = New DataSet
            dsCatV2 = xmlCatV2.ReadEncryptedXML(sFileCatV2)

        End If
    End Sub

    ''' <summary>
    ''' Scans the first table for the first row whose CatNum equals catnum and treats an
    ''' IsClassified value of "Y" or "1" as classified. With no matching row the flag stays empty
    ''' and the result is False. Any exception also gives False, so the add-item form falls back to
    ''' the auction view.
    ''' </summary>
    Public Function CheckClassified(ByVal catnum As String) As Boolean
        Try
            Dim sClassfied As String = ""
            Me.LoadCatV2DataSet()
            For Each row As DataRow In dsCatV2.Tables(0).Rows
                If catnum = row("CatNum") Then
                    sClassfied = row("IsClassified")
                    Exit For
                End If

            Next
            If sClassfied = "Y" Or sClassfied = "1" Then
                Return True

            Else
                Return False

            End If
        Catch ex As Exception
            Return False

        End Try

    End Function

End Class
