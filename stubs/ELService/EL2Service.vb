' Service stand-in for the marketplace's web service EL2: the service class and its data store.
' The web methods are spread over the EL2Service.*.vb files, one group each. The data lives in
' plain tab-separated files in the data folder beside the program (data\<Table>.tsv), copied
' there from seed\ the first time each is needed and rewritten by every call that changes it.
' A file's first line names the columns, "Name:Type" for any type other than String; a cell
' writes a backslash, tab, line feed and carriage return as \\, \t, \n and \r.

<WebService(Namespace:="http://tempuri.org/")>
Partial Public Class EL2Service
    Inherits WebService

    Private Shared seeded As Boolean

    ''' <summary>The folder that holds the stand-in's data files, filled from seed\ on first use.</summary>
    Public Shared ReadOnly Property DataFolder As String
        Get
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim dir As String = Path.Combine(baseDir, "data")
            If Not seeded Then
                Directory.CreateDirectory(dir)
                For Each seedFile As String In Directory.GetFiles(Path.Combine(baseDir, "seed"))
                    Dim target As String = Path.Combine(dir, Path.GetFileName(seedFile))
                    If Not File.Exists(target) Then File.Copy(seedFile, target)
                Next
                seeded = True
            End If
            Return dir
        End Get
    End Property

    ''' <summary>Reads data\name.tsv into a table with the column types its first line gives.</summary>
    Public Shared Function LoadTable(ByVal name As String) As DataTable
        Dim lines() As String = File.ReadAllLines(Path.Combine(DataFolder, name & ".tsv"), Encoding.UTF8)
        Dim dt As New DataTable(name)
        For Each head As String In lines(0).Split(ControlChars.Tab)
            Dim parts() As String = head.Split(":"c)
            dt.Columns.Add(parts(0), If(parts.Length > 1, Type.GetType("System." & parts(1), True), GetType(String)))
        Next
        For i As Integer = 1 To lines.Length - 1
            If lines(i).Length = 0 Then Continue For
            Dim cells() As String = lines(i).Split(ControlChars.Tab)
            Dim row As DataRow = dt.NewRow()
            For c As Integer = 0 To dt.Columns.Count - 1
                Dim text As String = If(c < cells.Length, Unescape(cells(c)), "")
                If dt.Columns(c).DataType Is GetType(String) Then
                    row(c) = text
                ElseIf text.Length > 0 Then
                    row(c) = Convert.ChangeType(text, dt.Columns(c).DataType, CultureInfo.InvariantCulture)
                End If
            Next
            dt.Rows.Add(row)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    ''' <summary>Writes the table back to data\TableName.tsv.</summary>
    Public Shared Sub SaveTable(ByVal dt As DataTable)
        Dim sb As New StringBuilder
        Dim cols As List(Of DataColumn) = dt.Columns.Cast(Of DataColumn).ToList()
        sb.Append(String.Join(ControlChars.Tab, cols.Select(Function(c) If(c.DataType Is GetType(String), c.ColumnName, c.ColumnName & ":" & c.DataType.Name)))).Append(ControlChars.Lf)
        For Each row As DataRow In dt.Rows
            If row.RowState = DataRowState.Deleted Then Continue For
            sb.Append(String.Join(ControlChars.Tab, cols.Select(Function(c) Escape(FormatCell(row(c)))))).Append(ControlChars.Lf)
        Next
        Dim target As String = Path.Combine(DataFolder, dt.TableName & ".tsv")
        File.WriteAllText(target & ".tmp", sb.ToString(), New UTF8Encoding(False))
        File.Copy(target & ".tmp", target, True)
        File.Delete(target & ".tmp")
    End Sub

    Private Shared Function FormatCell(ByVal value As Object) As String
        If TypeOf value Is Date Then Return CDate(value).ToString("yyyy-MM-ddTHH:mm:ss", CultureInfo.InvariantCulture)
        Return Convert.ToString(value, CultureInfo.InvariantCulture)
    End Function

    Private Shared Function Escape(ByVal s As String) As String
        Return s.Replace("\", "\\").Replace(ControlChars.Tab, "\t").Replace(ControlChars.Lf, "\n").Replace(ControlChars.Cr, "\r")
    End Function

    Private Shared Function Unescape(ByVal s As String) As String
        If Not s.Contains("\") Then Return s
        Dim sb As New StringBuilder
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "\"c AndAlso i + 1 < s.Length Then
                i += 1
                Select Case s(i)
                    Case "t"c : sb.Append(ControlChars.Tab)
                    Case "n"c : sb.Append(ControlChars.Lf)
                    Case "r"c : sb.Append(ControlChars.Cr)
                    Case Else : sb.Append(s(i))
                End Select
            Else
                sb.Append(s(i))
            End If
            i += 1
        End While
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' What every Byte() answer carries: GZip of the DataSet's XML with its inline schema, in
    ''' ASCII (other characters as character references), with no declaration and no byte-order
    ''' mark, as the client, which decodes the bytes as text, needs.
    ''' </summary>
    Public Shared Function Compress(ByVal ds As DataSet) As Byte()
        Dim xml As New MemoryStream
        Using w As XmlWriter = XmlWriter.Create(xml, New XmlWriterSettings With {.Encoding = New ASCIIEncoding(), .OmitXmlDeclaration = True})
            ds.WriteXml(w, XmlWriteMode.WriteSchema)
        End Using
        Dim zipped As New MemoryStream
        Using gz As New GZipStream(zipped, CompressionMode.Compress)
            xml.WriteTo(gz)
        End Using
        Return zipped.ToArray()
    End Function

    ''' <summary>A new DataSet holding the given tables.</summary>
    Public Shared Function AsDataSet(ByVal name As String, ByVal ParamArray tables() As DataTable) As DataSet
        Dim ds As New DataSet(name)
        For Each t As DataTable In tables
            ds.Tables.Add(t)
        Next
        Return ds
    End Function

    ''' <summary>The value of a key in Config.tsv, or Nothing.</summary>
    Public Shared Function ConfigValue(ByVal key As String) As String
        For Each row As DataRow In LoadTable("Config").Rows
            If CStr(row("KeyID")) = key Then Return CStr(row("KeyValue"))
        Next
        Return Nothing
    End Function

    ''' <summary>The row of Users.tsv with this user name (any case), or Nothing.</summary>
    Public Shared Function FindUser(ByVal userName As String) As DataRow
        For Each row As DataRow In LoadTable("Users").Rows
            If String.Equals(CStr(row("UserName")), userName, StringComparison.OrdinalIgnoreCase) Then Return row
        Next
        Return Nothing
    End Function

End Class
