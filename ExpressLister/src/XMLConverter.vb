' Pulls category data from a web service or a SQL Server table and saves it as XML with schema,
' either beside the application or in the working directory. The download functions return 0 on
' success and 1 on failure. They stage data in CTV2Temp.xml and write CTV2.bin through
' XMLEncryptor only after a length check against a size the service reports.
' DownloadCompressedCatV2 unpacks GZip bytes through Decompress, which drains the stream with
' ExtractBytesFromStream. The connection, command, adapter and DataSet fields are used only by
' GetCatLevel.
Imports System.IO
Imports System.Data.SqlClient

Public Class XMLConverter
    ''' <summary>
    ''' Set afresh on each GetCatLevel call; no other method reads them.
    ''' </summary>
    Dim objCnn As SqlConnection
    Dim objCmd As SqlCommand
    Dim da As SqlDataAdapter
    Dim ds As DataSet

    ''' <summary>
    ''' Fetches the category DataSet from the service and saves it as CategoryV2.xml in the startup
    ''' folder; the connection string argument is not read. Errors are shown in a message box
    ''' instead of being thrown.
    ''' </summary>
    Public Sub Connect(ByVal strConnString As String)
        Try
            Dim appPath As String = Application.StartupPath
            ' This local DataSet hides the ds field, so the field is left unchanged.
            Dim ds As DataSet
            Dim objws As New TorviVioWS_Stage.EL2
            ds = objws.GetCategoryFromServer2()
            ds.WriteXml(appPath + "\CategoryV2.xml", XmlWriteMode.WriteSchema)


            Dim writer As New StreamWriter(appPath + "\CategoryV2.xml")
            ds.WriteXml(writer, XmlWriteMode.WriteSchema)
            ' Immediately making our schema and data available to disk to any reader
            writer.Flush()
            ' Close the underlying file.
            writer.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the tbl_CategoryV2 rows at one CATLEVEL and saves them with schema; for level "2" the
    ''' table is named tbl_CatLevel2 and the file CatLevel2.xml. The path is relative, so the file
    ''' lands in the current working directory, not necessarily the startup folder.
    ''' </summary>
    Public Sub GetCatLevel(ByVal strConnString As String, ByVal level As String)
        Try
            objCnn = New SqlConnection
            objCnn.ConnectionString = strConnString
            objCnn.Open()

            objCmd = objCnn.CreateCommand
            objCmd.CommandText = "SELECT * FROM dbo.tbl_CategoryV2 WHERE CATLEVEL = @level"
            ' The level is passed as a query parameter, but the same text is also concatenated
            ' into the table and file names below.
            objCmd.Parameters.AddWithValue("@level", level)
            da = New SqlDataAdapter(objCmd)
            ' Create and fill the DataSet.
            ds = New DataSet
            da.Fill(ds, "tbl_CatLevel" + level)
            ds.WriteXml("CatLevel" + level + ".xml", XmlWriteMode.WriteSchema)
            Dim writer As New StreamWriter("CatLevel" + level + ".xml")
            ds.WriteXml(writer, XmlWriteMode.WriteSchema)
            ' Immediately making our schema and data available to disk to any reader
            writer.Flush()
            ' Close the underlying file.
            writer.Close()
        Catch ex As Exception
        Finally
            ' Runs on success and failure alike so the connection opened above is released;
            ' exceptions are otherwise swallowed.
            objCnn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Asks the service for a file name and returns the size of the file with that name as seen on
    ''' this machine; a missing file makes FileInfo.Length throw, which ends in a message and 0.
    ''' </summary>
    Public Function ReadFileSize() As Long
        Try
            Dim objws As New TorviVioWS_Stage.EL2
            Dim fileName As String = objws.CreateCategoryFile
            Dim fi As New FileInfo(fileName)
            Dim Length As Long = 0
            Length = fi.Length
            Return Length
        Catch ex As Exception
            MsgBox("In ReadFileSize")
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Copies the service's category XML into CTV2Temp.xml, then compares that file's byte count
    ''' with the size the service reports. Only a nonzero match, such as 5000 and 5000, writes
    ''' CTV2.bin, removes the temp file and returns 0; 5000 against 4998, or 0 against 0, returns 1
    ''' and leaves the temp file.
    ''' </summary>
    Public Function DownloadCatV2() As Integer
        Try
            ' Any earlier temp file is removed first so the length check measures only this
            ' download.
            Dim appPath As String = Application.StartupPath + "\CTV2Temp.xml"
            If System.IO.File.Exists(appPath) = True Then
                System.IO.File.Delete(appPath)
            End If

            Dim objws As New TorviVioWS_Stage.EL2
            Dim ds As New DataSet
            Dim fileSize As Long = 0
            Dim fPath As String
            fPath = objws.GetCategoryFilePath

            fileSize = objws.GetCategoryFileSize

            ds.ReadXml(fPath)
            ds.WriteXml(appPath, XmlWriteMode.WriteSchema)

            Dim writer As New StreamWriter(appPath)
            ds.WriteXml(writer, XmlWriteMode.WriteSchema)
            ' Immediately making our schema and data available to disk to any reader
            writer.Flush()
            ' Close the underlying file.
            writer.Close()

            Dim sfi As New FileInfo(appPath)
            Dim lenFile As Long = sfi.Length

            If (lenFile = fileSize) And (lenFile > 0) Then
                Dim ce As XMLEncryptor = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
                appPath = Application.StartupPath + "\CTV2.bin"
                ce.WriteEncryptedXML(ds, appPath)

                Dim delAppPath As String = Application.StartupPath + "\CTV2Temp.xml"
                If System.IO.File.Exists(delAppPath) = True Then
                    System.IO.File.Delete(delAppPath)
                End If
                Return 0
            Else
                Return 1
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Download Error")
            Return 1
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Downloads the compressed category file, checks its byte count against the size the service
    ''' reports before unpacking, and stores the data as CTV2.bin. Returns 1 for a missing payload,
    ''' a size mismatch or any exception.
    ''' </summary>
    Public Function DownloadCompressedCatV2() As Integer
        ' The main window's flag; frmMainForm on this worker thread would be that thread's own new
        ' default instance, not the window the user sees.
        Dim fMain As frmMainForm = Application.OpenForms.OfType(Of frmMainForm)().FirstOrDefault()
        Try
            Dim filePathTemp As String = Application.StartupPath + "\CTV2Temp.xml"
            If System.IO.File.Exists(filePathTemp) = True Then
                System.IO.File.Delete(filePathTemp)
            End If

            Dim objws As New TorviVioWS_Stage.EL2
            Dim result As Byte() = objws.GetCompressedCatFile
            If result Is Nothing Then
                Return 1
            End If
            Dim lendExtracted As Long = result.Length
            Dim lendFromWs As Long = 0
            lendFromWs = objws.GetCompressedCatFileSize
            If lendExtracted <> lendFromWs Then
                Return 1
            End If
            Dim decompressed As Byte() = Decompress(result)
            Dim catDs As New DataSet
            ' If Decompress returned Nothing, GetString throws and the Catch returns 1.
            catDs.ReadXml(New StringReader(System.Text.Encoding.UTF8.GetString(decompressed)))
            ' The flag is raised while the temp file and encrypted copy are being written and
            ' cleared once both are done, or on an error.
            If fMain IsNot Nothing Then fMain.IsWritingToFile = True
            catDs.WriteXml(filePathTemp, XmlWriteMode.WriteSchema)
            Dim writer As New StreamWriter(filePathTemp)
            catDs.WriteXml(writer, XmlWriteMode.WriteSchema)
            writer.Flush()
            writer.Close()

            Dim sourcePath As String = Application.StartupPath + "\CTV2Temp.xml"
            Dim ce As XMLEncryptor = New XMLEncryptor("ENCRYPTION_KEY", "ENCRYPTION_PASSWORD")
            filePathTemp = Application.StartupPath + "\CTV2.bin"
            ce.WriteEncryptedXML(catDs, filePathTemp)

            If System.IO.File.Exists(sourcePath) = True Then
                System.IO.File.Delete(sourcePath)
            End If

            If fMain IsNot Nothing Then fMain.IsWritingToFile = False
            Return 0
        Catch ex As Exception
            ' Clears the flag and removes any partly written temp file so a later call starts
            ' clean.
            If fMain IsNot Nothing Then fMain.IsWritingToFile = False
            Dim sourcePath As String = Application.StartupPath + "\CTV2Temp.xml"
            If System.IO.File.Exists(sourcePath) = True Then
                System.IO.File.Delete(sourcePath)
            End If
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Unpacks GZip data in memory, reusing the compressed length as the read block size. Returns
    ''' Nothing on any error.
    ''' </summary>
    Public Function Decompress(ByVal data As Byte()) As Byte()
        Try
            Dim compressedStream As New MemoryStream(data)
            Dim zipStream As Stream = Nothing
            zipStream = New System.IO.Compression.GZipStream(compressedStream, System.IO.Compression.CompressionMode.Decompress)
            Dim decompressByte As Byte() = ExtractBytesFromStream(zipStream, data.Length)
            Return decompressByte
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Reads a stream to its end into one array, growing it before each read. With DataBlock 100,
    ''' if reads return 100, 100 and 50, total reaches 250; the next read returns 0 and the array is
    ''' trimmed to 250 elements.
    ''' </summary>
    Public Function ExtractBytesFromStream(ByVal stream As Stream, ByVal DataBlock As Integer) As Byte()
        Try
            Dim b() As Byte
            Dim total As Integer = 0
            Dim byteRead As Integer

            Do While True
                ' VB upper bounds are inclusive, so this keeps the bytes read so far and leaves
                ' room for DataBlock more at offset total.
                ReDim Preserve b(total + DataBlock)
                byteRead = stream.Read(b, total, DataBlock)
                If byteRead = 0 Then Exit Do
                total = total + byteRead
            Loop

            ' Trims to exactly total elements; with total 0 this gives an empty array.
            ReDim Preserve b(total - 1)
            Return b
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
