' Replacement for the iTextSharp members that Form1 calls; PDFsharp does the PDF work.

Namespace iTextSharp.text

    Public Class Image
        ''' <summary>(min, max) pairs: a pixel whose colour values lie in them is left transparent.
        ''' One pair serves all three colour values, three pairs one each.</summary>
        Public Transparency As Integer()
        Friend X, Y, Scale As Single
        Private ReadOnly picture As Bitmap

        Private Sub New(ByVal picture As Bitmap)
            Me.picture = picture
            Scale = 1
        End Sub

        ''' <summary>Takes the picture as it is, not through the format's encoder: Mono's GIF encoder
        ''' keeps five bits a colour, so white would come back as 248 and miss Transparency.</summary>
        Public Shared Function GetInstance(ByVal picture As System.Drawing.Image, ByVal format As ImageFormat) As Image
            Return New Image(New Bitmap(picture))
        End Function

        ''' <summary>The lower-left corner, in points from the page's lower-left corner.</summary>
        Public Sub SetAbsolutePosition(ByVal x As Single, ByVal y As Single)
            Me.X = x
            Me.Y = y
        End Sub

        ''' <summary>At 100 one pixel covers one point.</summary>
        Public Sub ScalePercent(ByVal percent As Single)
            Scale = percent / 100
        End Sub

        Friend ReadOnly Property ScaledWidth As Single
            Get
                Return picture.Width * Scale
            End Get
        End Property

        Friend ReadOnly Property ScaledHeight As Single
            Get
                Return picture.Height * Scale
            End Get
        End Property

        ''' <summary>The picture as a PNG whose alpha channel leaves the Transparency ranges out.</summary>
        Friend Function ToXImage() As XImage
            Dim masked As New Bitmap(picture.Width, picture.Height, PixelFormat.Format32bppArgb)
            For py = 0 To picture.Height - 1
                For px = 0 To picture.Width - 1
                    Dim c = picture.GetPixel(px, py)
                    If Transparency IsNot Nothing AndAlso InRange(c.R, 0) AndAlso InRange(c.G, 1) AndAlso InRange(c.B, 2) Then
                        c = Color.Transparent
                    End If
                    masked.SetPixel(px, py, c)
                Next
            Next
            Dim png As New MemoryStream()
            masked.Save(png, ImageFormat.Png)
            masked.Dispose()
            png.Position = 0
            Return XImage.FromStream(png)
        End Function

        Private Function InRange(ByVal value As Integer, ByVal component As Integer) As Boolean
            Dim pair = 2 * (component Mod (Transparency.Length \ 2))
            Return value >= Transparency(pair) AndAlso value <= Transparency(pair + 1)
        End Function
    End Class

End Namespace

Namespace iTextSharp.text.pdf

    Public Class PdfReader
        Friend ReadOnly Document As PdfSharp.Pdf.PdfDocument

        Public Sub New(ByVal path As String)
            Document = PdfSharp.Pdf.IO.PdfReader.Open(path, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify)
        End Sub

        Public Sub Close()
            Document.Dispose()
        End Sub
    End Class

    Public Class PdfStamper
        Private ReadOnly reader As PdfReader
        Private ReadOnly output As Stream
        Private ReadOnly contents As New List(Of PdfContentByte)

        Public Sub New(ByVal reader As PdfReader, ByVal output As Stream)
            Me.reader = reader
            Me.output = output
        End Sub

        ''' <summary>Draws over the existing content of the page, counted from 1.</summary>
        Public Function GetOverContent(ByVal page As Integer) As PdfContentByte
            Dim content As New PdfContentByte(XGraphics.FromPdfPage(reader.Document.Pages(page - 1), XGraphicsPdfPageOptions.Append))
            contents.Add(content)
            Return content
        End Function

        ''' <summary>Writes the stamped document to the stream and closes it.</summary>
        Public Sub Close()
            contents.ForEach(Sub(c) c.Graphics.Dispose())
            reader.Document.Save(output, True)
        End Sub
    End Class

    Public Class PdfContentByte
        Friend ReadOnly Graphics As XGraphics

        Friend Sub New(ByVal graphics As XGraphics)
            Me.Graphics = graphics
        End Sub

        ''' <summary>Draws the image at its absolute position and scaled size; PDF's y axis points up.</summary>
        Public Sub AddImage(ByVal image As Image)
            Dim top = Graphics.PageSize.Height - image.Y - image.ScaledHeight
            Graphics.DrawImage(image.ToXImage(), image.X, top, image.ScaledWidth, image.ScaledHeight)
        End Sub
    End Class

End Namespace
