Imports DataIO
Imports Entity
Imports Shape

''' <summary>
''' Sizes the duct for a tendon group from the anchor classification and strand count. It also
''' gives the duct's cross-section outline, cross extents and area, in metres.
''' </summary>
Public Class Pipe
    ''' <summary>
    ''' Diameter and Depth are in millimetres. Round ducts have Depth equal to Diameter.
    ''' </summary>
    Public Diameter As Double
    Public Depth As Double

    Public PipeCircle As Entity.Circle
    Public PipePLine As Pline

    ''' <summary>
    ''' Cross extents in metres, set to twice the duct dimensions by GetPipeCircle or
    ''' GetPipePLine.
    ''' </summary>
    Public PipeCrossLX As Double
    Public PipeCrossHY As Double
    ''' <summary>
    ''' Area in square metres, filled only when GetHoleArea is called.
    ''' </summary>
    Public HoleArea As Double

    Private mClassify As String
    Private mCount As Integer

    Public Sub New(ByVal Classify As String, ByVal Count As Integer)
        Me.mClassify = Classify
        Me.mCount = Count
    End Sub

    ''' <summary>
    ''' 锚垫板
    ''' </summary>
    Public Property AnchorBM() As Boolean

    Public Sub GetPipe()
        LookupDiameter()
    End Sub

    Private Sub LookupDiameter()
#If True Then
        '1 孔道直径
        If mClassify = "预应力锚具" Then
            ' Flat ducts under an anchor plate: the width grows with counts 2 to 5 and the
            ' depth is fixed at 19. Other counts leave both unchanged.
            If AnchorBM Then
                Select Case mCount
                    Case 2
                        Diameter = 50
                        Depth = 19
                    Case 3
                        Diameter = 60
                        Depth = 19
                    Case 4
                        Diameter = 70
                        Depth = 19
                    Case 5
                        Diameter = 90
                        Depth = 19
                End Select

            Else
                ' Round ducts step up in diameter with strand count. Example: 12 strands give
                ' 90. A count of 1 gives 0, and counts outside 1 to 55 leave Diameter
                ' unchanged.
                Select Case mCount
                    Case 1
                        Diameter = 0
                        '性能文件
                    Case 2, 3
                        Diameter = 50
                    Case 4, 5
                        Diameter = 55
                    Case 6, 7
                        Diameter = 70
                    Case 8, 9
                        Diameter = 80
                    Case 10, 11, 12, 13, 14, 15, 16, 17
                        Diameter = 90
                    Case 18, 19
                        Diameter = 100
                    Case 20, 21, 22, 23, 24, 25, 26, 27
                        Diameter = 120
                    Case 28, 29, 30, 31
                        Diameter = 130
                    Case 32, 33, 34, 35, 36, 37
                        Diameter = 140
                    Case 38, 39, 40, 41, 42, 43, 44, 45, 46, 47, 48, 49, 50, 51, 52, 53, 54, 55
                        Diameter = 160
                End Select
                Depth = Diameter
            End If
        End If
#End If
    End Sub

    ''' <summary>
    ''' 面积
    ''' </summary>
    Public Sub GetHoleArea()
        If AnchorBM Then
            ' Rectangle area. Example: 70 by 19 mm gives 0.00133 square metres.
            HoleArea = Depth * Diameter / 1000 / 1000
        Else
            ' Circle area with pi taken as 3.1416. Example: a 90 mm duct gives about 0.006362
            ' square metres.
            HoleArea = ((Diameter / 1000) ^ 2) * 3.1416 / 4
        End If
    End Sub

    Public Sub GetPipeCircle()
        Dim InsertPt(2) As Double
        ' Flat ducts have no circle; GetPipePLine builds a rectangle for them instead.
        If AnchorBM Then
            PipeCircle = Nothing
        Else
            PipeCircle = New Entity.Circle
            ' Dividing by 2000 turns a diameter in millimetres into a radius in metres.
            PipeCircle.Radius = Diameter / 2000
            PipeCircle.Center = InsertPt

            PipeCrossLX = 2 * Diameter / 1000
            PipeCrossHY = 2 * Diameter / 1000
        End If
    End Sub

    Public Sub GetPipePLine(ByVal Location As PreLocation)
        If AnchorBM Then
            Dim pRectangle As New RectangleFillet
            ' At the mMid location the rectangle stands with Diameter vertical and Depth
            ' horizontal. Other locations lay it flat, and the cross extents follow the same
            ' orientation.
            If Location = PreLocation.腹板纵向束 Then
                pRectangle.Height = Diameter / 1000
                pRectangle.Width = Depth / 1000
                PipeCrossLX = 2 * Depth / 1000
                PipeCrossHY = 2 * Diameter / 1000
            Else
                pRectangle.Height = Depth / 1000
                pRectangle.Width = Diameter / 1000
                PipeCrossLX = 2 * Diameter / 1000
                PipeCrossHY = 2 * Depth / 1000
            End If
            pRectangle.Radius = Math.Min(Diameter, Depth) / 2000
            PipePLine = pRectangle.GetOutLine()
        Else
            ' The circle is rebuilt here, so round ducts do not need GetPipeCircle to have
            ' been called first.
            GetPipeCircle()
            PipePLine = PipeCircle.GetPline
        End If
    End Sub
End Class
