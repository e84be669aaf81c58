Imports System.IO
Imports System.Net
Imports System.Text
Public Class ImageEncoder
    Public Function Encode(ByVal inputFileName As String) As String
        Dim ret As String
        Dim inFile As FileStream
        Dim binaryData() As Byte

        Try
            inFile = New FileStream(inputFileName, FileMode.Open,
            FileAccess.Read)
            ' VB array bounds are inclusive, so the array holds Length + 1 bytes. The encoded text
            ' therefore ends with one extra zero byte, which DecodeWithString drops again.
            ReDim binaryData(CInt(inFile.Length))
            Dim bytesRead As Long = inFile.Read(binaryData, 0, _
                CInt(inFile.Length))
            inFile.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' On failure the user sees a message box and the caller receives Nothing.
            Return Nothing
        End Try

        Try
            ret = Convert.ToBase64String(binaryData, 0,
            binaryData.Length)
        Catch ex As ArgumentNullException
            MsgBox("Binary data array is null.")
            Return Nothing
        End Try
        Return ret
    End Function

    Public Function EncodeURL(ByVal inputFileName As String) As String
        Dim ret As String
        Dim binaryData() As Byte
        Dim webClient As WebClient = New WebClient()
        Try
            ' The downloaded bytes get one extra zero byte, as in Encode, and any exception here
            ' returns Nothing after a message box.
            binaryData = webClient.DownloadData(inputFileName)
            ReDim Preserve binaryData(binaryData.Length)

        Catch ex As Exception
            MsgBox(ex.Message)
            Return Nothing
        Finally
            webClient.Dispose()
        End Try
        ret = ""
        Try
            ret = Convert.ToBase64String(binaryData, 0, binaryData.Length)
        Catch ex As ArgumentNullException
            MsgBox("Binary data array is null.")
            Return Nothing
        End Try
        Return ret
    End Function
    Public Sub EncodeWithString(ByVal inputFileName As String, ByVal outputFileName As String)
        Dim outStr As String
        Dim binaryData() As Byte
        Dim inFile As FileStream

        Try
            inFile = New FileStream(inputFileName, FileMode.Open, FileAccess.Read)
            ReDim binaryData(CInt(inFile.Length))
            Dim bytesRead As Long = inFile.Read(binaryData, 0, CInt(inFile.Length))
            inFile.Close()
        Catch ex As Exception
            Console.WriteLine("{0}", ex.Message)
            Return
        End Try
        Try
            ' The file content is read into an array one byte larger than the file, as in Encode.
            outStr = Convert.ToBase64String(binaryData, 0, binaryData.Length)
        Catch ex As ArgumentNullException
            Console.WriteLine("Binary data array is null.")
            Return
        End Try
        Try
            ' In this instance, I choose to use the US-ASCII encoding
            ' because my output file will use Latin codes. By comparison, 
            ' if this code were to handle asian characters, I would probably 
            ' prefer to use UTF-16, instead. 

            Dim outFile As New StreamWriter(outputFileName, False, _
                Encoding.ASCII)

            ' Base64 output contains only ASCII characters, so writing it as ASCII loses nothing.
            outFile.Write(outStr)
            outFile.Close()

        Catch ex As Exception
            Console.WriteLine("{0}", ex.Message)
            Return
        End Try
    End Sub

    ' This function decodes a text file's contents into a binary file.
    Public Sub DecodeWithString(ByVal inputFileName As String, ByVal outputFileName As String)
        Dim inStr As String
        Dim binaryData() As Byte
        Dim outFile As FileStream

        Try
            ' For this instance, I again choose to use US-ASCII encoding
            ' to read the file. I could probably read with ANSI encoding
            ' (don't forget that this code uses Latin characters only). 
            ' 
            ' If you need to change this for your environment, make sure
            ' both versions of this code agree, though, or you will be very
            ' unhappy with the results. 

            Using inFile As New StreamReader(inputFileName, _
                Encoding.ASCII)

            ' The array has one more slot than the file has characters. The string below leaves
            ' out that spare slot, so an 8-character file gives an 8-character string.
            Dim chars(CInt(inFile.BaseStream.Length)) As Char
            inFile.Read(chars, 0, CInt(inFile.BaseStream.Length))
            ' With ASCII, one file byte is one character, so BaseStream.Length equals the
            ' character count.
            inStr = New String(chars, 0, chars.Length - 1)
            End Using

        Catch ex As Exception
            Console.WriteLine("{0}", ex.Message)
            Return
        End Try
        Try
            ' Convert the file's characters into a byte array.

            binaryData = Convert.FromBase64String(inStr)

        Catch ex As ArgumentNullException
            Console.WriteLine("Base 64 string is null.")
            Return
        Catch ex As FormatException
            Console.WriteLine("Base 64 length is not 4 or is not an even multiple of 4.")
            Return
        End Try
        Try
            outFile = New FileStream(outputFileName, _
                FileMode.Create, FileAccess.Write)
            ' The last decoded byte is not written. This pairs with Encode. For example, a 3-byte
            ' file encodes from a 4-byte array, decodes back to 4 bytes, and 3 bytes are written.
            outFile.Write(binaryData, 0, binaryData.Length - 1)
            outFile.Close()
        Catch ex As Exception
            Console.WriteLine("{0}", ex.Message)
            Return
        End Try
    End Sub 'DecodeWithString


End Class
