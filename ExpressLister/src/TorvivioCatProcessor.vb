Imports System.Xml
''' <summary>
''' Works on a TreeView whose node Tags hold category IDs as strings, and reads or writes catMap.xml
''' and UserCat.xml in the application's startup folder.
''' </summary>
Public Class TorvivioCatProcessor

    ''' <summary>
    ''' Walks from the matching node up to the root, prepending each parent. E.g. Root &gt; Child
    ''' with tag 5 gives "Child &gt;&gt; ", then "Root &gt;&gt; Child &gt;&gt; ", trimmed to "Root
    ''' &gt;&gt; Child". An unknown ID leaves node as Nothing and throws.
    ''' </summary>
    Public Function GetCatTree(ByVal tree As TreeView, ByVal iCatId As Integer) As String
        Dim GTree As String
        Dim node As TreeNode = GetNodeByTag(tree.Nodes, iCatId.ToString)
        GTree = node.Text & " >> "
        While (node.Parent IsNot Nothing)
            GTree = node.Parent.Text & " >> " & GTree
            node = node.Parent
        End While

        ' Trim drops the final space, so the three characters read from the trimmed string end at
        ' its new end and are " >>"; the untrimmed string is then cut by four to remove " >> ".
        If GTree.Trim.Substring(GTree.Length - 4, 3).Equals(" >>") Then
            GTree = GTree.Substring(0, GTree.Length - 4)
        End If

        Return GTree
    End Function
    ''' <summary>
    ''' Depth-first, parent before its children and earlier siblings' whole subtrees before later
    ''' siblings, so the first match in that order wins. It returns Nothing when no Tag equals s.
    ''' </summary>
    Public Function GetNodeByTag(ByVal tNodes As TreeNodeCollection, ByVal s As String) As TreeNode
        For Each node As TreeNode In tNodes
            If CType(node.Tag, String) = s Then
                Return node
            End If
            Dim mnode As TreeNode = GetNodeByTag(node.Nodes, s)
            If (Not mnode Is Nothing) Then
                Return mnode
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' True when the tagged node has no children (a leaf). An unknown tag makes node Nothing and
    ''' throws.
    ''' </summary>
    Public Function IsChild(ByVal tree As TreeView, ByVal sTag As String) As Boolean
        Dim node As TreeNode = GetNodeByTag(tree.Nodes, sTag)
        If node.Nodes.Count = 0 Then
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Every CatMap record whose first child equals iEbayID gets children 2 to 4 set to the new ID,
    ''' tree and "Done". The loop does not stop at the first match, and the file is saved even when
    ''' nothing matched.
    ''' </summary>
    Public Function UpdateXMlData(ByVal iEbayID As Integer, ByVal iTorvivioID As Integer, ByVal sTorvivioTree As String) As Boolean

        Try
            Dim Doc As New XmlDocument
            Dim Node As XmlNode
            Dim X As XmlNodeList
            Doc = New XmlDocument
            Doc.Load(Application.StartupPath & "\catMap.xml")
            X = Doc.SelectNodes("/NewDataSet/CatMap")
            For Each Node In X
                ' Fields are found by position, not element name. A non-numeric ID, or a record
                ' with fewer than five children, throws and returns False before anything is
                ' saved.
                If CType(Node.ChildNodes.Item(0).InnerText, Double) = iEbayID Then
                    Node.ChildNodes(2).InnerText = CStr(iTorvivioID)
                    Node.ChildNodes(3).InnerText = sTorvivioTree
                    Node.ChildNodes(4).InnerText = "Done"
                End If
            Next
            Doc.Save(Application.StartupPath & "\catMap.xml")
        Catch ex As Exception
            Return False
        End Try
        Return True


    End Function

    ''' <summary>
    ''' Writes a fresh UserCat.xml with one UserCats record, replacing any existing file. The child
    ''' order EbayCatID, EbayCatTree, TorvivioCatID, TorvivioCatTree is what InsertUserCatData's
    ''' positional indexes rely on.
    ''' </summary>
    Public Function CreateCustermizedCat(ByVal iEbayId As Integer, ByVal iTorvivioID As Integer, ByVal sEbayTree As String, ByVal sTorvivioTree As String) As Boolean
        Try

            Dim Doc As New XmlDocument()
            Dim Declaration As XmlDeclaration = Doc.CreateXmlDeclaration("1.0", Nothing, Nothing)
            Doc.AppendChild(Declaration)
            Dim rootnode As XmlElement = Doc.CreateElement("CatRoot")
            Doc.AppendChild(rootnode)
            Dim itemNode As XmlElement = Doc.CreateElement("UserCats")
            rootnode.AppendChild(itemNode)
            Dim detailNode As XmlElement = Doc.CreateElement("EbayCatID")
            detailNode.InnerText = CStr(iEbayId)
            itemNode.AppendChild(detailNode)
            detailNode = Doc.CreateElement("EbayCatTree")
            detailNode.InnerText = sEbayTree
            itemNode.AppendChild(detailNode)
            detailNode = Doc.CreateElement("TorvivioCatID")
            detailNode.InnerText = CStr(iTorvivioID)
            itemNode.AppendChild(detailNode)
            detailNode = Doc.CreateElement("TorvivioCatTree")
            detailNode.InnerText = sTorvivioTree
            itemNode.AppendChild(detailNode)
            Doc.Save(Application.StartupPath & "\UserCat.xml")
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' File existence alone picks between updating the file and creating it.
    ''' </summary>
    Public Function SaveUserCat(ByVal iEbayId As Integer, ByVal iTorvivioID As Integer, ByVal sEbayTree As String, ByVal sTorvivioTree As String) As Boolean

        If IO.File.Exists(Application.StartupPath & "\UserCat.xml") Then
            Return InsertUserCatData(iEbayId, iTorvivioID, sEbayTree, sTorvivioTree)
        Else
            Return CreateCustermizedCat(iEbayId, iTorvivioID, sEbayTree, sTorvivioTree)
        End If
    End Function
    ''' <summary>
    ''' Updates the first UserCats record whose ID matches and stops there; if none matches, it
    ''' appends a new record with the same four children in the same order. Any load, parse or save
    ''' error returns False.
    ''' </summary>
    Private Function InsertUserCatData(ByVal iEbayId As Integer, ByVal iTorvivioID As Integer, ByVal sEbayTree As String, ByVal sTorvivioTree As String) As Boolean

        Try
            Dim Doc As New XmlDocument()
            Dim IsSaved As Boolean
            IsSaved = False
            Doc = New XmlDocument()
            Doc.Load(Application.StartupPath & "\UserCat.xml")
            Dim rootNode As XmlNode = Doc.DocumentElement
            Dim X As XmlNodeList
            Dim Node As XmlNode
            X = Doc.SelectNodes("/CatRoot/UserCats")
            For Each Node In X
                If (CType(Node.ChildNodes.Item(0).InnerText, Double) = iEbayId) Then
                    Node.ChildNodes(1).InnerText = sEbayTree
                    Node.ChildNodes(2).InnerText = CStr(iTorvivioID)
                    Node.ChildNodes(3).InnerText = sTorvivioTree
                    IsSaved = True
                    Exit For
                Else
                    ' This only runs on non-matches before any match, because a match exits the
                    ' loop; so IsSaved ends True only when some record matched.
                    IsSaved = False
                End If
            Next
            If (Not IsSaved) Then
                Dim itemNode As XmlElement = Doc.CreateElement("UserCats")
                ' The new record goes under whatever the document root is, not a looked-up CatRoot
                ' element.
                rootNode.AppendChild(itemNode)
                Dim detailNode As XmlElement = Doc.CreateElement("EbayCatID")
                detailNode.InnerText = CStr(iEbayId)
                itemNode.AppendChild(detailNode)
                detailNode = Doc.CreateElement("EbayCatTree")
                detailNode.InnerText = sEbayTree
                itemNode.AppendChild(detailNode)
                detailNode = Doc.CreateElement("TorvivioCatID")
                detailNode.InnerText = CStr(iTorvivioID)
                itemNode.AppendChild(detailNode)
                detailNode = Doc.CreateElement("TorvivioCatTree")
                detailNode.InnerText = sTorvivioTree
                itemNode.AppendChild(detailNode)

            End If

            Doc.Save(Application.StartupPath & "\UserCat.xml")
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

End Class
