Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.IO

''' <summary>
''' Captures two signatures on separate pads and stamps both onto page 1 of a PDF form, writing the
''' result to a new file.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Only one pad captures at a time, so the other is switched off before this one is switched
    ''' on.
    ''' </summary>
    Private Sub cmdSign1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSign1.Click
        SigPlusNET2.SetTabletState(0)
        SigPlusNET1.SetTabletState(1)
    End Sub

    Private Sub cmdClear1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear1.Click
        SigPlusNET1.ClearTablet()
    End Sub


    Private Sub cmdSign2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSign2.Click
        SigPlusNET1.SetTabletState(0)
        SigPlusNET2.SetTabletState(1)
    End Sub

    Private Sub cmdClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear2.Click
        SigPlusNET2.ClearTablet()
    End Sub

    Private Sub cmdPlaceSigs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPlaceSigs.Click
        ' Both pads need at least one point. Otherwise nothing is written and no output file is
        ' created.
        If ((SigPlusNET1.NumberOfTabletPoints() = 0) Or (SigPlusNET2.NumberOfTabletPoints() = 0)) Then
            Exit Sub
        End If

        ' Capture is stopped on both pads so their point data stays fixed while it is read.
        SigPlusNET1.SetTabletState(0)
        SigPlusNET2.SetTabletState(0)

        Dim stamper As PdfStamper
        Dim cb As PdfContentByte

        ' open the reader
        Dim reader As New PdfReader(Application.StartupPath & "\TL462.pdf")
        ' open the writer
        stamper = New PdfStamper(reader, New FileStream(Application.StartupPath & "\test.pdf", FileMode.Create))

        ' the pdf content
        cb = stamper.GetOverContent(1)

        Dim xmax As Integer
        Dim xmin As Integer
        Dim ymax As Integer
        Dim ymin As Integer
        Dim i As Integer
        Dim j As Integer
        Dim X As Integer
        Dim Y As Integer
        Dim aspectRatio As Double
        Dim sheight As Integer

        Dim thisImage As Image
        Dim otherImage As Image

        Dim sigImage1 As System.Drawing.Image
        Dim sigImage2 As System.Drawing.Image

        Try 'to...

            ' set justification and image format
            SigPlusNET1.SetJustifyY(20)
            SigPlusNET1.SetJustifyX(20)
            SigPlusNET1.SetImageFileFormat(0)

            SigPlusNET2.SetJustifyY(20)
            SigPlusNET2.SetJustifyX(20)
            SigPlusNET2.SetImageFileFormat(0)

            '----------------------------------------------------------------
            ' These next lines find the extent of the signature to get its aspect ratio.
            xmin = SigPlusNET1.GetPointXValue(0, 1)
            xmax = SigPlusNET1.GetPointXValue(0, 1)
            ymin = SigPlusNET1.GetPointYValue(0, 1)
            ymax = SigPlusNET1.GetPointYValue(0, 1)

            For i = 0 To SigPlusNET1.GetNumberOfStrokes - 1
                For j = 0 To SigPlusNET1.GetNumPointsForStroke(i) - 1
                    X = SigPlusNET1.GetPointXValue(i, j)
                    Y = SigPlusNET1.GetPointYValue(i, j)
                    If (X < xmin) Then xmin = X
                    If (X > xmax) Then xmax = X
                    If (Y < ymin) Then ymin = Y
                    If (Y > ymax) Then ymax = Y
                Next j
            Next i

            ' Width over height: a 300 by 100 extent gives 3, and 250 by 100 gives 2.5. A signature
            ' with no height makes the image width's conversion to Integer throw, which the Catch
            ' below reports.
            aspectRatio = (xmax - xmin) / (ymax - ymin)

            sheight = 200

            '-----------------------------------------------------------------
            ' The next SetXXXXX functions define how the signature is displayed on the image (the picture of the signature).
            ' PLEASE read the developer documentation to understand how they work.
            ' These lines put a 'standard' size signature on the GIF picture.

            SigPlusNET1.SetImagePenWidth(Int(sheight * 0.1))
            SigPlusNET1.SetJustifyMode(5)
            ' With sheight 200 and a ratio of 3, the image is 900 by 300 pixels with a 20-pixel
            ' pen.
            SigPlusNET1.SetImageXSize(Int(aspectRatio * sheight * 1.5))
            SigPlusNET1.SetImageYSize(Int(sheight * 1.5))

            SigPlusNET1.SetAntiAliasLineScale(0.4)
            SigPlusNET1.SetAntiAliasSpotSize(0.25)

            ' Use the GetSigImage() method to get the signature image
            sigImage1 = SigPlusNET1.GetSigImage()
            thisImage = Image.GetInstance(sigImage1, Drawing.Imaging.ImageFormat.Gif)
            sigImage1.Dispose()
            ' Pixels with value 255 become transparent so the form shows through around the
            ' strokes.
            thisImage.Transparency = New Integer() {255, 255}
            ' PDF coordinates are points from the bottom-left corner, so this signature sits above
            ' the second one at y 200.
            thisImage.SetAbsolutePosition(50, 400)
            ' At 30 percent, a 900 by 300 pixel image covers 270 by 90 points.
            thisImage.ScalePercent(30.0F)
            ' The over content is drawn on top of the page's existing content.
            cb.AddImage(thisImage)

            '----------------------------------------------------------------

            ' Same things done for the other sigPlusNET object
            xmin = SigPlusNET2.GetPointXValue(0, 1)
            xmax = SigPlusNET2.GetPointXValue(0, 1)
            ymin = SigPlusNET2.GetPointYValue(0, 1)
            ymax = SigPlusNET2.GetPointYValue(0, 1)

            For i = 0 To SigPlusNET2.GetNumberOfStrokes - 1
                For j = 0 To SigPlusNET2.GetNumPointsForStroke(i) - 1
                    X = SigPlusNET2.GetPointXValue(i, j)
                    Y = SigPlusNET2.GetPointYValue(i, j)
                    If (X < xmin) Then xmin = X
                    If (X > xmax) Then xmax = X
                    If (Y < ymin) Then ymin = Y
                    If (Y > ymax) Then ymax = Y
                Next j
            Next i

            ' Same ratio and zero-height behaviour as for the first pad.
            aspectRatio = (xmax - xmin) / (ymax - ymin)

            sheight = 200

            SigPlusNET2.SetImagePenWidth(Int(sheight * 0.1))
            SigPlusNET2.SetJustifyMode(5)
            SigPlusNET2.SetImageXSize(Int(aspectRatio * sheight * 1.5))
            SigPlusNET2.SetImageYSize(Int(sheight * 1.5))

            SigPlusNET2.SetAntiAliasLineScale(0.4)
            SigPlusNET2.SetAntiAliasSpotSize(0.25)

            ' Use the GetSigImage() method to get the signature image
            sigImage2 = SigPlusNET2.GetSigImage()
            otherImage = Image.GetInstance(sigImage2, Drawing.Imaging.ImageFormat.Gif)
            sigImage2.Dispose()
            otherImage.Transparency = New Integer() {255, 255}
            otherImage.SetAbsolutePosition(50, 200)
            otherImage.ScalePercent(30.0F)
            cb.AddImage(otherImage)

        Catch ex As Exception
            ' possible exceptions thrown by the itextsharp library are huge and descriptive at:
            ' http://api.itextpdf.com/itext/index.html?com/itextpdf/text/DocumentException.html
            MessageBox.Show(ex.Message)
        Finally
            '-----------------------------------------------
            ' Close the PDF 
            stamper.Close()
            ' Close the PDF to release the lock
            reader.Close()
        End Try

    End Sub


End Class
