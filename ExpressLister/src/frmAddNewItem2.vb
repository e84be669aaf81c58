' Backs the add-or-edit item listing form. On closing it clears the entered data and the three
' picture file names, disposes the category data set if one was loaded, and posts its own Dispose
' through the main form. InitData fills the category list from the main form's recent categories
' and sets the durations, defaults and button layout for new or edit mode. It then picks the
' auction/buy-now or classified view from the main form's sell format. Other methods build a
' category tree from CategoryV2.xml and write trees out as text through a writer field that
' ExportToXML and Traverse share.
Imports System.IO.IsolatedStorage
Imports System.IO
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Partial Public Class frmAddNewItem2
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtHeight As System.Windows.Forms.TextBox
    Friend WithEvents lblHeight As System.Windows.Forms.Label
    Friend WithEvents txtLength As System.Windows.Forms.TextBox
    Friend WithEvents lblLength As System.Windows.Forms.Label
    Friend WithEvents cboWeight As System.Windows.Forms.ComboBox
    Friend WithEvents lblWeight As System.Windows.Forms.Label
    Friend WithEvents gboFixedPostage As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txtFixedPostage As System.Windows.Forms.TextBox
    Friend WithEvents lblFixedPostage As System.Windows.Forms.Label

    Friend WithEvents chkLocal As System.Windows.Forms.CheckBox
    Friend WithEvents chkNational As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatewide As System.Windows.Forms.CheckBox
    Friend WithEvents chkWorldwide As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel9 As System.Windows.Forms.LinkLabel
    Friend WithEvents chkListTillSold As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdoListTillSold As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNoAutoRelist As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAutoRelist As System.Windows.Forms.RadioButton
    Friend WithEvents LinkLabel12 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel11 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel10 As System.Windows.Forms.LinkLabel

    Public Event DownloadURLImage As DownloadURLImageEventHandler

    Public Property DescFlag()
        Get
            Return cDescFlag
        End Get
        Set(ByVal value)
            cDescFlag = value
        End Set
    End Property

    ''' <summary>
    ''' Clears the form's state before it goes away; any exception is shown in a message box, so a
    ''' failure here does not stop the close.
    ''' </summary>
    Private Sub frmAddNewItem2_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ClearFormData()
            cGetPic1FileName = ""
            cGetPic2FileName = ""
            cGetPic3FileName = ""
            ' The data set is disposed only when LoadCatV2DataSet has created it.
            If Not (dsCatV2 Is Nothing) Then dsCatV2.Dispose()

            ' The main form is selected before this form is disposed. The Dispose is posted, so
            ' it runs once the dialog's modal loop has ended; Mono cannot dispose a form inside
            ' its own ShowDialog.
            frmMainForm.Select()
            frmMainForm.BeginInvoke(New MethodInvoker(AddressOf Dispose))
        Catch ex As Exception
            MsgBox("In form closing " + ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    Private Sub frmAddNewItem2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Restarts the description change counter each time the form loads.
        CountDescChange = 0
    End Sub

    Public Sub InitData()
        frmWait.Hide()
        ' The list is cleared first, so calling InitData again does not duplicate the recent
        ' categories.
        cbxCat.Items.Clear()
        Dim x As Integer
        Dim a As ArrayList
        a = frmMainForm.GetLastCat

        For x = 0 To a.Count - 1
            Dim b As Object = a(x)
            cbxCat.Items.Add(System.Convert.ToString(b))
        Next

        ' The edited item's category is selected, and added when it is not a recent one.
        If strEditCat <> "" Then
            SelectCategory(strEditCat)
        End If

        ' A new item gets the full duration list, a quantity of 1, the first duration ("3 Days")
        ' and auto relist. In edit mode the duration list is left as it is.
        If Not (EditMode) Then
            cbxDuration.Items.Clear()
            cbxDuration.Items.Add("3 Days")
            cbxDuration.Items.Add("5 Days")
            cbxDuration.Items.Add("7 Days")
            cbxDuration.Items.Add("10 Days")
            cbxDuration.Items.Add("14 Days")
            cbxDuration.Items.Add("45 Days (Classified Only)")
            cbxDuration.Items.Add("60 Days (BuyNow Only)")
            btnOKNew.Visible = True
            btnQuickFinish.Visible = False
            btnLoadTemplate.Visible = True
            ' The new-item buttons sit 91 pixels apart. In edit mode the same buttons shift left
            ' by 46 (166 to 120) to make room for QuickFinish at 393, while the second-page
            ' buttons shift right.
            btnCancel.Location = New Point(166, 487)
            btnLoadTemplate.Location = New Point(257, 487)
            btnNext.Location = New Point(348, 487)
            btnCancel2.Location = New Point(120, 487)
            btnBack.Location = New Point(211, 487)
            btnOKNew.Location = New Point(302, 487)
            btnFinish.Location = New Point(393, 487)


            txtQty.Text = "1"
            cbxDuration.SelectedIndex = 0
            rdoAutoRelist.Checked = True
        Else
            btnOKNew.Visible = False
            btnQuickFinish.Visible = True
            btnLoadTemplate.Visible = True
            btnCancel.Location = New Point(120, 487)
            btnLoadTemplate.Location = New Point(211, 487)
            btnNext.Location = New Point(302, 487)
            btnQuickFinish.Location = New Point(393, 487)

            btnCancel2.Location = New Point(166, 487)
            btnBack.Location = New Point(257, 487)
            btnFinish.Location = New Point(348, 487)
        End If
        IsImageLoaded = False
        ' Taken after SelectCategory, so the baseline is the category actually shown when the form
        ' opens.
        cPreviousCat = cbxCat.Text
        PreviousValues = New Collection
        ' A format of "AB" or empty shows the auction/buy-now view and "CA" shows the classified
        ' view. Any other value leaves the current view, and SaveDataForAB runs in every case.
        If frmMainForm.SellFormat.ToString = "AB" Or frmMainForm.SellFormat.ToString = "" Then
            ShowAuctionBuyNowView()
        End If
        If frmMainForm.SellFormat.ToString = "CA" Then
            ShowClassifiedView()
        End If
        SaveDataForAB()
    End Sub

    ''' <summary>
    ''' Loads only when no data set is held yet, so repeated calls reuse the first load. The file is
    ''' CTV2.bin in the startup folder, and the empty data set made first is replaced by whatever
    ''' ReadEncryptedXML returns.
    ''' </summary>
    Public Sub LoadCatV2DataSet()
        If dsCatV2 Is Nothing Then
            Dim strCTV2File As String = System.Windows.Forms.Application.StartupPath & "\" & "CTV2.bin"
            Dim xmlEncryption As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsCatV2 = New DataSet
            dsCatV2 = xmlEncryption.ReadEncryptedXML(strCTV2File)
        End If
    End Sub

    Public Property PreviousCat

        Get
            Return cPreviousCat
        End Get
        Set(ByVal value)
            cPreviousCat = value
        End Set

    End Property

    ''' <summary>
    ''' InitData reads this flag to choose between the new-item and edit layouts.
    ''' </summary>
    Public Property IsEditMode
        Get
            Return EditMode
        End Get
        Set(ByVal value)
            EditMode = value
        End Set
    End Property

    Public Property ItemID()
        Get
            Return ItemID_Edit
        End Get
        Set(ByVal value)
            ItemID_Edit = value
        End Set
    End Property

    Public Property EditTable()
        Get
            Return cEditTable
        End Get
        Set(ByVal value)
            cEditTable = value
        End Set
    End Property

    ''' <summary>
    ''' Depth-first search that compares against each node's Name, not its Text. A node is checked
    ''' before its subtree, so the first match in pre-order wins, and Nothing is returned when
    ''' nothing matches.
    ''' </summary>
    Public Function GetNodeByText(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        For Each t As TreeNode In tNodes
            If t.Name = s Then
                Return t
            End If
            Dim a As TreeNode
            a = GetNodeByText(t.Nodes, s)
            If a IsNot Nothing Then
                Return a
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Builds tvCatV2 from CategoryV2.xml, read relative to the current directory. A row whose
    ''' ParentNum is 0 becomes a root. Any other row is attached under the node of an earlier row
    ''' whose CatNum equals its ParentNum, so a parent must come before its children. For example,
    ''' row 5 "Books" with parent 0 gives root "5--&gt;Books" named "5", and a later row 12 with
    ''' parent 5 adds "12--&gt;Fiction" under it.
    ''' </summary>
    Public Sub ReadXMLData()
        Dim ds As DataSet = New DataSet
        Dim l_nCatLevel1 As Integer
        Dim l_sCatName1 As String
        Dim l_nCatNum1 As Integer
        Dim l_dtrow As System.Data.DataRow
        Dim l_dtrow1 As System.Data.DataRow
        Dim l_nRowIndex As Long
        Dim l_nRowIndex1 As Long
        Dim l_sCatNum As String
        Dim l_sCatName As String
        Dim l_nParentNum As Integer
        Dim l_nCatLevel As Integer
        Dim MyNode As System.Windows.Forms.TreeNode
        Dim l_nPN As Integer
        Dim l_CP As TreeNode
        Dim MyNode1 As System.Windows.Forms.TreeNode

        Try
            ds.ReadXml("CategoryV2.xml")
            For l_nRowIndex = 0 To ds.Tables(0).Rows.Count - 1
                l_dtrow = ds.Tables(0).Rows(l_nRowIndex)
                ' CInt checks that the value is numeric; a bad value throws into the Catch, which
                ' ends the load but keeps the nodes already added.
                l_sCatNum = CInt(l_dtrow("catnum").ToString)
                l_nParentNum = CInt(l_dtrow("ParentNum").ToString)
                l_sCatName = l_dtrow("CatName").ToString
                If l_nParentNum = 0 Then

                    MyNode = New TreeNode(l_sCatNum + "-->" + l_sCatName)
                    MyNode.Name = l_sCatNum
                    tvCatV2.Nodes.Add(MyNode)

                Else
                    'Check for Parent and create node as a child
                    l_nPN = CInt(l_dtrow("ParentNum").ToString)
                    l_nCatLevel1 = CInt(l_dtrow("CatLevel").ToString)
                    l_nCatNum1 = CInt(l_dtrow("CatNum").ToString)
                    l_sCatName1 = l_dtrow("CatName").ToString
                    ' Only rows before the current one are scanned. If no earlier row matches, the
                    ' child is not added.
                    For l_nRowIndex1 = 0 To l_nRowIndex - 1
                        l_dtrow1 = ds.Tables(0).Rows(l_nRowIndex1)
                        l_nParentNum = CInt(l_dtrow1("CatNum").ToString)
                        l_sCatName = l_dtrow1("CatName").ToString
                        If l_nPN = l_nParentNum Then
                            ' The integer parent number is converted to a string and matched
                            ' against node Names set from CatNum.
                            l_CP = GetNodeByText(tvCatV2.Nodes, l_nParentNum)
                            MyNode1 = New TreeNode(l_nCatNum1 & "-->" & l_sCatName1)
                            MyNode1.Name = l_nCatNum1
                            l_CP.Nodes.Add(MyNode1)
                            Exit For
                        End If
                    Next
                End If
            Next


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the file in UTF-8 and writes an opening element only for the first top-level
    ''' node. The writer is the shared field, so a Traverse-style walk writes into the same stream
    ''' before it is closed.
    ''' </summary>
    Public Sub ExportToXML(ByVal aTree As TreeView, ByVal filename As String)

        Try
            strWriter = New IO.StreamWriter(filename, False, System.Text.Encoding.UTF8)
            strWriter.WriteLine("<?xml version=" + """1.0""" + " " + "encoding=" + """utf-8""" + " " + "?>")
            Dim myEnum As IEnumerator = aTree.Nodes.GetEnumerator
            If myEnum.MoveNext Then
                Dim a As TreeNode = CType(myEnum.Current, TreeNode)
                strWriter.WriteLine("<n" + a.Name + ">")

                Traverse2(a)
            End If


            strWriter.Close()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Express Lister")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the children of aNode to the shared writer. A leaf writes its stripped text bare. A
    ''' node with children writes an opening tag and is walked recursively. After the last child,
    ''' the closing tag named after aNode's own stripped text and a line break are written.
    ''' </summary>
    Public Sub Traverse(ByVal aNode As TreeNode)
        Dim myEnum As IEnumerator = aNode.Nodes.GetEnumerator
        Dim eName As String
        eName = GetRidOf(aNode.Text, ">")
        While myEnum.MoveNext
            Dim t As TreeNode = CType(myEnum.Current, TreeNode)
            If t.GetNodeCount(True) = 0 Then
                strWriter.Write(GetRidOf(t.Text, ">"))

            Else
                strWriter.Write("<" + GetRidOf(t.Text, ">") + ">")

            End If
            If t.GetNodeCount(True) > 0 Then
                Traverse(t)
            End If
        End While

        strWriter.Write("</" + eName + ">")
        strWriter.WriteLine("")
    End Sub

    ''' <summary>
    ''' Removes the text up to and including the first match of pattern, and returns "" when there
    ''' is none. Traced: "5--&gt;Books" with "&gt;" finds position 4 and takes the prefix "5--&gt;".
    ''' Replace then drops every occurrence of that prefix, giving "Books".
    ''' </summary>
    Public Function GetRidOf(ByVal source As String, ByVal pattern As String) As String
        Dim newName As String
        Dim loc As Integer
        Dim Count As Integer
        Count = pattern.Length
        ' InStr here ignores case, while Replace below uses its default binary comparison.
        loc = InStr(source, pattern, CompareMethod.Text)
        If loc > 0 Then
            newName = Mid(source, 1, loc)

            Dim newSource As String = Replace(source, newName, "")

            Return newSource
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' Serializes the whole tvCatV2 node collection with XmlSerializer into "treeview.nodes" in the
    ''' current directory. Any error is shown in a message box.
    ''' </summary>
    Public Sub ExportToXML2()
        Try
            Dim myTNColl As TreeNodeCollection = _
           tvCatV2.Nodes
            Dim myWriter As System.IO.StreamWriter
            Dim mySerializer As New System.Xml.Serialization.XmlSerializer _
           (GetType(TreeNodeCollection))
            myWriter = New System.IO.StreamWriter _
           ("treeview.nodes")
            mySerializer.Serialize(myWriter, myTNColl)
            myWriter.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
