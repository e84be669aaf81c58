' A small stand-in for the TreeViewDataAccess library, written from this program's calls: it saves
' a TreeView's nodes (Text, Name, Tag as a string, and their children) to an XML file and loads
' them back.
Imports System.Xml

Namespace TreeViewDataAccess

    Public Class TreeViewDataAccess

        Public Sub New()
        End Sub

        ''' <summary>Writes every node of treeView, nested as in the tree, to the XML file at path.</summary>
        Public Shared Sub SaveTreeViewData(ByVal treeView As TreeView, ByVal path As String)
            Dim doc As New XmlDocument()
            doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
            Dim root As XmlElement = doc.CreateElement("TreeView")
            doc.AppendChild(root)
            SaveNodes(doc, root, treeView.Nodes)
            doc.Save(path)
        End Sub

        ''' <summary>Adds the nodes stored in the XML file at path to treeView.</summary>
        Public Shared Sub LoadTreeViewData(ByVal treeView As TreeView, ByVal path As String)
            Dim doc As New XmlDocument()
            doc.Load(path)
            treeView.BeginUpdate()
            Try
                LoadNodes(doc.DocumentElement, treeView.Nodes)
            Finally
                treeView.EndUpdate()
            End Try
        End Sub

        Private Shared Sub SaveNodes(ByVal doc As XmlDocument, ByVal parent As XmlElement, ByVal nodes As TreeNodeCollection)
            For Each node As TreeNode In nodes
                Dim e As XmlElement = doc.CreateElement("Node")
                e.SetAttribute("Text", node.Text)
                e.SetAttribute("Name", node.Name)
                If node.Tag IsNot Nothing Then e.SetAttribute("Tag", node.Tag.ToString())
                parent.AppendChild(e)
                SaveNodes(doc, e, node.Nodes)
            Next
        End Sub

        Private Shared Sub LoadNodes(ByVal parent As XmlElement, ByVal nodes As TreeNodeCollection)
            For Each e As XmlElement In parent.SelectNodes("Node")
                Dim node As New TreeNode(e.GetAttribute("Text"))
                node.Name = e.GetAttribute("Name")
                If e.HasAttribute("Tag") Then node.Tag = e.GetAttribute("Tag")
                nodes.Add(node)
                LoadNodes(e, node.Nodes)
            Next
        End Sub
    End Class

End Namespace
