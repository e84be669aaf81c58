' A small stand-in for Aurigma Graphics Mill, written from this program's calls: a Bitmap on
' System.Drawing (thumbnails, JPEG saving), the JPEG encoder options and the BitmapViewer control.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Namespace Aurigma.GraphicsMill

    ''' <summary>A picture held in memory; empty until a thumbnail is loaded.</summary>
    Public Class Bitmap
        Implements IDisposable

        Friend Image As System.Drawing.Bitmap
        ' The viewer showing this bitmap, repainted when the picture changes.
        Friend Owner As Control

        Public Sub New()
        End Sub

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Image Is Nothing
            End Get
        End Property

        ''' <summary>Loads the picture at path, scaled to fit a width by height box keeping its aspect ratio.</summary>
        Public Sub LoadThumbnail(ByVal path As String, ByVal width As Integer, ByVal height As Integer)
            Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
                LoadThumbnail(fs, width, height)
            End Using
        End Sub

        ''' <summary>Loads the picture in stream, scaled to fit a width by height box keeping its aspect ratio.</summary>
        Public Sub LoadThumbnail(ByVal stream As Stream, ByVal width As Integer, ByVal height As Integer)
            ' The whole stream is read first: Image.FromStream needs a seekable stream and
            ' keeps it open for the image's lifetime.
            Dim ms As New MemoryStream()
            stream.CopyTo(ms)
            ms.Position = 0
            Using source As System.Drawing.Image = System.Drawing.Image.FromStream(ms)
                Dim scale As Double = Math.Min(width / source.Width, height / source.Height)
                Dim w As Integer = Math.Max(1, CInt(Math.Round(source.Width * scale)))
                Dim h As Integer = Math.Max(1, CInt(Math.Round(source.Height * scale)))
                ' The default 32-bit format: Mono's double-buffered painting draws no 24-bit image.
                Dim thumb As New System.Drawing.Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(thumb)
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.Clear(Color.White)
                    g.DrawImage(source, 0, 0, w, h)
                End Using
                Unload()
                Image = thumb
            End Using
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary>Frees the picture; the bitmap is empty afterwards.</summary>
        Public Sub Unload()
            If Image IsNot Nothing Then
                Image.Dispose()
                Image = Nothing
            End If
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        ''' <summary>Saves the picture to path, in the format its extension names (JPEG by default).</summary>
        Public Sub Save(ByVal path As String)
            Dim format As ImageFormat = ImageFormat.Jpeg
            Select Case IO.Path.GetExtension(path).ToLowerInvariant()
                Case ".png" : format = ImageFormat.Png
                Case ".bmp" : format = ImageFormat.Bmp
                Case ".gif" : format = ImageFormat.Gif
            End Select
            If format Is ImageFormat.Jpeg Then
                Using fs As New FileStream(path, FileMode.Create, FileAccess.Write)
                    Save(fs, New Codecs.JpegEncoderOptions(75, False))
                End Using
            Else
                Image.Save(path, format)
            End If
        End Sub

        ''' <summary>Writes the picture to stream as JPEG with the options' quality.</summary>
        Public Sub Save(ByVal stream As Stream, ByVal options As Codecs.JpegEncoderOptions)
            Dim codec As ImageCodecInfo = Nothing
            For Each c As ImageCodecInfo In ImageCodecInfo.GetImageEncoders()
                If c.FormatID = ImageFormat.Jpeg.Guid Then codec = c
            Next
            Dim params As New EncoderParameters(1)
            params.Param(0) = New EncoderParameter(Encoder.Quality, CLng(options.Quality))
            Image.Save(stream, codec, params)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Unload()
        End Sub
    End Class

End Namespace

Namespace Aurigma.GraphicsMill.Codecs

    ''' <summary>JPEG settings: quality 0 to 100, progressive or not.</summary>
    Public Class JpegEncoderOptions
        Public Sub New(ByVal quality As Integer, ByVal isProgressive As Boolean)
            Me.Quality = quality
            Me.IsProgressive = isProgressive
        End Sub

        Public Property Quality As Integer
        Public Property IsProgressive As Boolean
    End Class

End Namespace

Namespace Aurigma.GraphicsMill.WinControls

    Public Enum ZoomMode
        None
        FitBoth
    End Enum

    Public Enum ZoomQuality
        Low
        Medium
        High
    End Enum

    ''' <summary>A control that shows its Bitmap fitted to its client area.</summary>
    Public Class BitmapViewer
        Inherits Control

        Private _bitmap As New Aurigma.GraphicsMill.Bitmap()
        Private _borderStyle As Border3DStyle = Border3DStyle.Flat

        Public Sub New()
            _bitmap.Owner = Me
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or _
                     ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        ''' <summary>The picture shown. Setting it copies the picture, so the source may be unloaded afterwards.</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property Bitmap As Aurigma.GraphicsMill.Bitmap
            Get
                Return _bitmap
            End Get
            Set(ByVal value As Aurigma.GraphicsMill.Bitmap)
                Dim copy As New Aurigma.GraphicsMill.Bitmap()
                If value IsNot Nothing AndAlso Not value.IsEmpty Then
                    copy.Image = New System.Drawing.Bitmap(value.Image)
                End If
                _bitmap.Owner = Nothing
                _bitmap.Unload()
                copy.Owner = Me
                _bitmap = copy
                Invalidate()
            End Set
        End Property

        Public Property BorderStyle As Border3DStyle
            Get
                Return _borderStyle
            End Get
            Set(ByVal value As Border3DStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Property ScrollingPosition As Point
        Public Property ZoomMode As ZoomMode = ZoomMode.FitBoth
        Public Property ZoomQuality As ZoomQuality = ZoomQuality.High

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(BackColor)
            Dim area As Rectangle = ClientRectangle
            If _borderStyle <> Border3DStyle.Flat Then
                ControlPaint.DrawBorder3D(e.Graphics, area, _borderStyle)
                area.Inflate(-2, -2)
            End If
            Dim img As System.Drawing.Bitmap = _bitmap.Image
            If img Is Nothing OrElse area.Width <= 0 OrElse area.Height <= 0 Then Return
            Dim scale As Double = Math.Min(area.Width / img.Width, area.Height / img.Height)
            Dim w As Integer = CInt(img.Width * scale)
            Dim h As Integer = CInt(img.Height * scale)
            If ZoomQuality = ZoomQuality.High Then e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic
            e.Graphics.DrawImage(img, area.X + (area.Width - w) \ 2, area.Y + (area.Height - h) \ 2, w, h)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then _bitmap.Unload()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace
