' Stand-in for the signature pad's .NET control (a device): the mouse stands in for the pen.

Namespace Topaz

    Public Class SigPlusNET
        Inherits Control

        Private ReadOnly strokes As New List(Of List(Of Point))
        Private tabletState As Integer
        Private drawing As Boolean
        Private justifyX, justifyY, justifyMode, imageXSize, imageYSize, penWidth, fileFormat As Integer
        Private lineScale, spotSize As Double

        Public Sub SetTabletState(ByVal state As Integer)
            tabletState = state
            drawing = False
        End Sub

        Public Sub ClearTablet()
            strokes.Clear()
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If tabletState = 1 AndAlso e.Button = MouseButtons.Left Then
                strokes.Add(New List(Of Point))
                drawing = True
                AddPoint(e.Location)
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If drawing Then AddPoint(e.Location)
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If drawing Then AddPoint(e.Location)
            drawing = False
        End Sub

        Private Sub AddPoint(ByVal p As Point)
            strokes(strokes.Count - 1).Add(p)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(ForeColor)
                DrawStrokes(e.Graphics, pen, Function(p) p)
            End Using
        End Sub

        Private Sub DrawStrokes(ByVal g As Graphics, ByVal pen As Pen, ByVal place As Func(Of Point, PointF))
            For Each stroke In strokes.Where(Function(s) s.Count > 1)
                g.DrawLines(pen, stroke.Select(place).ToArray())
            Next
        End Sub

        Public Function NumberOfTabletPoints() As Integer
            Return strokes.Sum(Function(s) s.Count)
        End Function

        Public Function GetNumberOfStrokes() As Integer
            Return strokes.Count
        End Function

        Public Function GetNumPointsForStroke(ByVal stroke As Integer) As Integer
            Return strokes(stroke).Count
        End Function

        Public Function GetPointXValue(ByVal stroke As Integer, ByVal point As Integer) As Integer
            Return strokes(stroke)(point).X
        End Function

        Public Function GetPointYValue(ByVal stroke As Integer, ByVal point As Integer) As Integer
            Return strokes(stroke)(point).Y
        End Function

        Public Sub SetJustifyX(ByVal pixels As Integer)
            justifyX = pixels
        End Sub

        Public Sub SetJustifyY(ByVal pixels As Integer)
            justifyY = pixels
        End Sub

        Public Sub SetJustifyMode(ByVal mode As Integer)
            justifyMode = mode
        End Sub

        Public Sub SetImageFileFormat(ByVal format As Integer)
            fileFormat = format
        End Sub

        Public Sub SetImagePenWidth(ByVal width As Integer)
            penWidth = width
        End Sub

        Public Sub SetImageXSize(ByVal pixels As Integer)
            imageXSize = pixels
        End Sub

        Public Sub SetImageYSize(ByVal pixels As Integer)
            imageYSize = pixels
        End Sub

        Public Sub SetAntiAliasLineScale(ByVal scale As Double)
            lineScale = scale
        End Sub

        Public Sub SetAntiAliasSpotSize(ByVal size As Double)
            spotSize = size
        End Sub

        ''' <summary>The strokes in black on white. Mode 5 fits their extent, centred and keeping its
        ''' aspect, inside the justify margins; mode 0 draws them where they were captured.</summary>
        Public Function GetSigImage() As Image
            Dim image As New Bitmap(imageXSize, imageYSize)
            Dim all = strokes.SelectMany(Function(s) s).ToList()
            Dim minX = all.Min(Function(p) p.X), minY = all.Min(Function(p) p.Y)
            Dim w As Single = all.Max(Function(p) p.X) - minX, h As Single = all.Max(Function(p) p.Y) - minY
            Dim k = Math.Min((imageXSize - 2 * justifyX) / w, (imageYSize - 2 * justifyY) / h)
            Dim left = (imageXSize - w * k) / 2, top = (imageYSize - h * k) / 2
            Using g = Graphics.FromImage(image), pen As New Pen(Color.Black, penWidth)
                g.Clear(Color.White)
                If lineScale > 0 OrElse spotSize > 0 Then g.SmoothingMode = SmoothingMode.AntiAlias
                pen.StartCap = LineCap.Round
                pen.EndCap = LineCap.Round
                pen.LineJoin = LineJoin.Round
                If justifyMode = 5 Then
                    DrawStrokes(g, pen, Function(p) New PointF(left + (p.X - minX) * k, top + (p.Y - minY) * k))
                Else
                    DrawStrokes(g, pen, Function(p) p)
                End If
            End Using
            Return image
        End Function

    End Class

End Namespace
