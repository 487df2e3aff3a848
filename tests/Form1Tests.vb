''' <summary>
''' Drives Form1 by clicking its buttons and sending mouse events straight to its two signature
''' pads, then checks the pads' stroke data and the PDF written to test.pdf beside the application.
''' xUnit creates a new instance, and so a new form, for each fact. The constructor deletes any
''' earlier output and shows the form, and Dispose closes it. A drag only records after the matching
''' sign button is clicked, so every signing step clicks first and drags second.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As New Form1()
    Private ReadOnly output As String = IO.Path.Combine(Application.StartupPath, "test.pdf")

    Public Sub New()
        ' Deleting the file first lets the empty-pad fact assert that nothing was written;
        ' File.Delete does nothing when the file is absent.
        IO.File.Delete(output)
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Close()
    End Sub

    ''' <summary>A left-button drag over the pad, as the mouse gives it.</summary>
    Private Shared Sub Drag(ByVal pad As Control, ByVal ParamArray points As Point())
        ' The On-methods are protected, so reflection finds them on Control and invokes them on
        ' the pad, where they dispatch to the pad's overrides.
        Dim send = Sub(name As String, p As Point) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(pad, {New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0)})
        send("OnMouseDown", points(0))
        For Each p In points.Skip(1)
            send("OnMouseMove", p)
        Next
        ' Mouse-up sends the last point again, so with the stub pad a drag through three points
        ' records four: one on down, two on move and one on up.
        send("OnMouseUp", points.Last())
    End Sub

    Private Sub SignBoth()
        form.cmdSign1.PerformClick()
        Drag(form.SigPlusNET1, New Point(10, 10), New Point(100, 60), New Point(160, 40))
        form.cmdSign2.PerformClick()
        Drag(form.SigPlusNET2, New Point(20, 20), New Point(170, 70))
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindow()
        Assert.Equal("SigPlusNET Existing PDF Signing Demo", form.Text)
        Assert.True(form.SigPlusNET1.Visible AndAlso form.cmdPlaceSigs.Visible)
    End Sub

    <Fact>
    Public Sub SignAndClearOnPad1()
        form.cmdSign1.PerformClick()
        Drag(form.SigPlusNET1, New Point(10, 10), New Point(50, 30), New Point(90, 20))
        ' Pad 2's sign button has not been clicked, so this drag must leave pad 2 empty.
        Drag(form.SigPlusNET2, New Point(10, 10), New Point(50, 30))
        Assert.Equal(1, form.SigPlusNET1.GetNumberOfStrokes())
        Assert.Equal(50, form.SigPlusNET1.GetPointXValue(0, 1))
        Assert.Equal(0, form.SigPlusNET2.NumberOfTabletPoints())
        form.cmdClear1.PerformClick()
        Assert.Equal(0, form.SigPlusNET1.NumberOfTabletPoints())
    End Sub

    <Fact>
    Public Sub SignOnPad2StopsPad1AndClear2EmptiesPad2Only()
        SignBoth()
        ' Clicking sign 2 stops pad 1 recording, so this drag adds no second stroke.
        Drag(form.SigPlusNET1, New Point(1, 1), New Point(2, 2))
        Assert.Equal(1, form.SigPlusNET1.GetNumberOfStrokes())
        Assert.Equal(1, form.SigPlusNET2.GetNumberOfStrokes())
        form.cmdClear2.PerformClick()
        Assert.Equal(0, form.SigPlusNET2.NumberOfTabletPoints())
        Assert.Equal(1, form.SigPlusNET1.GetNumberOfStrokes())
    End Sub

    <Fact>
    Public Sub PlaceSignaturesStampsBothOntoPage1()
        SignBoth()
        form.cmdPlaceSigs.PerformClick()
        Using pdf = PdfSharp.Pdf.IO.PdfReader.Open(output, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            ' Both are 150 by 50 pixels wide, so 900 by 300 pixels at 30 percent: 270 by 90 points.
            Dim content = ""
            For Each c As PdfSharp.Pdf.Advanced.PdfContent In pdf.Pages(0).Contents
                content &= Text.Encoding.ASCII.GetString(c.Stream.UnfilteredValue)
            Next
            ' In each cm matrix, the first four numbers set the 270 by 90 point size and the last
            ' two set the lower-left corner: 50 points across, and 400 or 200 points up.
            Assert.Contains("270 0 0 90 50 400 cm /I0 Do", content)
            Assert.Contains("270 0 0 90 50 200 cm /I1 Do", content)
            ' Each image has a soft mask, so the form shows through around the strokes.
            Dim images = pdf.Pages(0).Resources.Elements.GetDictionary("/XObject").Elements
            Assert.All(images.Keys, Sub(k) Assert.True(images.GetDictionary(k).Elements.ContainsKey("/SMask")))
        End Using
    End Sub

    <Fact>
    Public Sub PlaceSignaturesReportsAFlatSignatureAndClosesTheFiles()
        form.cmdSign1.PerformClick()
        ' Both points have y = 10, so this signature has no height.
        Drag(form.SigPlusNET1, New Point(10, 10), New Point(100, 10))
        form.cmdSign2.PerformClick()
        Drag(form.SigPlusNET2, New Point(20, 20), New Point(170, 70))
        Dim shown As Form = Nothing
        ' A Windows Forms timer ticks on the UI thread, which keeps pumping messages while the
        ' click's report is open; the tick closes the newest form so that PerformClick can return.
        Using dismiss As New Timer With {.Interval = 200}
            AddHandler dismiss.Tick, Sub()
                                         shown = Application.OpenForms.Cast(Of Form)().Last()
                                         shown.Close()
                                     End Sub
            dismiss.Start()
            form.cmdPlaceSigs.PerformClick()
        End Using
        ' Null means the click returned before the timer fired.
        Assert.NotNull(shown)
        ' Opening the output for modification and disposing it at once checks that the file can be
        ' opened again after this path.
        PdfSharp.Pdf.IO.PdfReader.Open(output, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Modify).Dispose()
    End Sub

    <Fact>
    Public Sub PlaceSignaturesWritesNothingWhenAPadIsEmpty()
        form.cmdSign1.PerformClick()
        Drag(form.SigPlusNET1, New Point(10, 10), New Point(100, 60))
        form.cmdPlaceSigs.PerformClick()
        ' Pad 2 is empty, so the click must not create the output file.
        Assert.False(IO.File.Exists(output))
    End Sub
End Class
