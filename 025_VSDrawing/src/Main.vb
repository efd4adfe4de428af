Imports SystemData.Datas
Imports DatasSystem = SystemData.Datas
Imports System.Drawing

Public Class Main 
    ''' <summary>
    ''' Data source passed in at construction; only the dimension-drawing paths read from it, taking
    ''' the text height and arrow size from its SetDWG settings.
    ''' </summary>
    Private Sys As DatasSystem

    ''' <summary>
    ''' Width for every layer except ms_RDP, which uses _PenWidth2. GetPenWideth turns a stored zero
    ''' into 3 (and 6 for the second width).
    ''' </summary>
    Private _PenWidth1 As Double
    Private _PenWidth2 As Double


    ''' <summary>
    ''' Pixels per drawing unit. Every drawing method treats 0 as 100, so an unset scale still draws
    ''' at 100 pixels per unit.
    ''' </summary>
    Private _ScaleK As Double
    ''' <summary>
    ''' Bitmap size used by GetPicture and SavePictureFile. It must be set to a positive value
    ''' before either is called, because the Bitmap constructor rejects zero sizes.
    ''' </summary>
    Private _PicW As Integer
    Private _PicH As Integer

    ''' <summary>
    ''' Each circle's centre and radius become the top-left corner and size of the ellipse's square
    ''' bounding box. For example, centre (2,3) and radius 0.5 at scale 100 give X0=150, Y0=-350 and
    ''' R=100.
    ''' </summary>
    Public Sub AddCircle(ByVal Circles As List(Of Entity.Circle), ByVal Graph As System.Drawing.Graphics)
        Dim aColor As System.Drawing.Color
        Dim PaintPen As Pen
        Dim PenWideth As Single
        Dim PicScale As Double = ScaleK
        Dim R As Integer
        ' Zero scale falls back to 100, the same default used by every other drawing method here.
        If PicScale = 0 Then PicScale = 100
        For I = 0 To Circles.Count - 1
            If Not Circles(I) Is Nothing Then
                aColor = GetColor(Circles(I).Layer)

                PenWideth = GetPenWideth(Circles(I).Layer)
                PaintPen = New Pen(aColor, PenWideth)

                ' Y is negated so that drawing Y grows upward while pixel Y grows downward. The
                ' radius is subtracted after the flip so the box starts above the flipped centre.
                Dim X0 As Integer = CInt(Circles(I).Center(0) * PicScale - Circles(I).Radius * PicScale)
                Dim Y0 As Integer = CInt(-Circles(I).Center(1) * PicScale - Circles(I).Radius * PicScale)

                R = CInt(2 * Circles(I).Radius * PicScale)
                Graph.DrawEllipse(PaintPen, X0, Y0, R, R)
                PaintPen.Dispose()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every dimension in the list uses the same text height and arrow size from MySys.SetDWG. A
    ''' null or empty list draws nothing.
    ''' </summary>
    Public Sub AddDimHV(ByVal MySys As DatasSystem, ByVal MyDim As List(Of Entity.DimHV), ByVal Graph As System.Drawing.Graphics)
        If MyDim Is Nothing Then Exit Sub
        If MyDim.Count = 0 Then Exit Sub
        For I As Integer = 0 To MyDim.Count - 1

            AddDimHV(MyDim(I), MySys.SetDWG.DimTextH, MySys.SetDWG.ArrowSize, Graph)
        Next
    End Sub

    ''' <summary>
    ''' Works the same way as the DimHV list overload, but for aligned dimensions.
    ''' </summary>
    Public Sub AddDimAlign(ByVal MySys As DatasSystem, ByVal MyDim As List(Of Entity.DimAligned), ByVal Graph As System.Drawing.Graphics)
        If MyDim Is Nothing Then Exit Sub
        If MyDim.Count = 0 Then Exit Sub
        For I As Integer = 0 To MyDim.Count - 1
            AddAlignedDim(MyDim(I), MySys.SetDWG.DimTextH, MySys.SetDWG.ArrowSize, Graph)
        Next
    End Sub

    ''' <summary>
    ''' A dimension is skipped when it has no base line, when either base-line point is missing, or
    ''' when the base line is shorter than 0.001 drawing units.
    ''' </summary>
    Public Sub AddDimHV(ByVal MyDim As Entity.DimHV, ByVal DimTextHeight As Double, ByVal ArrowSize As Double, ByVal Graph As System.Drawing.Graphics)
        If MyDim Is Nothing Then Exit Sub
        Dim BaseLine As Entity.Line = MyDim.BaseLine
        If Not BaseLine Is Nothing Then
            If BaseLine.Pt1 Is Nothing Then Exit Sub
            If BaseLine.Pt2 Is Nothing Then Exit Sub
            If BaseLine.Length < 0.001 Then Exit Sub

            With MyDim
                AddDim(BaseLine, .DimLine, .LeftLine, .RightLine, .TextReplace, .TextString, .TextPosition, DimTextHeight, ArrowSize, Graph)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Applies the same guards as the DimHV overload. Both overloads then hand the same set of
    ''' parts to AddDim.
    ''' </summary>
    Public Sub AddAlignedDim(ByVal MyDim As Entity.DimAligned, ByVal DimTextHeight As Double, ByVal ArrowSize As Double, ByVal Graph As System.Drawing.Graphics)
        If MyDim Is Nothing Then Exit Sub
        Dim BaseLine As Entity.Line = MyDim.BaseLine
        If Not BaseLine Is Nothing Then
            If BaseLine.Pt1 Is Nothing Then Exit Sub
            If BaseLine.Pt2 Is Nothing Then Exit Sub
            If BaseLine.Length < 0.001 Then Exit Sub

            With MyDim
                AddDim(BaseLine, .DimLine, .LeftLine, .RightLine, .TextReplace, .TextString, .TextPosition, DimTextHeight, ArrowSize, Graph)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Draws the dimension line and both extension lines first, then the text, then one tick at
    ''' each end of DimLine. Later strokes paint over earlier ones.
    ''' </summary>
    Private Sub AddDim(ByVal BaseLine As Entity.Line, ByVal DimLine As Entity.Line, ByVal LeftLine As Entity.Line, ByVal RightLine As Entity.Line, ByVal TextReplace As String, ByVal TextString As String, ByVal TextPosition() As Double, ByVal DimTextHeight As Double, ByVal ArrowSize As Double, ByVal Graph As System.Drawing.Graphics)
        AddLine(DimLine, Graph)
        AddLine(LeftLine, Graph)
        AddLine(RightLine, Graph)

        ' A temporary Text entity is built so that dimension text goes through the same scaling,
        ' font and alignment logic as ordinary text.
        Dim TextL As New Entity.Text
        TextL.TextString = TextString
        TextL.InsertPt = TextPosition

        ' AddText only checks whether this angle is non-zero. Any base line that is not at angle
        ' zero therefore produces vertically drawn text.
        TextL.Angle = BaseLine.Angle
        TextL.Height = DimTextHeight
        TextL.Alignment = Entity.Text.acAlignment.MiddleCenter
        AddText(TextL, Graph)

        ' Each tick is built from two points that Maths.Geometry derives from one end of DimLine
        ' with offsets of plus and minus ArrowSize/4. The second tick swaps the end points, so the
        ' two ticks mirror each other.
        Dim aArrow As New Entity.Line
        Dim MyPt As Double()
        With DimLine
            MyPt = Maths.Geometry.PointAtLine(-ArrowSize / 4, .Pt1, .Pt2)
            aArrow.Pt1 = Maths.Geometry.LeftPoint(.Pt1, MyPt, ArrowSize / 4)
            MyPt = Maths.Geometry.PointAtLine(ArrowSize / 4, .Pt1, .Pt2)
            aArrow.Pt2 = Maths.Geometry.LeftPoint(.Pt1, MyPt, ArrowSize / 4)
            AddLine(aArrow, Graph)

            aArrow = New Entity.Line
            MyPt = Maths.Geometry.PointAtLine(ArrowSize / 4, .Pt2, .Pt1)
            aArrow.Pt1 = Maths.Geometry.LeftPoint(.Pt2, MyPt, ArrowSize / 4)
            MyPt = Maths.Geometry.PointAtLine(-ArrowSize / 4, .Pt2, .Pt1)
            aArrow.Pt2 = Maths.Geometry.LeftPoint(.Pt2, MyPt, ArrowSize / 4)
            AddLine(aArrow, Graph)
        End With
    End Sub

    ''' <summary>
    ''' Null entries are skipped here because the single-line overload reads Line.Layer without
    ''' checking for null.
    ''' </summary>
    Public Sub AddLine(ByVal Lines As List(Of Entity.Line), ByVal Graph As System.Drawing.Graphics)
        For I = 0 To Lines.Count - 1
            If Not Lines(I) Is Nothing Then
                AddLine(Lines(I), Graph)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Expects a line with both points set. Colour and pen width come from the layer, and
    ''' coordinates use the same scale and Y flip as the other methods.
    ''' </summary>
    Public Sub AddLine(ByVal Line As Entity.Line, ByRef Graph As System.Drawing.Graphics)
        Dim aColor As System.Drawing.Color
        aColor = GetColor(Line.Layer)

        Dim PenWideth As Single = GetPenWideth(Line.Layer)
        Dim PaintPen As New System.Drawing.Pen(aColor, PenWideth)
        Dim PicScale As Double = ScaleK
        Dim X0 As Integer
        Dim X1 As Integer
        Dim Y0 As Integer
        Dim Y1 As Integer
        ' DashPattern values are multiples of the pen width, so with the default width of 3 the
        ' ms_Center layer draws 60-pixel dashes with 30-pixel gaps.
        If Line.Layer = ms_Center Then
            PaintPen.DashPattern = {20, 10}
            PaintPen.DashStyle = System.Drawing.Drawing2D.DashStyle.Custom
        End If
        If PicScale = 0 Then PicScale = 100
        X0 = CInt(Line.Pt1(0) * PicScale)
        Y0 = CInt(-Line.Pt1(1) * PicScale)

        X1 = CInt(Line.Pt2(0) * PicScale)
        Y1 = CInt(-Line.Pt2(1) * PicScale)

        Graph.DrawLine(PaintPen, X0, Y0, X1, Y1)
        PaintPen.Dispose()
    End Sub

    ''' <summary>
    ''' Entries that are null, or that have no point list, are skipped. Miter joins keep sharp
    ''' corners where the segments meet.
    ''' </summary>
    Public Sub AddPLine(ByVal PLines As List(Of Entity.Pline), ByVal Graph As System.Drawing.Graphics)
        Dim aColor As System.Drawing.Color
        Dim PenWideth As Single
        For I = 0 To PLines.Count - 1
            If Not PLines(I) Is Nothing Then
                If PLines(I).Pts Is Nothing = False Then
                    aColor = GetColor(PLines(I).Layer)

                    PenWideth = GetPenWideth(PLines(I).Layer)
                    Dim PaintPen As Pen = New Pen(aColor, PenWideth)
                    PaintPen.LineJoin = System.Drawing.Drawing2D.LineJoin.Miter

                    Dim GraphPts() As System.Drawing.Point = PolyPoint(PLines(I))
                    If Not GraphPts Is Nothing AndAlso GraphPts.Length > 1 Then
                        Graph.DrawLines(PaintPen, GraphPts)
                    End If
                    PaintPen.Dispose()
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Converts the polyline's points to pixel points and drops null points. The array is
    ''' compacted, so index J can fall behind I.
    ''' </summary>
    Private Function PolyPoint(ByVal PLine As Entity.Pline) As System.Drawing.Point()
        If PLine.Pts Is Nothing Then Return Nothing
        If PLine.Pts.Count = 0 Then Return Nothing
        Dim PPts(PLine.Pts.Count - 1) As System.Drawing.Point
        Dim PicScale As Double = ScaleK
        Dim I As Integer
        Dim J As Integer
        If PicScale = 0 Then PicScale = 100
        For I = 0 To PLine.Pts.Count - 1
            If Not PLine.Pts(I) Is Nothing Then
                If Not PLine.Pts(I).Pt Is Nothing Then
                    PPts(J) = New System.Drawing.Point
                    PPts(J).X = CInt(PLine.Pts(I).Pt(0) * PicScale)
                    PPts(J).Y = CInt(-PLine.Pts(I).Pt(1) * PicScale)
                    J += 1
                End If
            End If
        Next
        ' The array is trimmed to the J points actually filled. If every point was null the result
        ' is Nothing, which AddPLine treats as nothing to draw.
        If J > 0 Then
            ReDim Preserve PPts(J - 1)
            Return PPts
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Null entries are allowed here because the single-text overload exits early on Nothing.
    ''' </summary>
    Public Sub AddText(ByVal Texts As List(Of Entity.Text), ByVal Graph As System.Drawing.Graphics)
        For I = 0 To Texts.Count - 1
            AddText(Texts(I), Graph)
        Next

    End Sub

    ''' <summary>
    ''' Text is always drawn in black Arial, whatever its layer. Only the underline strokes use
    ''' layer colours.
    ''' </summary>
    Public Sub AddText(ByVal Text As Entity.Text, ByVal Graph As System.Drawing.Graphics)
        If Text Is Nothing Then Exit Sub
        Dim PicScale As Double = ScaleK
        If PicScale = 0 Then PicScale = 100
        Dim Angle As Double
        Dim PaintColor As System.Drawing.Color = System.Drawing.Color.Black
        Dim PaintPen As Pen = New Pen(PaintColor, 2)
        PaintPen.LineJoin = System.Drawing.Drawing2D.LineJoin.Miter

        ' The text height in drawing units times the scale becomes the font size. For example, a
        ' height of 0.25 at scale 100 gives a 25-point font.
        Dim Height As Double = Text.Height * PicScale
        Dim DrawWidth As Integer = CInt(Len(Text.TextString) * Height)
        Dim MyForm As System.Drawing.StringFormat
        Dim X0 As Integer = CInt(Int(Text.InsertPt(0) * PicScale))
        ' The anchor moves down by a tenth of the scaled height. Together with centred line
        ' alignment, this places the text's middle slightly below the insertion point.
        Dim Y0 As Integer = CInt(-Int(Text.InsertPt(1) * PicScale) + 0.1 * Text.Height * PicScale)
        Dim WinFont As Font = New Font("Arial", CSng(Height))
        MyForm = New System.Drawing.StringFormat
        ' Any angle larger than 0.001 in magnitude switches to vertical text. The anchor then
        ' shifts left by half the scaled height, and left alignment maps to Far instead of Near.
        If Math.Abs(Text.Angle) > 0.001 Then
            Angle = Text.Angle * 180 / (4 * Math.Atan(1))
            MyForm.Dispose()
            MyForm = New System.Drawing.StringFormat
            If Text.Alignment = Entity.Text.acAlignment.Left Then
                MyForm.Alignment = StringAlignment.Far
            Else
                MyForm.Alignment = StringAlignment.Near
            End If
            X0 = CInt(X0 - Text.Height * PicScale / 2)
            MyForm.LineAlignment = StringAlignment.Center
            MyForm.FormatFlags = StringFormatFlags.DirectionVertical
        Else
            MyForm.LineAlignment = StringAlignment.Center
            If Text.Alignment = Entity.Text.acAlignment.Left Then
                MyForm.Alignment = StringAlignment.Near
            Else
                MyForm.Alignment = StringAlignment.Center
            End If
        End If

        Graph.DrawString(Text.TextString, WinFont, System.Drawing.Brushes.Black, _
                         X0, Y0, MyForm)

        ' The underline width is the measured pixel width converted back to drawing units and
        ' rounded by CInt. For example, 230 px at scale 100 becomes 2.3 and then 2.
        If Text.UnderLine = True Then
            Dim s As New SizeF
            s = Graph.MeasureString(Text.TextString, WinFont)
            Dim myrect As New Rectangle(X0, Y0, CInt(s.Width), CInt(s.Height))
            Dim PolyLines As List(Of Entity.Pline) = Create_Underline(Text.InsertPt(0), Text.InsertPt(1), _
                                                        Text.Height, CInt(myrect.Width / PicScale))
            Me.AddPLine(PolyLines, Graph)
        End If
        WinFont.Dispose()
        PaintPen.Dispose()
        MyForm.Dispose()
    End Sub

    ''' <summary>
    ''' Builds two horizontal strokes centred on X, each spanning Width minus SizeT/2. For example,
    ''' X=5, Width=2 and SizeT=0.4 give strokes from 4.1 to 5.9, at Y-0.32 and Y-0.4.
    ''' </summary>
    Private Function Create_Underline(ByVal X As Double, ByVal Y As Double, ByVal SizeT As Double, ByVal Width As Integer) As List(Of Entity.Pline)
        Dim Lines As New List(Of Entity.Pline)

        Dim PL As New Entity.Pline
        Dim Pt As New Entity.Point
        Pt.Pt(0) = X - Width / 2 + SizeT / 4
        Pt.Pt(1) = Y - 0.8 * SizeT
        PL.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = X + Width / 2 - SizeT / 4
        Pt.Pt(1) = Y - 0.8 * SizeT
        PL.Pts.Add(Pt)
        ' The upper stroke is on ms_TEXT_Line and the lower one is on ms_Ramka, so GetColor draws
        ' them cyan and green.
        PL.Layer = ms_TEXT_Line
        Lines.Add(PL)

        PL = New Entity.Pline
        Pt = New Entity.Point
        Pt.Pt(0) = X - Width / 2 + SizeT / 4
        Pt.Pt(1) = Y - 0.8 * SizeT - 0.2 * SizeT
        PL.Pts.Add(Pt)
        Pt = New Entity.Point
        Pt.Pt(0) = X + Width / 2 - SizeT / 4
        Pt.Pt(1) = Y - 0.8 * SizeT - 0.2 * SizeT
        PL.Pts.Add(Pt)
        PL.Layer = ms_Ramka
        Lines.Add(PL)
        Return Lines
    End Function

    ''' <summary>
    ''' Pen widths are in pixels. A zero passed for either width is replaced later by GetPenWideth
    ''' with 3 or 6.
    ''' </summary>
    Public Sub New(ByVal MySys As DatasSystem, Optional ByVal PenWidth1 As Double = 3, Optional ByVal PenWidth2 As Double = 6)
        Sys = MySys
        _PenWidth1 = PenWidth1
        _PenWidth2 = PenWidth2
    End Sub

    Public Property ScaleK() As Double
        Get
            Return _ScaleK
        End Get
        Set(ByVal value As Double)
            _ScaleK = value
        End Set
    End Property

    ''' <summary>
    ''' Elements are drawn in a fixed order: lines, polylines, texts, circles, then dimensions.
    ''' Later elements cover earlier ones where they overlap.
    ''' </summary>
    Public Sub GetPicture(ByVal PictureBoxA As System.Windows.Forms.PictureBox, ByVal List As Entity.List)
        Dim bmp As Bitmap
        bmp = New Bitmap(PicWideth, PicHeight)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' Each list is passed straight to its drawing method. Lines, polylines and texts iterate
        ' their list without a null check, while the dimension lists may be Nothing.
        AddLine(List.Lines, g)
        AddPLine(List.PLines, g)
        AddText(List.Texts, g)
        AddCircle(List.Circles, g)
        AddDimHV(Sys, List.HVdims, g)
        AddDimAlign(Sys, List.Adims, g)
        ' The bitmap now belongs to the picture box; the image it replaces and the Graphics object
        ' are disposed here.
        Dim OldImage As Image = PictureBoxA.Image
        PictureBoxA.Image = bmp
        If Not OldImage Is Nothing Then OldImage.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' Renders exactly as GetPicture does, but writes the bitmap to FileName and then disposes both
    ''' the Graphics object and the bitmap.
    ''' </summary>
    Public Sub SavePictureFile(ByVal FileName As String, ByVal List As Entity.List)
        Dim bmp As Bitmap

        bmp = New Bitmap(PicWideth, PicHeight)
        Dim g As Graphics = Graphics.FromImage(bmp)
        g.Clear(Color.White)
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        AddLine(List.Lines, g)
        AddPLine(List.PLines, g)
        AddText(List.Texts, g)
        AddCircle(List.Circles, g)
        AddDimHV(Sys, List.HVdims, g)
        AddDimAlign(Sys, List.Adims, g)
        ' Any existing file at FileName is removed before the bitmap is saved there.
        If System.IO.File.Exists(FileName) Then System.IO.File.Delete(FileName)
        bmp.Save(FileName, System.Drawing.Imaging.ImageFormat.Png)
        g.Dispose()
        bmp.Dispose()
    End Sub

    Public Property PicWideth() As Integer
        Get
            Return _PicW
        End Get
        Set(ByVal value As Integer)
            _PicW = value
        End Set
    End Property

    Public Property PicHeight() As Integer
        Get
            Return _PicH
        End Get
        Set(ByVal value As Integer)
            _PicH = value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so layer colours can be looked up without an instance. Any layer not listed keeps
    ''' the default of blue.
    ''' </summary>
    Public Shared Function GetColor(ByVal Layer As String) As System.Drawing.Color
        ' In Visual Basic a Nothing string compares equal to "", so a layer that is Nothing or
        ' empty is coloured as ms_TEXT_Name, which gives black.
        If Layer = "" Then Layer = ms_TEXT_Name
        GetColor = System.Drawing.Color.Blue
        Select Case Layer
            Case ms_Center
                GetColor = System.Drawing.Color.Blue
            Case ms_RDP
                GetColor = System.Drawing.Color.Green
            Case ms_TEXT_Name
                GetColor = System.Drawing.Color.Black
            Case ms_TEXT_Line
                GetColor = System.Drawing.Color.Cyan
            Case ms_Ramka
                GetColor = System.Drawing.Color.Green
            Case ms_Hatch
                GetColor = System.Drawing.Color.Red
        End Select
    End Function

    ''' <summary>
    ''' Only the ms_RDP layer gets the second, wider pen. Every other layer, including an empty one,
    ''' gets the first width.
    ''' </summary>
    Public Function GetPenWideth(ByVal Layer As String) As Single
        ' For a Double, comparing with Nothing means comparing with zero, so an unset or zero
        ' width is fixed here on first use.
        If _PenWidth1 = Nothing Then _PenWidth1 = 3
        If _PenWidth2 = Nothing Then _PenWidth2 = 6

        GetPenWideth = CSng(_PenWidth1)
        If Layer = ms_RDP Then
            GetPenWideth = CSng(_PenWidth2)
        End If

        Exit Function
    End Function
End Class
