Partial Public Class frmMainForm
    Inherits System.Windows.Forms.Form


        Public Function Compress(ByVal data As Byte()) As Byte()
            Try

                Dim compressedStream As New System.IO.MemoryStream()                            'create a stream go get the bytes  
                Dim zipStream As System.IO.Stream = Nothing                                     'define a zipstream

                ' Passing True leaves compressedStream open after zipStream closes, so it can
                ' still be read.
                zipStream = New System.IO.Compression.GZipStream(compressedStream, System.IO.Compression.CompressionMode.Compress, True)    'put the stream into a zip container
                zipStream.Write(data, 0, data.Length)                                           'write the gzip data into the empty vaiable
                ' Closing writes out the last compressed block and the gzip footer, so it must
                ' come before reading the buffer.
                zipStream.Close()

                compressedStream.Position = 0

                ' VB array bounds are upper indexes, so Length - 1 gives Length bytes.
                Dim compressedData As Byte() = New Byte(CInt(compressedStream.Length - 1)) {}   'create a variable to hold the new zip stream
                compressedStream.Read(compressedData, 0, CInt(compressedStream.Length))         'read in the new data
                Return compressedData                                                           'return it

            Catch exception As Exception
                ' A null data array also ends up here.
                Return Nothing                                                                  'some kind of error occured, return nothing
            End Try
        End Function


End Class
