Imports DataIO
Imports Shape
Imports Entity
''' <summary>
''' Anchor holds the standard dimensions for one anchor, chosen by the string Type and the strand
''' Count, and turns them into 2D outlines. The call order is fixed: set Type and Count, call
''' GetData to fill the dimension fields from its tables, then call GetSection with the beam
''' location to build PipeCircle, PipePLine, OutPLine and InPLine. Building the outlines also writes
''' the AnchorCross and PipeCross extents. Nothing resets the dimension fields between calls, so a
''' field that the matching GetData branch does not assign keeps whatever value it held before.
''' </summary>
Public Class Anchor
    ''' <summary>
    ''' 锚具类型
    ''' </summary>
    Enum AnchorType
        张拉断群锚 = 0
        固定端群锚 = 1
        张拉端扁锚 = 2
        固定端扁锚 = 3
        固定端扎花型锚 = 4
    End Enum

    ''' <summary>
    ''' Side length of the square plate for the FIAM group anchors, and the long side of the
    ''' rectangle for the flat anchors; GetSquareOutLine and GetRectOutLine both read it, divided by
    ''' 1000.
    ''' </summary>
    Public AnchorWidth As Double
    ''' <summary>
    ''' Only the flat-anchor branches of GetData assign this (G1, D1, A, B1, E, C1, C2);
    ''' GetRectOutLine uses it as the other side of the rectangle.
    ''' </summary>
    Public AnchorHeight As Double
    ''' <summary>
    ''' The FIAM tables and the G1 and D1 flat tables assign this; the outline builders in this
    ''' class do not read it.
    ''' </summary>
    Public FlangeThickness As Double
    ''' <summary>
    ''' Zero in the single-strand FIAM rows, where the table's own note marks the value as absent;
    ''' the other tables assign it per strand count.
    ''' </summary>
    Public AnchorLength As Double
    ''' <summary>
    ''' The FIAM tables and the GLY1, GLM1 and InGLM1 tables assign this; in the FIAM single-strand
    ''' rows it is zero.
    ''' </summary>
    Public Spacing As Double
    ''' <summary>
    ''' Only the GLY1, GLM1 and InGLM1 tables and the two fixed-end flat tables assign this; for the
    ''' FIAM types it keeps its earlier value.
    ''' </summary>
    Public EdgeOffset As Double
    ''' <summary>
    ''' Short side of the flat pipe in GetPipePLine. The A, B1, G1 and D1 tables always set it to
    ''' 19; the fixed-end C1 table sets it to values that stay below that row's PipeDiameter, and
    ''' the E, C1 and C2 tables take that table's values.
    ''' </summary>
    Public PipeWidth As Double
    ''' <summary>
    ''' Read by GetPipeCircle as the diameter of the round pipe and by GetPipePLine as the long side
    ''' of the flat pipe. A zero here, as in the FIAM single-strand rows, gives a circle of radius
    ''' zero.
    ''' </summary>
    Public PipeDiameter As Double
    ''' <summary>
    ''' Only the fixed-end B1 table assigns this field.
    ''' </summary>
    Public SleeveWidth As Double
    ''' <summary>
    ''' Read only by GetCircleLine and GetFilletOutLine. It is zero in none of the FIAM rows; the G1
    ''' and D1 flat tables also assign it.
    ''' </summary>
    Public CircleDiameter As Double
    ''' <summary>
    ''' Read by GetFilletOutLine together with CircleDiameter; zero in the FIAM one- and two-strand
    ''' rows.
    ''' </summary>
    Public BoxHeight As Double
    Public PlateThickness As Double
    ''' <summary>
    ''' Only the two fixed-end flat tables (B1 and C1) assign this field.
    ''' </summary>
    Public SleeveDiameter As Double
    ''' <summary>
    ''' Declared as Double even though the tables store only whole numbers; only the FIAM tables
    ''' assign it.
    ''' </summary>
    Public RibCount As Double

    ''' <summary>
    ''' 预埋管
    ''' </summary>
    Public PipeCircle As Circle
    ''' <summary>
    ''' 预埋管俯视图
    ''' </summary>
    Public PipePLine As Pline
    ''' <summary>
    ''' 锚板主视图
    ''' </summary>
    Public OutPLine As Pline

    ''' <summary>
    ''' 喇叭口
    ''' </summary>
    Public InPLine As Pline

    '锚板主视图最大横尺寸

    Public AnchorCrossLX As Double
    ''' <summary>
    ''' 锚板主视图最大竖尺寸
    ''' </summary>
    Public AnchorCrossHY As Double


    ''' <summary>
    ''' 预埋管纵断面图的最大横尺寸
    ''' </summary>
    Public PipeCrossLX As Double

    ''' <summary>
    ''' 预埋管纵断面图的最大竖尺寸
    ''' </summary>
    Public PipeCrossHY As Double

    ''' <summary>
    ''' 获取锚具的二维线形
    ''' </summary>
    ''' <param name="Location">锚具位于梁的上部或下部</param>
    Sub GetSection(ByVal Location As PreLocation)
        ' The circle is built first. For the flat types it returns Nothing before touching
        ' PipeCrossLX and PipeCrossHY, so the extents written by the next call stay in place.
        PipeCircle = GetPipeCircle()
        ' For the non-flat types this returns Nothing without writing the extents, so the values
        ' the circle step just set remain the reported pipe extents. Reversing these two calls
        ' would change only which step writes first, because each step writes only in the cases
        ' where the other does not.
        PipePLine = GetPipePLine(Location)
        ' Writes AnchorCrossLX and AnchorCrossHY for every type, because GetOutLine always reaches
        ' one of the two rectangle builders.
        OutPLine = GetOutLine(Location)
        ' Runs after the outer outline. For the four types it handles, it calls the same builder
        ' as GetOutLine with the same inputs, so it rewrites the anchor extents with identical
        ' values; for every other type it returns Nothing and leaves them alone.
        InPLine = GetInLine(Location)
    End Sub


    ''' <summary>
    ''' 锚具编号
    ''' </summary>
    Public Property Type As String
    ''' <summary>
    ''' 钢绞线根数
    ''' </summary>
    Public Property Count As Integer

    ''' <summary>
    ''' 锚具位于梁的端部
    ''' </summary>
    ReadOnly Property AnchorSide() As Boolean
        Get
            ' Select Case on a String compares the whole text exactly, so only these eight names
            ' give True. Any other text, including an empty or unset Type, falls to Case Else and
            ' gives False.
            Select Case Type
                Case "张拉断群锚GLM1", "张拉断群锚GLM2", "张拉断群锚GLM3", "张拉断群锚GLM4", "张拉断群锚GLM5", "张拉断群锚GLM6", "张拉断群锚GLY1", "张拉断群锚GLY2"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' 锚具位于梁的跨中
    ''' </summary>
    ReadOnly Property JointSide() As Boolean
        Get
            ' Matches eight of the flat-anchor names that GetPipeCircle, GetPipePLine and
            ' GetOutLine use to choose the rectangular shapes, so a type marked here is always
            ' drawn as a rectangle.
            Select Case Type
                Case "张拉端扁锚A", "张拉端扁锚B1", "张拉端扁锚B2", "张拉端扁锚C1", "张拉端扁锚C2", "张拉端扁锚D1", "张拉端扁锚D2", "张拉端扁锚E"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' 钢波纹管距离梁端部属于BM
    ''' </summary>
    ReadOnly Property AnchorBM() As Boolean
        Get
            ' True only for the eight G-series flat names; every other type, including the G1
            ' entry's siblings in other lists, returns False.
            Select Case Type
                Case "张拉端扁锚G1", "张拉端扁锚G2", "张拉端扁锚G3", "张拉端扁锚G4", "张拉端扁锚G5", "张拉端扁锚G6", "张拉端扁锚G7", "张拉端扁锚G8"
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' 索引编号
    ''' </summary>
    ReadOnly Property Index() As String
        Get
            ' Joins the type text and the count with a hash sign, for example type text T and
            ' count 7 give "T#7". GetData puts this text into its messages for unsupported counts.
            Return Type & "#" & Count
        End Get
    End Property

    ''' <summary>
    ''' 预埋管
    ''' </summary>
    Function GetPipeCircle() As Circle

        ' A new circle is created even for the flat types, although it is thrown away when those
        ' types return Nothing.
        Dim cir As New Circle
        ' A Double array declared with upper bound 2 has three elements, all zero, so the circle
        ' is centred on the origin.
        Dim center(2) As Double
        ' The flat types have no round pipe; every other type, including an unrecognised one, gets
        ' a circle.
        Select Case Type
            Case "张拉端扁锚A", "张拉端扁锚B1", "张拉端扁锚B2", "张拉端扁锚C1", "张拉端扁锚C2", "张拉端扁锚D1", "张拉端扁锚D2", "张拉端扁锚E", "张拉端扁锚G1"
                ' Returning here skips the centre and the extents below, so PipeCrossLX and
                ' PipeCrossHY are left for GetPipePLine to set.
                Return Nothing
            Case Else
                ' Halving the diameter and scaling by 1/1000 in one step. For example, the FIAM75
                ' row for 12 strands has PipeDiameter 90, giving a radius of 0.045.
                cir.Radius = PipeDiameter / 2000
        End Select
        ' The centre array is assigned after the radius. Its values are the zeros from the
        ' declaration above.
        cir.Center = center
        ' Twice the radius, so the extents equal the scaled diameter. With PipeDiameter 90 both
        ' PipeCrossLX and PipeCrossHY become 0.09, the same size in both directions because the
        ' section is round.
        PipeCrossLX = 2 * PipeDiameter / 2000
        PipeCrossHY = 2 * PipeDiameter / 2000
        Return cir
    End Function

    ''' <summary>
    ''' 预埋管俯视图
    ''' </summary>
    ''' <param name="Location">锚具位于梁的顶部还是底部</param>
    Function GetPipePLine(ByVal Location As PreLocation) As Pline

        ' Declared without New; it is created only inside the flat-type branch, which is the only
        ' branch that uses it.
        Dim fillet As RectangleFillet

        ' Only the flat types get a top view of the pipe; for all others the Select matches
        ' nothing and the function ends at the final Return Nothing.
        Select Case Type
            Case "张拉端扁锚A", "张拉端扁锚B1", "张拉端扁锚B2", "张拉端扁锚C1", "张拉端扁锚C2", "张拉端扁锚D1", "张拉端扁锚D2", "张拉端扁锚E", "张拉端扁锚G1"

                ' A fresh fillet rectangle on every call, so nothing carries over from an earlier
                ' drawing.
                fillet = New RectangleFillet

                ' The location turns the rectangle by 90 degrees. At the top, PipeDiameter is the
                ' height and PipeWidth the width. For example, flat anchor A with 3 strands
                ' (PipeDiameter 60, PipeWidth 19) gives height 0.06, width 0.019, PipeCrossLX
                ' 0.038 and PipeCrossHY 0.12.
                If Location = PreLocation.顶板纵向束 Then
                    fillet.Height = PipeDiameter / 1000
                    fillet.Width = PipeWidth / 1000
                    PipeCrossLX = 2 * PipeWidth / 1000
                    PipeCrossHY = 2 * PipeDiameter / 1000
                Else
                    ' Any location other than Top takes this branch, with the two sides swapped.
                    ' The same A, 3-strand row gives height 0.019, width 0.06, PipeCrossLX 0.12
                    ' and PipeCrossHY 0.038. Each extent stays twice the scaled side it lies
                    ' along.
                    fillet.Height = PipeWidth / 1000
                    fillet.Width = PipeDiameter / 1000
                    PipeCrossLX = 2 * PipeDiameter / 1000
                    PipeCrossHY = 2 * PipeWidth / 1000
                End If
                ' The corner radius is half the shorter scaled side, whichever way the rectangle
                ' is turned; with PipeDiameter 60 and PipeWidth 19 it is 0.0095.
                fillet.Radius = Math.Min(PipeDiameter, PipeWidth) / 2000
                ' Only the outline polyline is returned. The extents have already been written to
                ' the shared fields before the return.
                Return fillet.GetOutLine()

        End Select
        ' Reached for every non-flat type. The PipeCross fields are not touched here, so they keep
        ' what GetPipeCircle wrote.
        Return Nothing
    End Function

    ''' <summary>
    ''' 锚板主视图
    ''' </summary>
    Function GetOutLine(ByVal Location As PreLocation) As Pline
        ' The flat types get a rectangle that depends on location. Every other text, including
        ' one that GetData has no table for, falls to the square built from AnchorWidth.
        Select Case Type
            Case "张拉端扁锚A", "张拉端扁锚B1", "张拉端扁锚B2", "张拉端扁锚C1", "张拉端扁锚C2", "张拉端扁锚D1", "张拉端扁锚D2", "张拉端扁锚E", "张拉端扁锚G1"
                ' Delegates to GetRectOutLine, which also writes AnchorCrossLX and AnchorCrossHY
                ' from AnchorWidth and AnchorHeight.
                Return GetRectOutLine(Location)
            Case Else
                ' The square builder ignores the location because both of its sides are
                ' AnchorWidth, so turning it would change nothing.
                Return GetSquareOutLine()
        End Select
    End Function

    ''' <summary>
    ''' 喇叭口
    ''' </summary>
    Function GetInLine(ByVal Location As PreLocation) As Pline
        ' Only four types get an inner outline. It is the same shape as the outer outline, built
        ' by the same builders from the same fields.
        Select Case Type
            ' Matches the case GetOutLine takes for these two flat types, so InPLine and OutPLine
            ' come out the same size for them.
            Case "张拉端扁锚A", "张拉端扁锚B1"
                Return GetRectOutLine(Location)
            ' The two FIAM types whose square is repeated here; FIAM96 and the other group types
            ' are not listed and get Nothing.
            Case "张拉断群锚FIAM60", "张拉断群锚FIAM75"
                Return GetSquareOutLine()
        End Select
        ' Reached for every type not listed above. Callers must accept InPLine being Nothing.
        Return Nothing
    End Function

    Private Function GetSquareOutLine() As Pline
        ' Both sides come from AnchorWidth, so the outline is square whatever the location.
        Dim cir As New Rectangle
        cir.Height = AnchorWidth / 1000
        cir.Width = AnchorWidth / 1000
        ' The extents are one and a half times the scaled side. For example, FIAM60 with 6 strands
        ' has AnchorWidth 190, giving a 0.19 square and extents of 0.285 in both directions.
        AnchorCrossLX = 1.5 * AnchorWidth / 1000
        AnchorCrossHY = 1.5 * AnchorWidth / 1000
        ' Returns the polyline after the extent fields are written, so those fields match this
        ' square when the call returns.
        Return cir.GetOutLine
    End Function


    Private Function GetCircleLine() As Pline
        ' Builds a circle polyline at the origin from CircleDiameter. It writes no extent fields,
        ' unlike the other outline builders.
        Dim cir As New Circle
        ' The scaled CircleDiameter is used directly as the radius, without the halving that
        ' GetPipeCircle applies; CircleDiameter 132 gives a radius of 0.132.
        cir.Radius = CircleDiameter / 1000
        Dim center(2) As Double
        cir.Center = center
        Return cir.GetPline
    End Function
    Private Function GetRectOutLine(location As PreLocation) As Pline
        ' A plain rectangle with no fillet; its orientation depends on the location.
        Dim anchorO As New Rectangle
        ' At the top, AnchorWidth runs vertically. For example, flat anchor A with 3 strands
        ' (AnchorWidth 200, AnchorHeight 80) gives height 0.2, width 0.08, AnchorCrossLX 0.12 and
        ' AnchorCrossHY 0.3.
        If location = PreLocation.顶板纵向束 Then

            anchorO.Height = AnchorWidth / 1000
            anchorO.Width = AnchorHeight / 1000
            AnchorCrossLX = 1.5 * AnchorHeight / 1000
            AnchorCrossHY = 1.5 * AnchorWidth / 1000
        Else
            ' Any other location lays AnchorWidth horizontally. The same row gives width 0.2,
            ' height 0.08, AnchorCrossLX 0.3 and AnchorCrossHY 0.12, so each extent is 1.5 times
            ' the side along that axis.
            anchorO.Height = AnchorHeight / 1000
            anchorO.Width = AnchorWidth / 1000
            AnchorCrossLX = 1.5 * AnchorWidth / 1000
            AnchorCrossHY = 1.5 * AnchorHeight / 1000
        End If
        ' The shape and the extents always come from the same pair of fields. A type whose branch
        ' leaves AnchorHeight unset gets a rectangle built from whatever AnchorHeight last held.
        Return anchorO.GetOutLine()
    End Function
    Private Function GetFilletOutLine(location As PreLocation) As Pline
        ' A filleted box made from CircleDiameter and BoxHeight, turned by location in the same
        ' way as GetPipePLine. It writes no extent fields.
        Dim fillet As New RectangleFillet
        ' At the top, CircleDiameter is the height and BoxHeight the width; otherwise the two are
        ' swapped.
        If location = PreLocation.顶板纵向束 Then
            fillet.Height = CircleDiameter / 1000
            fillet.Width = BoxHeight / 1000
        Else
            fillet.Height = BoxHeight / 1000
            fillet.Width = CircleDiameter / 1000
        End If
        ' A fixed corner radius of 10 scaled by 1/1000, that is 0.01, whatever the box size.
        fillet.Radius = 10 / 1000
        Return fillet.GetOutLine()
    End Function

    ''' <summary>
    ''' 获取锚具数据
    ''' </summary>
    Sub GetData()

        ' The outer Select picks the table by exact type text. A type text that matches no case
        ' does nothing at all and shows no message, so every field keeps its previous value.
        Select Case Type
            ' In this table one row can cover several counts. Counts that have no row (for example
            ' 2, 10, 11 or 13) reach the Case Else message.
            Case "张拉断群锚FIAM60"

                '张拉断面群锚锚具,6根需张拉钢绞线
                Select Case Count
                    ' The single-strand row sets every box and rib field to zero. As a result
                    ' GetPipeCircle yields a zero radius and zero pipe extents, while the square
                    ' plate still gets AnchorWidth 80, scaled to 0.08.
                    Case 1
                        CircleDiameter = 48
                        FlangeThickness = 55
                        AnchorWidth = 80
                        AnchorLength = 0 '没有

                        PipeDiameter = 0
                        BoxHeight = 0
                        PlateThickness = 0
                        Spacing = 0
                        RibCount = 0
                        '张拉断面群锚Ⅱ-5
                    Case 3
                        ' Each row assigns the same nine fields, so switching between supported
                        ' counts of this type fully replaces the earlier values of those fields.
                        CircleDiameter = 90
                        FlangeThickness = 55
                        AnchorWidth = 135
                        AnchorLength = 135

                        PipeDiameter = 56
                        BoxHeight = 160
                        PlateThickness = 10
                        Spacing = 50
                        RibCount = 4

                        '张拉断面群锚Ⅲ-5
                    Case 4
                        CircleDiameter = 105
                        FlangeThickness = 55
                        AnchorWidth = 150
                        AnchorLength = 145

                        PipeDiameter = 56
                        BoxHeight = 190
                        PlateThickness = 14
                        Spacing = 50
                        RibCount = 5

                        '张拉断面群锚Ⅳ-5
                    Case 5
                        CircleDiameter = 114
                        FlangeThickness = 55
                        AnchorWidth = 165
                        AnchorLength = 160

                        PipeDiameter = 67
                        BoxHeight = 210
                        PlateThickness = 16
                        Spacing = 50
                        RibCount = 5


                        '张拉断面群锚Ⅴ-5
                    Case 6, 7
                        ' Counts 6 and 7 share one row, as do 8 and 9 below. For example, a
                        ' 7-strand anchor is drawn with the same 190 square and a pipe of diameter
                        ' 77.
                        CircleDiameter = 132
                        FlangeThickness = 60
                        AnchorWidth = 190
                        AnchorLength = 175

                        PipeDiameter = 77
                        BoxHeight = 240
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6

                        '张拉断面群锚Ⅵ-5
                    Case 8, 9
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215


                        PipeDiameter = 87
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6

                        '张拉断面群锚Ⅸ-5
                    Case 12
                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250


                        PipeDiameter = 92
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7


                        '张拉断面群锚Ⅺ-5
                    Case 14
                        CircleDiameter = 192
                        FlangeThickness = 80
                        AnchorWidth = 270
                        AnchorLength = 285


                        PipeDiameter = 97
                        BoxHeight = 350
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7

                        '张拉断面群锚Ⅻ-5
                    Case 16
                        CircleDiameter = 196
                        FlangeThickness = 80
                        AnchorWidth = 290
                        AnchorLength = 285


                        PipeDiameter = 102
                        BoxHeight = 370
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7

                        '张拉断面群锚ⅩⅥ-5
                    Case 19
                        CircleDiameter = 215
                        FlangeThickness = 90
                        AnchorWidth = 310
                        AnchorLength = 305


                        PipeDiameter = 107
                        BoxHeight = 400
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8

                        '张拉断面群锚ⅩⅨ-5
                    Case 22
                        CircleDiameter = 235
                        FlangeThickness = 90
                        AnchorWidth = 340
                        AnchorLength = 345

                        PipeDiameter = 117
                        BoxHeight = 430
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8


                        '张拉断面群锚ⅩⅩ-5
                    Case 24
                        CircleDiameter = 240
                        FlangeThickness = 100
                        AnchorWidth = 350
                        AnchorLength = 350


                        PipeDiameter = 117
                        BoxHeight = 450
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8


                        '张拉断面群锚ⅩⅩⅣ-5
                    Case 27
                        CircleDiameter = 260
                        FlangeThickness = 100
                        AnchorWidth = 380
                        AnchorLength = 380


                        PipeDiameter = 117
                        BoxHeight = 480
                        PlateThickness = 20
                        Spacing = 70
                        RibCount = 8

                        '张拉断面群锚ⅩⅩⅦ-5
                    Case 31
                        CircleDiameter = 270
                        FlangeThickness = 100
                        AnchorWidth = 390
                        AnchorLength = 380


                        PipeDiameter = 132
                        BoxHeight = 520
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 9

                        '张拉断面群锚Ⅲ-37
                    Case 37
                        CircleDiameter = 300
                        FlangeThickness = 110
                        AnchorWidth = 430
                        AnchorLength = 450


                        PipeDiameter = 142
                        BoxHeight = 570
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 10

                    ' Shows a modal message containing Index, then falls through without an
                    ' exception. The fields keep their earlier values, so a later GetSection draws
                    ' the previous anchor's sizes.
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具。")
                End Select

            ' Unlike FIAM60, this table has a row for every count from 1 to 37, either its own or
            ' a shared one. Its pipe diameters also step in tens, not the odd values of FIAM60.
            Case "张拉断群锚FIAM75"

                Select Case Count

                    ' Same zeroed shape as the FIAM60 single-strand row, except that
                    ' FlangeThickness is 50 here.
                    Case 1

                        CircleDiameter = 48
                        FlangeThickness = 50
                        AnchorWidth = 80
                        AnchorLength = 0 '没有

                        PipeDiameter = 0
                        BoxHeight = 0
                        PlateThickness = 0
                        Spacing = 0
                        RibCount = 0
                    ' The two-strand row keeps the single-strand plate but sets PipeDiameter to
                    ' 50, so the pipe circle has radius 0.025 while BoxHeight, ribs and spacing
                    ' stay zero.
                    Case 2

                        CircleDiameter = 48
                        FlangeThickness = 50
                        AnchorWidth = 80
                        AnchorLength = 0 '没有

                        PipeDiameter = 50
                        BoxHeight = 0
                        PlateThickness = 0
                        Spacing = 0
                        RibCount = 0

                    Case 3
                        CircleDiameter = 90
                        FlangeThickness = 50
                        AnchorWidth = 135
                        AnchorLength = 135


                        PipeDiameter = 50
                        BoxHeight = 160
                        PlateThickness = 10
                        Spacing = 50
                        RibCount = 4
                    Case 4
                        CircleDiameter = 105
                        FlangeThickness = 55
                        AnchorWidth = 150
                        AnchorLength = 145

                        PipeDiameter = 55
                        BoxHeight = 190
                        PlateThickness = 14
                        Spacing = 50
                        RibCount = 5
                    Case 5
                        CircleDiameter = 114
                        FlangeThickness = 55
                        AnchorWidth = 165
                        AnchorLength = 160


                        PipeDiameter = 55
                        BoxHeight = 210
                        PlateThickness = 16
                        Spacing = 50
                        RibCount = 5

                    ' Counts 6 and 7 have separate rows with identical values; the same holds for
                    ' 8 and 9, for 10 and 11, and for 12 and 13.
                    Case 6
                        CircleDiameter = 132
                        FlangeThickness = 60
                        AnchorWidth = 190
                        AnchorLength = 175


                        PipeDiameter = 70
                        BoxHeight = 240
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6
                    Case 7
                        CircleDiameter = 132
                        FlangeThickness = 60
                        AnchorWidth = 190
                        AnchorLength = 175


                        PipeDiameter = 70
                        BoxHeight = 240
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6
                    Case 8
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215


                        PipeDiameter = 80
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6

                    Case 9
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215

                        PipeDiameter = 80
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6

                    Case 10
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215


                        PipeDiameter = 90
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6
                    Case 11
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215


                        PipeDiameter = 90
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6

                    Case 12
                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250


                        PipeDiameter = 90
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 13
                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250


                        PipeDiameter = 90
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 14
                        CircleDiameter = 192
                        FlangeThickness = 80
                        AnchorWidth = 270
                        AnchorLength = 285


                        PipeDiameter = 90
                        BoxHeight = 350
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    ' The rows for 15 and 17 use a 300 plate with a 250 length. The rows for 18
                    ' and 20 go back to the 250 plate of the 12-strand row, so AnchorWidth does
                    ' not grow steadily with Count in this table.
                    Case 15
                        CircleDiameter = 200
                        FlangeThickness = 70
                        AnchorWidth = 300
                        AnchorLength = 250


                        PipeDiameter = 90
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7

                    Case 16
                        CircleDiameter = 196
                        FlangeThickness = 80
                        AnchorWidth = 290
                        AnchorLength = 285


                        PipeDiameter = 90
                        BoxHeight = 370
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 17
                        CircleDiameter = 200
                        FlangeThickness = 70
                        AnchorWidth = 300
                        AnchorLength = 250

                        PipeDiameter = 90
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7


                    Case 18
                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250


                        PipeDiameter = 100
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7

                    Case 19
                        CircleDiameter = 215
                        FlangeThickness = 90
                        AnchorWidth = 310
                        AnchorLength = 305

                        PipeDiameter = 100
                        BoxHeight = 400
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8

                    Case 20

                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250


                        PipeDiameter = 120
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7

                    ' From here on, counts are grouped in single Case lines. For example, 26
                    ' strands take the 25-to-27 row: a 380 square and a pipe diameter of 120.
                    Case 21, 22
                        CircleDiameter = 235
                        FlangeThickness = 90
                        AnchorWidth = 340
                        AnchorLength = 345

                        PipeDiameter = 120
                        BoxHeight = 430
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8

                    Case 23, 24

                        CircleDiameter = 240
                        FlangeThickness = 100
                        AnchorWidth = 350
                        AnchorLength = 350


                        PipeDiameter = 120
                        BoxHeight = 450
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8

                    Case 25, 26, 27

                        CircleDiameter = 260
                        FlangeThickness = 100
                        AnchorWidth = 380
                        AnchorLength = 380


                        PipeDiameter = 120
                        BoxHeight = 480
                        PlateThickness = 20
                        Spacing = 70
                        RibCount = 8
                    ' The 28- and 29-strand row uses the 350 plate again, smaller than the 380
                    ' plate of the row before it.
                    Case 28, 29


                        CircleDiameter = 240
                        FlangeThickness = 100
                        AnchorWidth = 350
                        AnchorLength = 350


                        PipeDiameter = 130
                        BoxHeight = 450
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8

                    Case 30, 31

                        CircleDiameter = 270
                        FlangeThickness = 100
                        AnchorWidth = 390
                        AnchorLength = 380


                        PipeDiameter = 130
                        BoxHeight = 520
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 9

                    Case 32, 33, 34

                        CircleDiameter = 270
                        FlangeThickness = 100
                        AnchorWidth = 390
                        AnchorLength = 380

                        PipeDiameter = 140
                        BoxHeight = 520
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 9


                    Case 35, 36, 37

                        CircleDiameter = 300
                        FlangeThickness = 110
                        AnchorWidth = 430
                        AnchorLength = 450


                        PipeDiameter = 140
                        BoxHeight = 570
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 10


                    ' Reached only for counts outside 1 to 37, because every count from 1 to 37
                    ' has a row above.
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具。")
                End Select

            ' The rows here repeat the FIAM60 values row for row, including the shared 6/7 and 8/9
            ' rows. Counts with no row get the message.
            Case "张拉断群锚FIAM96"

                Select Case Count
                    Case 1
                        CircleDiameter = 48
                        FlangeThickness = 55
                        AnchorWidth = 80
                        AnchorLength = 0 '没有

                        PipeDiameter = 0
                        BoxHeight = 0
                        PlateThickness = 0
                        Spacing = 0
                        RibCount = 0
                    Case 3
                        CircleDiameter = 90
                        FlangeThickness = 55
                        AnchorWidth = 135
                        AnchorLength = 135

                        PipeDiameter = 56
                        BoxHeight = 160
                        PlateThickness = 10
                        Spacing = 50
                        RibCount = 4
                    Case 4
                        CircleDiameter = 105
                        FlangeThickness = 55
                        AnchorWidth = 150
                        AnchorLength = 145

                        PipeDiameter = 56
                        BoxHeight = 190
                        PlateThickness = 14
                        Spacing = 50
                        RibCount = 5
                    Case 5
                        CircleDiameter = 114
                        FlangeThickness = 55
                        AnchorWidth = 165
                        AnchorLength = 160

                        PipeDiameter = 67
                        BoxHeight = 210
                        PlateThickness = 16
                        Spacing = 50
                        RibCount = 5
                    Case 6, 7
                        CircleDiameter = 132
                        FlangeThickness = 60
                        AnchorWidth = 190
                        AnchorLength = 175

                        PipeDiameter = 77
                        BoxHeight = 240
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6
                    Case 8, 9
                        CircleDiameter = 158
                        FlangeThickness = 60
                        AnchorWidth = 215
                        AnchorLength = 215

                        PipeDiameter = 87
                        BoxHeight = 270
                        PlateThickness = 16
                        Spacing = 60
                        RibCount = 6
                    Case 12
                        CircleDiameter = 170
                        FlangeThickness = 70
                        AnchorWidth = 250
                        AnchorLength = 250

                        PipeDiameter = 92
                        BoxHeight = 320
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 14
                        CircleDiameter = 192
                        FlangeThickness = 80
                        AnchorWidth = 270
                        AnchorLength = 285

                        PipeDiameter = 97
                        BoxHeight = 350
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 16
                        CircleDiameter = 196
                        FlangeThickness = 80
                        AnchorWidth = 290
                        AnchorLength = 285

                        PipeDiameter = 102
                        BoxHeight = 370
                        PlateThickness = 18
                        Spacing = 60
                        RibCount = 7
                    Case 19
                        CircleDiameter = 215
                        FlangeThickness = 90
                        AnchorWidth = 310
                        AnchorLength = 305

                        PipeDiameter = 107
                        BoxHeight = 400
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8
                    Case 22
                        CircleDiameter = 235
                        FlangeThickness = 90
                        AnchorWidth = 340
                        AnchorLength = 345

                        PipeDiameter = 117
                        BoxHeight = 430
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8
                    Case 24
                        CircleDiameter = 240
                        FlangeThickness = 100
                        AnchorWidth = 350
                        AnchorLength = 350

                        PipeDiameter = 117
                        BoxHeight = 450
                        PlateThickness = 20
                        Spacing = 60
                        RibCount = 8
                    Case 27
                        CircleDiameter = 260
                        FlangeThickness = 100
                        AnchorWidth = 380
                        AnchorLength = 380

                        PipeDiameter = 117
                        BoxHeight = 480
                        PlateThickness = 20
                        Spacing = 70
                        RibCount = 8
                    Case 31
                        CircleDiameter = 270
                        FlangeThickness = 100
                        AnchorWidth = 390
                        AnchorLength = 380

                        PipeDiameter = 132
                        BoxHeight = 520
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 9
                    Case 37
                        CircleDiameter = 300
                        FlangeThickness = 110
                        AnchorWidth = 430
                        AnchorLength = 450

                        PipeDiameter = 142
                        BoxHeight = 570
                        PlateThickness = 22
                        Spacing = 70
                        RibCount = 10

                    ' Same behaviour as the other Case Else branches: a modal message, then the
                    ' fields stay as they were.
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具。")
                End Select

            ' This table sets the plate, the edge offset, spacing, box height, plate thickness and
            ' pipe diameter. It never assigns CircleDiameter, FlangeThickness, AnchorHeight or
            ' RibCount.
            Case "张拉端扎花型锚GLY1"
                Select Case Count
                    Case 3


                        ' The type text does not match any of the names in the flat lists, so
                        ' GetOutLine draws a square from this AnchorWidth; for 3 strands that is
                        ' 0.12 per side, with extents of 0.18.
                        AnchorWidth = 120
                        AnchorLength = 180
                        EdgeOffset = 110

                        Spacing = 200
                        BoxHeight = 180
                        PlateThickness = 10
                        PipeDiameter = 56

                    Case 4

                        AnchorWidth = 150
                        AnchorLength = 240
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 190
                        PlateThickness = 14
                        PipeDiameter = 56

                    Case 5

                        AnchorWidth = 170
                        AnchorLength = 300
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 67

                    Case 7 'GLY1 7

                        AnchorWidth = 200
                        AnchorLength = 380
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 77

                    Case 8

                        AnchorWidth = 210
                        AnchorLength = 420
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 87

                    Case 9 'GLY1 10

                        AnchorWidth = 220
                        AnchorLength = 440
                        EdgeOffset = 120

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 87

                    Case 12 '10

                        AnchorWidth = 250
                        AnchorLength = 500
                        EdgeOffset = 135

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 92

                    Case 19 '20

                        AnchorWidth = 300
                        AnchorLength = 720
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 107

                    Case 27 '30

                        AnchorWidth = 350
                        AnchorLength = 860
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 117

                    ' Counts 6, 10, 11 and the other counts without a row stop here with the
                    ' message.
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具。")
                End Select

            ' The GLM1 table groups counts into ranges; for example, 11 strands fall in the
            ' 10-to-13 row, with AnchorWidth 250 and PipeDiameter 90.
            Case "张拉端扎花型锚GLM1"

                Select Case Count
                    ' Two and three strands share the smallest row. Its pipe diameter is 50,
                    ' against 56 in the GLY1 three-strand row.
                    Case 2, 3

                        AnchorWidth = 120
                        AnchorLength = 180
                        EdgeOffset = 110

                        Spacing = 200
                        BoxHeight = 180
                        PlateThickness = 10
                        PipeDiameter = 50

                    Case 4

                        AnchorWidth = 150
                        AnchorLength = 240
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 190
                        PlateThickness = 14
                        PipeDiameter = 55


                    Case 5

                        AnchorWidth = 170
                        AnchorLength = 300
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 55
                    Case 6, 7

                        AnchorWidth = 200
                        AnchorLength = 380
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 70

                    Case 8, 9

                        AnchorWidth = 220
                        AnchorLength = 420
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 80

                    Case 10, 11, 12, 13

                        AnchorWidth = 250
                        AnchorLength = 440
                        EdgeOffset = 120

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 90

                    Case 14, 15, 16

                        AnchorWidth = 260
                        AnchorLength = 500
                        EdgeOffset = 135

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 90
                    Case 17

                        AnchorWidth = 290
                        AnchorLength = 720
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 90

                    Case 18, 19

                        AnchorWidth = 300
                        AnchorLength = 860
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 100

                    Case Else
                        ' The message here carries an extra clause after the type index, unlike
                        ' the plain FIAM and GLY1 messages.
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具.计算孔道长度时用不到。")
                End Select


            ' GetPipeCircle sizes the round pipe from the PipeDiameter set here.
            Case "张拉端扎花型锚InGLM1"
                Select Case Count
                    'InGLM1
                    Case 3

                        ' Each row matches the GLY1 row for the same count.
                        AnchorWidth = 120
                        AnchorLength = 180
                        EdgeOffset = 110

                        Spacing = 200
                        BoxHeight = 180
                        PlateThickness = 10
                        PipeDiameter = 56
                    Case 4

                        AnchorWidth = 150
                        AnchorLength = 240
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 190
                        PlateThickness = 14
                        PipeDiameter = 56
                        'InGLM2?
                    Case 5

                        AnchorWidth = 170
                        AnchorLength = 300
                        EdgeOffset = 110

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 67

                        'InGLM-a3

                    Case 7

                        AnchorWidth = 200
                        AnchorLength = 380
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 210
                        PlateThickness = 16
                        PipeDiameter = 77
                        'InGLM3-a4
                    Case 8

                        AnchorWidth = 210
                        AnchorLength = 420
                        EdgeOffset = 120

                        Spacing = 250
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 87

                        'InGLM4-a4
                    Case 9

                        AnchorWidth = 220
                        AnchorLength = 440
                        EdgeOffset = 120

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 87
                        'InGLM4-a6
                    Case 12

                        AnchorWidth = 250
                        AnchorLength = 500
                        EdgeOffset = 135

                        Spacing = 300
                        BoxHeight = 240
                        PlateThickness = 16
                        PipeDiameter = 92

                        'InGLM4-a6

                    Case 19

                        AnchorWidth = 300
                        AnchorLength = 720
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 107
                        'InGLM4-a10
                    Case 27

                        AnchorWidth = 350
                        AnchorLength = 860
                        EdgeOffset = 135

                        Spacing = 360
                        BoxHeight = 270
                        PlateThickness = 20
                        PipeDiameter = 117

                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具。")
                End Select


            ' Each G1 row sets both the flat plate (AnchorWidth by AnchorHeight) and the flat pipe
            ' (PipeDiameter by 19). The type text is in the flat lists used by the outline
            ' builders, so these fields are drawn as a rectangular plate and a flat pipe.
            Case "张拉端扁锚G1"
                Select Case Count
                    Case 2

                        ' For 2 strands, CircleDiameter 80 and BoxHeight 48 would give
                        ' GetFilletOutLine a box of 0.08 by 0.048 with corners of 0.01.
                        CircleDiameter = 80
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 150


                        AnchorWidth = 140
                        AnchorHeight = 70


                        PipeDiameter = 50
                        PipeWidth = 19
                        'G2-1
                    Case 3

                        CircleDiameter = 128
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 180


                        AnchorWidth = 190
                        AnchorHeight = 70

                        PipeDiameter = 60
                        PipeWidth = 19
                        'G2-2
                    Case 4

                        CircleDiameter = 160
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 240


                        AnchorWidth = 230
                        AnchorHeight = 70

                        PipeDiameter = 70
                        PipeWidth = 19

                        'G2-3
                    Case 5

                        CircleDiameter = 185
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 280


                        AnchorWidth = 260
                        AnchorHeight = 70

                        PipeDiameter = 90
                        PipeWidth = 19
                    ' Counts outside 2 to 5 get the message with the extra clause and keep the
                    ' earlier values.
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select

            ' This table has the same layout as the G1 table, with smaller plates and pipes. Its
            ' type text is in the flat lists, so AnchorWidth and AnchorHeight drive GetRectOutLine
            ' and the pipe fields drive GetPipePLine.
            Case "张拉端扁锚D1"
                Select Case Count
                    Case 2
                        CircleDiameter = 77
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 130


                        AnchorWidth = 120
                        AnchorHeight = 70


                        PipeDiameter = 40
                        PipeWidth = 19
                        'D-1
                    Case 3
                        CircleDiameter = 108
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 160


                        AnchorWidth = 150
                        AnchorHeight = 70

                        PipeDiameter = 50
                        PipeWidth = 19
                        'D-2
                    Case 4
                        CircleDiameter = 140
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 180


                        AnchorWidth = 190
                        AnchorHeight = 70

                        PipeDiameter = 60
                        PipeWidth = 19
                        'D-3
                    Case 5
                        CircleDiameter = 170
                        BoxHeight = 48
                        FlangeThickness = 50
                        AnchorLength = 240


                        AnchorWidth = 230
                        AnchorHeight = 70

                        PipeDiameter = 70
                        PipeWidth = 19

                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select

            ' One of the two flat types that GetInLine also handles, so its rectangle is returned
            ' as both the outer and the inner outline. Its rows set only the plate and pipe sizes.
            Case "张拉端扁锚A"

                Select Case Count
                    Case 2
                        AnchorWidth = 150
                        AnchorHeight = 75
                        '老锚具
                        PipeDiameter = 50
                        PipeWidth = 19
                    Case 3
                        AnchorWidth = 200
                        AnchorHeight = 80
                        PipeDiameter = 60
                        PipeWidth = 19

                    Case 4
                        AnchorWidth = 250
                        AnchorHeight = 85
                        PipeDiameter = 70
                        PipeWidth = 19

                    Case 5
                        AnchorWidth = 300
                        AnchorHeight = 90
                        PipeDiameter = 90
                        PipeWidth = 19
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select

            ' This table sets the plate and the flat pipe; the pipe rows are those of the A and G1
            ' tables for the same count.
            Case "张拉端扁锚B1"

                Select Case Count
                    Case 2
                        AnchorWidth = 120
                        AnchorHeight = 75
                        PipeDiameter = 50
                        PipeWidth = 19
                    Case 3
                        AnchorWidth = 150
                        AnchorHeight = 75
                        PipeDiameter = 60
                        PipeWidth = 19
                    Case 4
                        AnchorWidth = 190
                        AnchorHeight = 80
                        PipeDiameter = 70
                        PipeWidth = 19
                    Case 5
                        AnchorWidth = 240
                        AnchorHeight = 80
                        PipeDiameter = 90
                        PipeWidth = 19
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select

            ' E rows set the plate, a length and the flat pipe; the pipe rows, like those of C1 and
            ' C2 below, are the fixed-end C1 table's for the same count.
            Case "张拉端扁锚E"
                Select Case Count
                    Case 3
                        AnchorWidth = 290
                        AnchorHeight = 90
                        AnchorLength = 950
                        PipeDiameter = 75
                        PipeWidth = 56
                    Case 4
                        AnchorWidth = 390
                        AnchorHeight = 90
                        AnchorLength = 1300
                        PipeDiameter = 75
                        PipeWidth = 56
                    Case 7
                        AnchorWidth = 450
                        AnchorHeight = 90
                        AnchorLength = 1300
                        PipeDiameter = 100
                        PipeWidth = 77
                    Case 12
                        AnchorWidth = 450
                        AnchorHeight = 230
                        AnchorLength = 1300
                        PipeDiameter = 130
                        PipeWidth = 92
                    Case 19
                        AnchorWidth = 570
                        AnchorHeight = 230
                        AnchorLength = 1300
                        PipeDiameter = 140
                        PipeWidth = 107
                    Case 31
                        AnchorWidth = 810
                        AnchorHeight = 260
                        AnchorLength = 1700
                        PipeDiameter = 180
                        PipeWidth = 132
                    Case 37
                        AnchorWidth = 1050
                        AnchorHeight = 370
                        AnchorLength = 2000
                        PipeDiameter = 195
                        PipeWidth = 142
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select
            ' The C1 and C2 tables hold identical rows; both names appear in the flat lists, so
            ' they are drawn as rectangles. Here AnchorHeight can exceed AnchorWidth, for example
            ' 210 by 190 for 4 strands.
            Case "张拉端扁锚C1"
                Select Case Count
                    Case 4
                        AnchorWidth = 190
                        AnchorHeight = 210
                        AnchorLength = 950
                        PipeDiameter = 75
                        PipeWidth = 56
                    Case 7
                        AnchorWidth = 210
                        AnchorHeight = 230
                        AnchorLength = 1150
                        PipeDiameter = 100
                        PipeWidth = 77
                    Case 12
                        AnchorWidth = 390
                        AnchorHeight = 330
                        AnchorLength = 1300
                        PipeDiameter = 130
                        PipeWidth = 92
                    Case 19
                        AnchorWidth = 390
                        AnchorHeight = 470
                        AnchorLength = 1300
                        PipeDiameter = 140
                        PipeWidth = 107

                    Case 31
                        AnchorWidth = 570
                        AnchorHeight = 510
                        AnchorLength = 1700
                        PipeDiameter = 180
                        PipeWidth = 132
                    Case 37
                        AnchorWidth = 690
                        AnchorHeight = 510
                        AnchorLength = 2000
                        PipeDiameter = 195
                        PipeWidth = 142
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")

                End Select
            ' Duplicates the C1 rows value for value; a change to one table does not carry over to
            ' the other.
            Case "张拉端扁锚C2"
                Select Case Count
                    Case 4
                        AnchorWidth = 190
                        AnchorHeight = 210
                        AnchorLength = 950
                        PipeDiameter = 75
                        PipeWidth = 56
                    Case 7
                        AnchorWidth = 210
                        AnchorHeight = 230
                        AnchorLength = 1150
                        PipeDiameter = 100
                        PipeWidth = 77
                    Case 12
                        AnchorWidth = 390
                        AnchorHeight = 330
                        AnchorLength = 1300
                        PipeDiameter = 130
                        PipeWidth = 92
                    Case 19
                        AnchorWidth = 390
                        AnchorHeight = 470
                        AnchorLength = 1300
                        PipeDiameter = 140
                        PipeWidth = 107

                    Case 31
                        AnchorWidth = 570
                        AnchorHeight = 510
                        AnchorLength = 1700
                        PipeDiameter = 180
                        PipeWidth = 132
                    Case 37
                        AnchorWidth = 690
                        AnchorHeight = 510
                        AnchorLength = 2000
                        PipeDiameter = 195
                        PipeWidth = 142
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select
            ' Fixed-end rows set length, offset, sleeve and pipe data. GetOutLine draws the plate
            ' as a square as wide as the sleeve, and GetPipeCircle draws a round pipe from the
            ' PipeDiameter set here.
            Case "固定端扁锚B1"

                Select Case Count
                    Case 2
                        AnchorLength = 310
                        EdgeOffset = 150
                        SleeveDiameter = 140
                        PipeDiameter = 45
                        SleeveWidth = 60
                    Case 3
                        AnchorLength = 400
                        EdgeOffset = 150
                        SleeveDiameter = 150
                        PipeDiameter = 56
                        SleeveWidth = 75
                    Case 4
                        AnchorLength = 420
                        EdgeOffset = 150
                        SleeveDiameter = 160
                        PipeDiameter = 56
                        SleeveWidth = 75
                    Case 5
                        AnchorLength = 480
                        EdgeOffset = 150
                        SleeveDiameter = 180
                        PipeDiameter = 67
                        SleeveWidth = 90
                    Case 7
                        AnchorLength = 510
                        EdgeOffset = 150
                        SleeveDiameter = 190
                        PipeDiameter = 77
                        SleeveWidth = 100
                    Case 8
                        AnchorLength = 530
                        EdgeOffset = 150
                        SleeveDiameter = 200
                        PipeDiameter = 82
                        SleeveWidth = 100
                    Case 9
                        AnchorLength = 540
                        EdgeOffset = 150
                        SleeveDiameter = 215
                        PipeDiameter = 87
                        SleeveWidth = 120
                    Case 12
                        AnchorLength = 560
                        EdgeOffset = 150
                        SleeveDiameter = 240
                        PipeDiameter = 92
                        SleeveWidth = 130
                    Case 19
                        AnchorLength = 630
                        EdgeOffset = 150
                        SleeveDiameter = 280
                        PipeDiameter = 107
                        SleeveWidth = 140
                    Case 22
                        AnchorLength = 730
                        EdgeOffset = 150
                        SleeveDiameter = 310
                        PipeDiameter = 107
                        SleeveWidth = 150
                    Case 31
                        AnchorLength = 950
                        EdgeOffset = 150
                        SleeveDiameter = 360
                        PipeDiameter = 132
                        SleeveWidth = 180
                    Case 37
                        AnchorLength = 1100
                        EdgeOffset = 150
                        SleeveDiameter = 430
                        PipeDiameter = 142
                        SleeveWidth = 195
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select
                AnchorWidth = SleeveDiameter


            ' Same counts and sleeve values as the fixed-end B1 table. Here, though, the values
            ' that table stores in PipeDiameter go into PipeWidth, and a separate larger
            ' PipeDiameter is given; for example, 3 strands set PipeWidth 56 and PipeDiameter 75.
            Case "固定端扁锚C1"
                Select Case Count
                    Case 2
                        AnchorLength = 310
                        EdgeOffset = 150
                        SleeveDiameter = 140
                        ' Only PipeDiameter reaches the drawing for this type, because it is not
                        ' in the flat lists: the 2-strand row gives a pipe circle of radius 0.03
                        ' and pipe extents of 0.06.
                        PipeWidth = 45
                        PipeDiameter = 60
                    Case 3
                        AnchorLength = 400
                        EdgeOffset = 150
                        SleeveDiameter = 150
                        PipeWidth = 56
                        PipeDiameter = 75
                    Case 4
                        AnchorLength = 420
                        EdgeOffset = 150
                        SleeveDiameter = 160
                        PipeWidth = 56
                        PipeDiameter = 75
                    Case 5
                        AnchorLength = 480
                        EdgeOffset = 150
                        SleeveDiameter = 180
                        PipeWidth = 67
                        PipeDiameter = 90
                    Case 7
                        AnchorLength = 510
                        EdgeOffset = 150
                        SleeveDiameter = 190
                        PipeWidth = 77
                        PipeDiameter = 100
                    Case 8
                        AnchorLength = 530
                        EdgeOffset = 150
                        SleeveDiameter = 200
                        PipeWidth = 82
                        PipeDiameter = 100
                    Case 9
                        AnchorLength = 540
                        EdgeOffset = 150
                        SleeveDiameter = 215
                        PipeWidth = 87
                        PipeDiameter = 120
                    Case 12
                        AnchorLength = 560
                        EdgeOffset = 150
                        SleeveDiameter = 240
                        PipeWidth = 92
                        PipeDiameter = 130
                    Case 19
                        AnchorLength = 630
                        EdgeOffset = 150
                        SleeveDiameter = 280
                        PipeWidth = 107
                        PipeDiameter = 140
                    Case 22
                        AnchorLength = 730
                        EdgeOffset = 150
                        SleeveDiameter = 310
                        PipeWidth = 107
                        PipeDiameter = 150
                    Case 31
                        AnchorLength = 950
                        EdgeOffset = 150
                        SleeveDiameter = 360
                        PipeWidth = 132
                        PipeDiameter = 180
                    Case 37
                        AnchorLength = 1100
                        EdgeOffset = 150
                        SleeveDiameter = 430
                        PipeWidth = 142
                        PipeDiameter = 195
                    Case Else
                        MsgBox("设计过程暂时没有涉及" & Index & "锚具，计算孔道长度时用不到。")
                End Select
                AnchorWidth = SleeveDiameter


        End Select
    End Sub

End Class
