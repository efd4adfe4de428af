Imports Maths

''' <summary>
''' Builds a sloped arrow centred on LineCenter, with its label laid along the shaft. Nothing is
''' computed until AddList calls ComputeTexts.
''' </summary>
Public Class ArrowText

    Dim m_Slope As Double
    Dim m_TextString As String
    Dim m_TextLength As Double
    Dim m_TextHeight As Double
    Dim m_LineCenter() As Double
    Dim m_AtLeft As Boolean


    ''' <summary>
    ''' LineCenter is kept by reference. A TextLength of zero is replaced by 2.8 times the text
    ''' height, e.g. 7 at height 2.5.
    ''' </summary>
    Sub New(ByVal Slope As Double, ByVal TextString As String, ByVal TextHeight As Double, ByVal LineCenter() As Double, ByVal AtLeft As Boolean, ByVal TextLength As Double)
        m_Slope = Slope
        m_TextString = TextString
        m_TextHeight = TextHeight
        m_TextLength = TextLength
        m_LineCenter = LineCenter
        m_AtLeft = AtLeft

        If m_TextLength = 0 Then
            m_TextLength = ComputeTextLength()
        End If

    End Sub

    Sub AddList(ByVal List As Entity.List)
        Dim L As Entity.Pline = Nothing
        Dim t As Entity.Text = Nothing

        ' L and t are filled through ByRef and stay Nothing if ComputeTexts leaves early.
        ComputeTexts(L, t)

        List.PLines.Add(L)
        List.Texts.Add(t)

    End Sub

    Private Function ComputeTextLength() As Double
        ComputeTextLength = (0.8 * m_TextHeight) + 2 * m_TextHeight
    End Function

    Private Sub ComputeTexts(ByRef PLine As Entity.Pline, ByRef Text As Entity.Text)
        If g.IsOn(AutDBPrj.Switch.DEV) Then Exit Sub

        PLine = New Entity.Pline
        Dim Pt1(2) As Double
        Dim Pt2(2) As Double
        Dim Pt3(2) As Double
        Dim Pt4(2) As Double
        Dim htxt As Double
        Dim ArrowWidth As Double

        Dim v As Entity.Point


        ' The ends lie half the length either side of the centre, with Y following the slope. With
        ' centre (0,0), length 7 and slope 0.5 this gives Pt1 (-3.5,-1.75) and Pt2 (3.5,1.75).
        Pt1(0) = m_LineCenter(0) - m_TextLength / 2
        Pt1(1) = m_LineCenter(1) - m_Slope * m_TextLength / 2
        Pt2(0) = m_LineCenter(0) + m_TextLength / 2
        Pt2(1) = m_LineCenter(1) + m_Slope * m_TextLength / 2

        ArrowWidth = m_TextHeight / 4
        htxt = m_TextHeight

        Dim Pt5(2) As Double
        Dim Pt6(2) As Double

        ' The head goes at Pt1 when AtLeft and at Pt2 otherwise. The barb point Pt3 is one text
        ' height along X and is raised by a quarter height. In the example at height 2.5 that is
        ' (-1, -1.75+1.25+0.625) = (-1, 0.125). The polyline runs Pt4, barb, tip, far end.
        If m_AtLeft Then
            Pt3(0) = Pt1(0) + htxt
            Pt3(1) = Pt1(1) + m_Slope * htxt + ArrowWidth
            Pt4 = Geometry.PointAtLine(htxt, Pt1, Pt2)


            v = New Entity.Point
            v.Pt = Pt4
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt3
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt1
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt2
            PLine.Pts.Add(v)

            ' Pt5 and Pt6 are a quarter height in from each end of the shaft part beyond the head,
            ' and they bound the text.
            Pt5 = Geometry.PointAtLine(m_TextHeight / 4, Pt4, Pt2)
            Pt6 = Geometry.PointAtLine(m_TextHeight / 4, Pt2, Pt4)


        Else
            Pt3(0) = Pt2(0) - htxt
            Pt3(1) = Pt2(1) - m_Slope * htxt + ArrowWidth
            Pt4 = Geometry.PointAtLine(htxt, Pt2, Pt1)

            v = New Entity.Point
            v.Pt = Pt4
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt3
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt2
            PLine.Pts.Add(v)

            v = New Entity.Point
            v.Pt = Pt1
            PLine.Pts.Add(v)

            Pt5 = Geometry.PointAtLine(m_TextHeight / 4, Pt1, Pt4)
            Pt6 = Geometry.PointAtLine(m_TextHeight / 4, Pt4, Pt1)

        End If

        Text = New Entity.Text
        Text.TextString = m_TextString
        ' The text is offset a sixth of its height via LeftPoint. Its angle is Atan(slope) in
        ' radians, e.g. 0.4636 for slope 0.5.
        Text.InsertPt = Geometry.LeftPoint(Pt1, Pt5, m_TextHeight / 6)
        Text.SecondPt = Geometry.LeftPoint(Pt1, Pt6, m_TextHeight / 6)
        Text.Angle = Math.Atan(Me.m_Slope)
        Text.Height = m_TextHeight
        Text.Alignment = Entity.Text.acAlignment.Center
    End Sub

End Class
