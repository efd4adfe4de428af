Imports Entity
''' <summary>
''' Draws a section onto a Windows Forms panel. The outline polylines go on layer UP, with a
''' horizontal centre line at each WebYi level. Each level also gets a leader and a label, fanned
''' out to the right, and each trapezoid strip gets a numbered circle at its centroid height. The
''' bounding box of the outlines sets the x offset of all later annotation and the vertical range
''' the labels spread over.
''' </summary>
Public Class DrawingSec

    Shared Sub DrawingSecM(MyPanel As Windows.Forms.Panel, MySys As SystemData.Datas, Sec As SecProperty)
        If DEBUG_ = True Then Exit Sub
        Dim MyDrawing As New Entity.Drawing(MySys.UserID, MyPanel, True, True)

        Dim i As Integer

        Dim Pts1() As Double = Nothing, Pts2() As Double = Nothing
        ' These start at zero, so the box always contains the origin. Outlines spanning y 0.5 to 2
        ' still give Ymin 0.
        Dim Xmin, Xmax As Double
        Dim Ymin, Ymax As Double

        For i = 0 To Sec.SecPLine.Count - 1
            Dim ThisPLine As PLine = Sec.SecPLine(i)
            ThisPLine.GetBoundingBox(Pts1, Pts2)
            Xmin = Math.Min(Pts1(0), Xmin)
            Xmax = Math.Max(Pts2(0), Xmax)
            Ymin = Math.Min(Pts1(1), Ymin)
            Ymax = Math.Max(Pts2(1), Ymax)
            ThisPLine.Layer = "UP"
            MyDrawing.DrawingPLine(ThisPLine)
        Next

        ' WebWidth must have at least as many entries as WebYi, because the labels below index
        ' both.
        For i = 0 To UBound(Sec.WebYi)
            Dim MyLine As New Line
            MyLine.Pt1(0) = 0
            MyLine.Pt1(1) = Sec.WebYi(i)
            MyLine.Pt2(0) = Xmax + 1
            MyLine.Pt2(1) = Sec.WebYi(i)
            MyLine.Layer = "中心线"
            MyLine.LineTypeScale = 0.5
            MyDrawing.DrawingLine(MyLine)
        Next

        Dim HN() As Double = New Double(2) {}

        ' Labels are spaced 0.25 apart unless that stack is shorter than the section, in which
        ' case they spread over its full height. Five levels give a width of 1.0. If the section
        ' height is 2, the width becomes 2 and the spacing 0.5.
        Dim HN0 As Double = 0.25
        Dim HN1 As Double = CDbl(UBound(Sec.WebYi)) + 1

        Dim Width As Double = HN0 * (HN1 - 1)
        If Width < Ymax - Ymin AndAlso HN1 > 1 Then
            Width = Ymax - Ymin
            HN0 = Width / (HN1 - 1)
        End If
        ' Centres the label stack on the section's mid-height. With Ymin 0, Ymax 2 and width 2, Y0
        ' is 0.
        Dim Y0 As Double = (Ymin + Ymax) / 2 - Width / 2
        For i = 0 To UBound(Sec.WebYi)
            ' Each leader slants from its level at x Xmax+1 to its label row at Xmax+1.5, then
            ' runs flat to Xmax+3.2 under the text.
            Dim NY As Double = Y0 + i * HN0
            Dim MyLine As New Line
            MyLine.Pt1(0) = Xmax + 1
            MyLine.Pt1(1) = Sec.WebYi(i)

            MyLine.Pt2(0) = Xmax + 1.5
            MyLine.Pt2(1) = NY

            MyLine.Layer = "辅助线"
            MyDrawing.DrawingLine(MyLine)


            MyLine = New Line

            MyLine.Pt1(0) = Xmax + 1.5
            MyLine.Pt1(1) = NY

            MyLine.Pt2(0) = Xmax + 3.2
            MyLine.Pt2(1) = NY

            MyLine.Layer = "辅助线"
            MyDrawing.DrawingLine(MyLine)

            Dim Mytext As New Text
            Mytext.TextString = "第" & FormatNumber(Sec.WebYi(i), 3) & "层，厚" & FormatNumber(Sec.WebWidth(i), 3)
            HN(0) = Xmax + 1.5
            ' The text sits 0.02 above its flat leader.
            HN(1) = NY + 0.02
            Mytext.InsertPt = HN
            Mytext.Height = 0.15
            Mytext.Alignment = Text.acAlignment.AcAlignmentLeft

            MyDrawing.WriteCHText(Mytext)
        Next

        Dim Insert(2) As Double

        Dim MyCircle As New Circle
        For i = 0 To Sec.Trapezoids.Count - 1
            ' Even and odd strips alternate between Xmax+0.5 and Xmax+0.8, so neighbouring numbers
            ' are offset sideways. Numbers start from 1.
            If Maths.Algebra.EvenNumber(i) = True Then
                Insert(0) = Xmax + 0.5
            Else
                Insert(0) = Xmax + 0.8
            End If
            Insert(1) = Sec.Trapezoids(i).CentroidY0
            MyCircle.Center = Insert
            MyCircle.Radius = 0.1
            MyDrawing.DrawingCircle(MyCircle)
            Dim Mytext As New Text
            Mytext.TextString = i + 1
            Mytext.Width = 0.9
            Mytext.InsertPt = Insert
            Mytext.Height = 0.15
            Mytext.Alignment = Text.acAlignment.AcAlignmentMiddleCenter

            MyDrawing.WriteCHText(Mytext)

        Next

    End Sub

End Class
