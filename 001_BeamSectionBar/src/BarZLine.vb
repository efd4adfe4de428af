''' <summary>
''' Gathers the top-deck, bottom-deck and web bar groups for one section side and writes their
''' outlines to a drawing list. GetZbar must run before AddToDXF, because AddToDXF reads the
''' groups through With blocks and would throw while they are still Nothing.
''' </summary>
Public Class BarZLine
    Friend TopDeck As BarLineTopDeck
    Friend LowDeck As BarLineLowDeck
    Friend Web As BarLineWeb
    Friend Bars As Bar.Bars

    Private Xr As Double
    Private Yr As Double
    ''' <summary>
    ''' Passed unchanged to each bar-group constructor.
    ''' </summary>
    Private Xk As Double

    Private Edge As BeamData.PlaneSide
    ''' <summary>
    ''' Taken from Edge.Datas and passed as the system settings with every entity added to the
    ''' list.
    ''' </summary>
    Private MySys As SystemData.Datas

    Public Sub New(Bars As Bar.Bars, Edge As BeamData.PlaneSide, Xk As Double)
        Me.Edge = Edge
        Me.Bars = Bars
        With Me
            .Xr = .Xr : .Yr = .Yr : .Xk = Xk
        End With
        MySys = Edge.Datas.MySys
    End Sub

    ''' <summary>
    ''' Creates each group fresh, so a repeat call replaces earlier results. The deck groups
    ''' compute longitudinal bars with GetZBar, while the web group computes stirrups with
    ''' GetHoopBar. All of them use the hook style from Bars.BarSet.DrawingHook.
    ''' </summary>
    Public Sub GetZbar()
        TopDeck = New BarLineTopDeck(Me.Bars, Me.Edge, Me.Xk)
        TopDeck.GetZBar(Me.Bars.BarSet.DrawingHook)
        LowDeck = New BarLineLowDeck(Me.Bars, Me.Edge, Me.Xk)
        LowDeck.GetZBar(Me.Bars.BarSet.DrawingHook)
        Web = New BarLineWeb(Me.Bars, Me.Edge, Me.Xk)
        Web.GetHoopBar(Me.Bars.BarSet.DrawingHook)
    End Sub

    ''' <summary>
    ''' Vertical cut line at x = 0, spanning y from -1000 to 1000, used by AddBarLine. It is
    ''' rebuilt at the start of each AddToDXF call, so AddBarLine depends on AddToDXF having set
    ''' it first.
    ''' </summary>
    Private LeftHookLine As Entity.Line

    Public Sub AddToDXF(ByVal List As Entity.List, DrawingLeft As Boolean, DrawingRight As Boolean)
        '保存到DXF文件

        LeftHookLine = New Entity.Line
        With LeftHookLine
            .Pt1(0) = 0 : .Pt1(1) = -1000
            .Pt2(0) = 0 : .Pt2(1) = 1000
        End With

        Dim i As Integer
        ' Single bar fields may be Nothing or lack a DetailLine. AddBarLine skips those, so no
        ' checks are needed here.
        With TopDeck
            AddBarLine(DrawingLeft, DrawingRight, .ZBar0, List)
            AddBarLine(DrawingLeft, DrawingRight, .ZBar1, List)
            AddBarLine(DrawingLeft, DrawingRight, .LeftArmTopZBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .RightArmTopZBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .LeftArmLowZBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .LeftArmpitArcBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .LeftLowCharmferArmBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .RightArmLowZBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .RightArmpitArcBar, List)
            AddBarLine(DrawingLeft, DrawingRight, .RightLowCharmferArmBar, List)

            ' UBound throws on a Nothing array, so each chamfer-bar array is checked first.
            If Not .LeftChrmferBar Is Nothing Then
                For i = 0 To UBound(.LeftChrmferBar)
                    AddBarLine(DrawingLeft, DrawingRight, .LeftChrmferBar(i), List)
                Next
            End If

            If Not .RightChrmferBar Is Nothing Then
                For i = 0 To UBound(.RightChrmferBar)
                    AddBarLine(DrawingLeft, DrawingRight, .RightChrmferBar(i), List)
                Next
            End If
        End With

        With LowDeck
            AddBarLine(DrawingLeft, DrawingRight, .ZBar0, List)
            AddBarLine(DrawingLeft, DrawingRight, .ZBar1, List)

            If Not .LeftChrmferBar Is Nothing Then
                For i = 0 To UBound(.LeftChrmferBar)
                    AddBarLine(DrawingLeft, DrawingRight, .LeftChrmferBar(i), List)
                Next
            End If
            If Not .RightChrmferBar Is Nothing Then
                For i = 0 To UBound(.RightChrmferBar)
                    AddBarLine(DrawingLeft, DrawingRight, .RightChrmferBar(i), List)
                Next
            End If

        End With

        ' Stirrups go through AddLine, which tolerates Nothing arrays and empty slots.
        ' InWebHoop holds a second stirrup set only when GetHoopBar made one.
        With Web
            AddLine(DrawingLeft, DrawingRight, .OutWebHoop, List)
            AddLine(DrawingLeft, DrawingRight, .InWebHoop, List)
        End With
    End Sub

    Private Sub AddLine(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean,
                        ByVal Hoops() As Bar.BarLine, ByVal List As Entity.List)
        If Hoops Is Nothing = False Then
            Dim i As Integer
            For i = 0 To UBound(Hoops)
                If Not Hoops(i) Is Nothing AndAlso Not Hoops(i).DetailLine Is Nothing Then
                    AddBarLine(DrawingLeft, DrawingRight, Hoops(i), List)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Works on a Copy of the detail outline and cuts it at LeftHookLine. With only DrawingLeft
    ''' set, the right part is trimmed away; with only DrawingRight set, the left part is
    ''' trimmed away. With both flags or neither, the whole outline is added.
    ''' </summary>
    Private Sub AddBarLine(ByVal DrawingLeft As Boolean, ByVal DrawingRight As Boolean, ByVal Line As Bar.BarLine, ByVal List As Entity.List)
        If Line Is Nothing = False Then
            If Line.DetailLine Is Nothing = False Then
                Dim BarTrimLine As Entity.Pline = Line.DetailLine.Copy(False)

                If DrawingLeft And DrawingRight = False Then
                    BarTrimLine = Entity.GetTrim.TrimRight(BarTrimLine, LeftHookLine, False)
                ElseIf DrawingLeft = False And DrawingRight Then
                    BarTrimLine = Entity.GetTrim.TrimLeft(BarTrimLine, LeftHookLine, False)
                End If
                ' Only a result with at least two points is added, so a Nothing result or a
                ' single leftover point never reaches the list.
                If BarTrimLine Is Nothing = False Then
                    If Not BarTrimLine.Pts Is Nothing AndAlso BarTrimLine.Pts.Count > 1 Then
                        List.Add(BarTrimLine, MySys, "")
                    End If
                End If
            End If
        End If
    End Sub
End Class
