Imports Entity

''' <summary>
''' Builds a vertical striped scale: an outlined bar from the start height to the end height,
''' stripes one HeightStep tall that alternate between the bar's left and right halves, and a height
''' label beside each stripe base and at the top. GetRuler fills the public PLine and Text arrays
''' and AddList copies them into a drawing list, so GetRuler must run first.
''' </summary>
Public Class Ruler
    Public PLine() As Pline
    Public Text() As Text
    Public Property ScaleK As Double
    Public Property CenterX As Double
    Public Property StartHeight As Double
    Public Property EndHeight As Double
    Public Property HeightStep As Double
        Get
            ' A stored step of 0 reads as 1, so GetRuler never divides by zero or steps by zero.
            HeightStep = m_HeightStep
            If HeightStep = 0 Then HeightStep = 1
        End Get
        Set(ByVal value As Double)
            m_HeightStep = value
        End Set
    End Property
    Public Property TextHeight As Double
    Public Property Width As Double
        Get
            Width = m_Width
            ' Widths below 0.001 read as 1, so the bar always has a visible width.
            If Width < 0.001 Then Width = 1
        End Get
        Set(ByVal value As Double)
            m_Width = value
        End Set
    End Property

    Private m_HeightStep As Double
    Private m_Width As Double

    Public Sub New()
    End Sub

    Public Sub GetRuler()
        ' Slot 0 holds the outline and top label and each stripe takes one more slot; the arrays
        ' are resized once the stripe count is known and trimmed after the loop.
        ReDim PLine(1000)
        ReDim Text(1000)
        PLine(0) = New Pline
        Dim MyStartHeight As Double = StartHeight
        Dim MyEndHeight As Double = EndHeight
        ' Snaps the end to a whole number of steps above the start, rounding up only when the
        ' fraction is 0.6 or more. Example: start 0 and step 2 with end 10.5 gives 5.25 + 0.4, cut
        ' to 5, so 10; end 11.3 gives 6.05, cut to 6, so 12.
        MyEndHeight = MyStartHeight + Int((MyEndHeight - MyStartHeight) / HeightStep + 0.4) * HeightStep
        ReDim Preserve PLine(Math.Max(0, CInt((MyEndHeight - MyStartHeight) / HeightStep)))
        ReDim Preserve Text(Math.Max(0, CInt((MyEndHeight - MyStartHeight) / HeightStep)))

        Dim i, k As Integer
        Dim P As Entity.Point
        P = New Entity.Point
        P.Pt(0) = CenterX - Width / 2
        P.Pt(1) = MyStartHeight
        PLine(0).Pts.Add(P)
        P = New Entity.Point
        P.Pt(0) = CenterX + Width / 2
        P.Pt(1) = MyStartHeight
        PLine(0).Pts.Add(P)
        P = New Entity.Point
        P.Pt(0) = CenterX + Width / 2
        P.Pt(1) = MyEndHeight
        PLine(0).Pts.Add(P)
        P = New Entity.Point
        P.Pt(0) = CenterX - Width / 2
        P.Pt(1) = MyEndHeight
        PLine(0).Pts.Add(P)
        ' Adding the first point again closes the outline.
        PLine(0).Pts.Add(PLine(0).Pts(0))

        Text(0) = New Entity.Text
        With Text(0)
            .TextStyle = "标准"
            .Height = TextHeight
            .TextString = MyEndHeight
            ' Labels sit right of the bar with a gap of 0.5·ScaleK/1000.
            .InsertPt(0) = CenterX + Width / 2 + 0.5 * ScaleK / 1000
            .InsertPt(1) = MyEndHeight - TextHeight / 2
            .Alignment = Entity.Text.acAlignment.MiddleLeft
        End With

        k = 1
        Dim Tmpx As Double
        ' k counts stripes from 1; stripe k spans start + (k−1)·step to start + k·step, so
        ' positions come from k, not from i.
        For i = 1 To CInt((MyEndHeight - MyStartHeight) / HeightStep)
            PLine(k) = New Pline
            ' A centre at ±Width/4 with ConstantWidth Width/2 makes each stripe fill exactly one
            ' half of the bar, and the half switches with the parity of k.
            If Maths.Algebra.EvenNumber(k) Then
                Tmpx = CenterX - Width / 4
            Else
                Tmpx = CenterX + Width / 4
            End If
            P = New Entity.Point
            P.Pt(0) = Tmpx
            P.Pt(1) = MyStartHeight + (k - 1) * HeightStep
            PLine(k).Pts.Add(P)
            P = New Entity.Point
            P.Pt(0) = Tmpx
            P.Pt(1) = MyStartHeight + (k - 1) * HeightStep + HeightStep
            PLine(k).Pts.Add(P)
            PLine(k).ConstantWidth = Width / 2

            Text(k) = New Text
            With Text(k)
                .TextStyle = "数字"
                .Height = TextHeight
                .TextString = MyStartHeight + (k - 1) * HeightStep
                .InsertPt(0) = CenterX + Width / 2 + 0.5 * ScaleK / 1000
                .InsertPt(1) = MyStartHeight + (k - 1) * HeightStep - TextHeight / 2
                .Alignment = Entity.Text.acAlignment.Left
            End With

            k = k + 1
        Next
        ' Trims the arrays to the outline plus the stripes actually built, so AddList adds no
        ' empty slots.
        ReDim Preserve Text(k - 1)
        ReDim Preserve PLine(k - 1)
    End Sub

    Public Sub AddList(ByVal List As Entity.List)
        Dim i As Integer
        For i = 0 To Text.Length - 1
            List.Texts.Add(Text(i))
        Next
        For i = 0 To PLine.Length - 1
            List.PLines.Add(PLine(i))
        Next
    End Sub
End Class
