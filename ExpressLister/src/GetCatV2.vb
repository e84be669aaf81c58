' Loads category records from the CTV2.bin file beside the executable through XMLEncryptor and
' turns them into a TreeView hierarchy. ReadXMLData uses every record, while ReadClassifiedCat
' first keeps only records whose IsClassified is "Y" and then builds the tree the same way. In
' both, a record with ParentNum 0 becomes a root node, and any other record goes under the node
' whose Name equals its ParentNum, which GetNodeByText finds. Nodes are appended to the passed
' TreeView without clearing it, so a second call adds the tree again. Option Strict Off lets the
' integer category numbers pass as node names and search keys.
Option Strict Off
Imports System.Windows.Forms
Imports System.Data
Imports System.Diagnostics

Public Class GetCatV2
    ''' <summary>
    ''' Searches depth-first in pre-order, so a node is tested before its children and the first
    ''' match wins. It compares Name, not the displayed Text, and returns Nothing when no node in
    ''' the whole subtree matches.
    ''' </summary>
    Public Function GetNodeByText(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        For Each node As TreeNode In tNodes
            If node.Name = s Then
                Return node
            End If

            Dim res As TreeNode = GetNodeByText(node.Nodes, s)
            If res IsNot Nothing Then
                Return res
            End If
        Next
        Return Nothing
    End Function

    ' This function will read XML data..
    Public Sub ReadXMLData(ByRef tvCatV2 As TreeView)
        Dim dsData As New DataSet
        Dim iCatNum, iCatLevel, iParent, iParentNode As Integer
        Dim catName, sName, sCatName As String
        Dim rowParent, rowChild As DataRow
        Dim drOrderNum, childOrderNum As Long
        Try
            Dim startUpPath As String = Application.StartupPath & "\CTV2.bin"
            Dim xme As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsData = xme.ReadEncryptedXML(startUpPath)
            Dim tn As TreeNode
            Dim ftn As TreeNode
            ' Now process each record and add into the treeview...
            For drOrderNum = 0 To dsData.Tables(0).Rows.Count - 1
                ' Rows are handled in table order, so a parent must come before its children. A
                ' child whose parent row comes later, is missing or was not placed is skipped with
                ' no message.
                rowParent = dsData.Tables(0).Rows(drOrderNum)
                ' Passing CatNum through Integer normalises the key, so a CatNum of "007" becomes
                ' the name "7". That matches the integer that children later search with.
                sName = CType(rowParent("catnum").ToString, Integer)
                iParentNode = CType(rowParent("ParentNum").ToString, Integer)
                catName = rowParent("CatName").ToString
                If iParentNode = 0 Then
                    tn = New TreeNode(catName)
                    tn.Name = sName
                    tn.Tag = sName
                    tvCatV2.Nodes.Add(tn)
                Else
                    ' Fetch the parent of the current row..."
                    iParent = CType(rowParent("ParentNum").ToString, Integer)
                    iCatLevel = CType(rowParent("CatLevel").ToString, Integer)
                    iCatNum = CType(rowParent("CatNum").ToString, Integer)
                    sCatName = rowParent("CatName").ToString
                    ' Only earlier rows are scanned for one whose CatNum equals this row's
                    ' ParentNum. If that row has no node in the tree, the scan goes on to any
                    ' later row with the same CatNum before giving up.
                    For childOrderNum = 0 To drOrderNum - 1
                        rowChild = dsData.Tables(0).Rows(childOrderNum)
                        iParentNode = CType(rowChild("CatNum").ToString, Integer)
                        catName = rowChild("CatName").ToString
                        If iParent = iParentNode Then
                            ' The integer parent number is converted to the string key here, so 12
                            ' searches for a node named "12".
                            ftn = GetNodeByText(tvCatV2.Nodes, iParentNode)
                            If ftn Is Nothing = False Then
                                tn = New TreeNode(sCatName)
                                tn.Name = iCatNum
                                tn.Tag = CStr(iCatNum)
                                ftn.Nodes.Add(tn)
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            ' Any failure, such as a missing file or a non-numeric CatNum, shows the message and
            ' stops the load. Nodes already added stay in the tree.
            MsgBox(ex.Message)
        End Try
    End Sub

    'This function will read classified data...only means list of cats which has classified value=Y
    Public Sub ReadClassifiedCat(ByRef tvCatV2 As TreeView)
        Dim dsData As New DataSet
        Dim iCatNum, iCatLevel, iParent, iParentNode As Integer
        Dim catName, sName, sCatName As String
        Dim rowParent, rowChild As DataRow
        Dim drOrderNum, childOrderNum As Long
        Dim drFinal As DataRow
        Dim drNumOfRows As DataTable
        Try
            Dim startUpPath As String = Application.StartupPath & "\CTV2.bin"
            Dim xme As New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            dsData = xme.ReadEncryptedXML(startUpPath)
            ' Take the copy of number of rows table and reset it..."
            drNumOfRows = dsData.Tables(0).Copy
            drNumOfRows.Rows.Clear()
            ' Process the datatable and get the classified value = Y ==> only used afterwards for displaying them...
            For Each dr As DataRow In dsData.Tables(0).Rows
                ' A DBNull IsClassified makes this cast throw, which ends the whole load through
                ' the catch below.
                If CType(dr("IsClassified"), String) = "Y" Then
                    drFinal = drNumOfRows.NewRow
                    drFinal("CategoryV2ID") = dr("CategoryV2ID")
                    drFinal("CatNum") = dr("CatNum")
                    drFinal("CatID") = dr("CatID")
                    drFinal("CatName") = dr("CatName")
                    drFinal("ParentNum") = dr("ParentNum")
                    drFinal("IsParent") = dr("IsParent")
                    drFinal("CatLevel") = dr("CatLevel")
                    drFinal("CatTree") = dr("CatTree")
                    drFinal("CatKeywords") = dr("CatKeywords")
                    drFinal("NoOfItems") = dr("NoOfItems")
                    drFinal("Sorting") = dr("Sorting")
                    drFinal("Active") = dr("Active")
                    drFinal("IsBuyNow") = dr("IsBuyNow")
                    drFinal("IsClassified") = dr("IsClassified")
                    drFinal("AvgPostage") = dr("AvgPostage")
                    drNumOfRows.Rows.Add(drFinal)
                End If
            Next
            ' Swapping the filtered table in as table 0 lets the tree-building loop below run
            ' unchanged on classified rows only. A classified category whose parent is not
            ' classified gets no node, and neither do its descendants.
            dsData.Tables.RemoveAt(0)
            dsData.Tables.Add(drNumOfRows)
            Dim tn As TreeNode
            Dim ftn As TreeNode
            ' Now process each record and add into the treeview...
            For drOrderNum = 0 To dsData.Tables(0).Rows.Count - 1
                rowParent = dsData.Tables(0).Rows(drOrderNum)
                sName = CType(rowParent("catnum").ToString, Integer)
                iParentNode = CType(rowParent("ParentNum").ToString, Integer)
                catName = rowParent("CatName").ToString
                If iParentNode = 0 Then
                    tn = New TreeNode(catName)
                    tn.Name = sName
                    tn.Tag = sName
                    tvCatV2.Nodes.Add(tn)
                Else
                    ' Fetch the parent of the current row..."
                    iParent = CType(rowParent("ParentNum").ToString, Integer)
                    iCatLevel = CType(rowParent("CatLevel").ToString, Integer)
                    iCatNum = CType(rowParent("CatNum").ToString, Integer)
                    sCatName = rowParent("CatName").ToString
                    For childOrderNum = 0 To drOrderNum - 1
                        rowChild = dsData.Tables(0).Rows(childOrderNum)
                        iParentNode = CType(rowChild("CatNum").ToString, Integer)
                        catName = rowChild("CatName").ToString
                        If iParent = iParentNode Then
                            ftn = GetNodeByText(tvCatV2.Nodes, iParentNode)
                            If ftn Is Nothing = False Then
                                tn = New TreeNode(sCatName)
                                tn.Name = iCatNum
                                tn.Tag = CStr(iCatNum)
                                ftn.Nodes.Add(tn)
                                Exit For
                            End If
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
