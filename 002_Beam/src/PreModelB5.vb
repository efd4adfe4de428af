Imports System.IO
Imports BeamData
Imports DataIO
Imports SystemData

''' <summary>
''' Holds one layout of web prestressing tendons as a set of scalar settings plus eleven parallel
''' per-tendon arrays. It moves that layout between a binary file, the design form and an automatic
''' generator. Input and Write read and write the same field sequence, so the two must change
''' together. AutoPreData builds one candidate entry per cantilever segment from the span, web and
''' deck geometry, drops entries that are too short through DeleteNoPreNum, and hands the result to
''' ShowPreData. GetFormData reads the edited form back into an existing instance, which Write can
''' then save.
''' </summary>
Public Class PreModelB5
    Public Mat As String
    Public LeftAnchor As String, RightAnchor As String
    Public Count As Integer '预应力数目
    Public RadiusStart As Double, RadiusEnd As Double, ChamferStart As Double, ChamferEnd As Double
    ''' <summary>
    ''' Parallel arrays indexed 0 to Count-1, one slot per tendon row; every method that resizes one
    ''' resizes all eleven together, and Write and ShowPreData assume each holds at least Count
    ''' items.
    ''' </summary>
    Public Positions() As Double, Lengths() As Double, Depths() As Double
    Public StartX() As Double, StartY() As Double, EndX() As Double, EndY() As Double
    ''' <summary>
    ''' Each label string holds several offsets rounded to three decimals and joined with
    ''' semicolons, one offset per tendon in the group, for example "0.302;0.602".
    ''' </summary>
    Public UpperBarXLabels() As String, UpperBarYLabels() As String
    Public LowerBarXLabels() As String, LowerBarYLabels() As String
    Public UserID As String
    Public FileID As String
    ''' <summary>
    ''' Set only by the three-argument constructor and used only to choose the model folder in
    ''' FileName.
    ''' </summary>
    Private IsRailway As Boolean
    Public Sub New()
    End Sub
    Public Sub New(ByVal UserID As String, ByVal Railway As Boolean, ByVal FileID As String)
        MyBase.New()
        Me.UserID = UserID
        Me.FileID = FileID
        IsRailway = Railway
    End Sub
    ''' <summary>
    ''' The path combines the model folder for UserID and IsRailway, a PreData subfolder, FileID and
    ''' the fixed extension, so an instance built with the parameterless constructor has no UserID
    ''' or FileID to supply.
    ''' </summary>
    Public Overridable ReadOnly Property FileName As String
        Get
            Return BeamMain.GetModelPath(UserID, IsRailway) & "PreData\" & FileID & ".bdata5"
        End Get
    End Property
    Public Sub Input()
        ' A failing read closes the file and passes the error on to the caller.
        On Error GoTo ReadFailed
        If Not File.Exists(FileName) Then Exit Sub
        FileOpen(1, FileName, OpenMode.Binary)
        ' Puts the read position on the first byte, so reading always starts at the beginning of
        ' the file.
        Seek(1, 1)
        FileGetObject(1, Mat)
        FileGetObject(1, LeftAnchor)
        FileGetObject(1, RightAnchor)
        FileGetObject(1, RadiusStart)
        FileGetObject(1, RadiusEnd)
        FileGetObject(1, ChamferStart)
        FileGetObject(1, ChamferEnd)
        ' The file order is the seven scalar settings, then Count, then Count records of eleven
        ' values each; this sequence must match Write exactly.
        FileGetObject(1, Count)
        ' When Count is zero or negative the arrays are not resized, so they keep any earlier
        ' contents while Count says there are none.
        If Count > 0 Then
            ReDim Positions(0 To Count - 1)
            ReDim Lengths(0 To Count - 1)
            ReDim Depths(0 To Count - 1)
            ReDim StartX(0 To Count - 1)
            ReDim StartY(0 To Count - 1)
            ReDim EndX(0 To Count - 1)
            ReDim EndY(0 To Count - 1)
            ReDim UpperBarXLabels(0 To Count - 1)
            ReDim UpperBarYLabels(0 To Count - 1)
            ReDim LowerBarXLabels(0 To Count - 1)
            ReDim LowerBarYLabels(0 To Count - 1)
            For i As Integer = 0 To Count - 1
                FileGetObject(1, Positions(i))
                FileGetObject(1, Lengths(i))
                FileGetObject(1, Depths(i))
                FileGetObject(1, StartX(i))
                FileGetObject(1, StartY(i))
                FileGetObject(1, EndX(i))
                FileGetObject(1, EndY(i))
                FileGetObject(1, UpperBarXLabels(i))
                FileGetObject(1, UpperBarYLabels(i))
                FileGetObject(1, LowerBarXLabels(i))
                FileGetObject(1, LowerBarYLabels(i))
            Next
        End If
        FileClose(1)
        Exit Sub
ReadFailed:
        Dim ReadError As Exception = Err.GetException()
        FileClose(1)
        Throw ReadError
    End Sub
    Public Sub Write()
        ' Uses file number 6 while Input uses 1; the values are written in the same order that
        ' Input reads them.
        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Mat)
        FilePutObject(6, LeftAnchor)
        FilePutObject(6, RightAnchor)
        FilePutObject(6, RadiusStart)
        FilePutObject(6, RadiusEnd)
        FilePutObject(6, ChamferStart)
        FilePutObject(6, ChamferEnd)
        FilePutObject(6, Count)
        If Count > 0 Then
            For i As Integer = 0 To Count - 1
                FilePutObject(6, Positions(i))
                FilePutObject(6, Lengths(i))
                FilePutObject(6, Depths(i))
                FilePutObject(6, StartX(i))
                FilePutObject(6, StartY(i))
                FilePutObject(6, EndX(i))
                FilePutObject(6, EndY(i))
                FilePutObject(6, UpperBarXLabels(i))
                FilePutObject(6, UpperBarYLabels(i))
                FilePutObject(6, LowerBarXLabels(i))
                FilePutObject(6, LowerBarYLabels(i))
            Next
        End If
        FileClose(6)
    End Sub
    ''' <summary>
    ''' Dj is the distance from the pier centre out to the last cantilever segment end Xj, and the
    ''' later steps measure the side span and mirror positions relative to that pier centre.
    ''' </summary>
    Public Shared Sub AutoPreData(ByVal MyForm As 变高度梁模板, ByVal Edge As PlaneSide, ByVal DataWeb As PreModelB1, ByVal Arm() As ArmData)
        '自动生成预施应力数据
        '腹板预应力数据
        If Edge.Datas.SizeData.SpanNum <= 1 Then Exit Sub
        Dim Dj As Double = Arm(0).Xj(UBound(Arm(0).Xj)) - Arm(0).PierCenterX
        Dim Ldk As Double = Edge.Datas.SizeData.SpansL(1) / 2 - Dj
        Ldk = Ldk * 2
        Dim MyData As New PreModelB5
        MyData.Mat = ""
        MyData.LeftAnchor = ""
        MyData.RightAnchor = ""
        MyData.RadiusStart = 5
        MyData.RadiusEnd = 5
        MyData.ChamferStart = 2
        MyData.ChamferEnd = 2
        Dim Xwm As Double = 0 '梁跨中心离端点的最大距离
        Const L0 As Double = 0.7
        ' i0 is the upper bound of the web list, so i0 > 1 means at least three webs and switches
        ' on the middle-web offsets further down.
        Dim i0 As Integer = UBound(Edge.Datas.Webs)
        ' Webs are sampled at the far end of the cantilever, and N0 (the number of tendons set for
        ' the left web height there) chooses how many offsets the first groups get, from one to
        ' four.
        Dim MyWeb As List(Of WebSec) = BeamData.Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        Dim N0 As Double = PublicClass.GetWebPreNumZ(MyWeb(0).WebH)
        Dim Wz As Double = MyWeb(0).WebH, Wy As Double = MyWeb(1).WebH
        Dim Wzi As Double = Edge.Datas.OutSec(0).LeftWEBi
        ' Jiao is sqrt(1 + Wzi^2), the factor that turns a horizontal width into a length along a
        ' web with slope Wzi; for Wzi = 0.1 it is about 1.005.
        Dim Jiao As Double = (1 + Wzi ^ 2) ^ 0.5
        ' The Xi and Xj arrays are read from index 1 to Num, so Num candidate entries are built,
        ' one for each segment.
        Dim Num As Integer = UBound(Arm(0).Xi)
        MyData.Count = Num
        ReDim MyData.Positions(0 To Num - 1)
        ReDim MyData.Lengths(0 To Num - 1)
        ReDim MyData.Depths(0 To Num - 1)
        ReDim MyData.StartX(0 To Num - 1)
        ReDim MyData.StartY(0 To Num - 1)
        ReDim MyData.EndX(0 To Num - 1)
        ReDim MyData.EndY(0 To Num - 1)
        ReDim MyData.UpperBarXLabels(0 To Num - 1)
        ReDim MyData.UpperBarYLabels(0 To Num - 1)
        ReDim MyData.LowerBarXLabels(0 To Num - 1)
        ReDim MyData.LowerBarYLabels(0 To Num - 1)
        Dim K0 As Integer = 0
        Dim Dxsi() As Double = Nothing
        Dim Dxsj() As Double = Nothing
        Dim Xwi() As Double = Nothing
        Dim Xwj() As Double = Nothing
        ' A middle-web spacing of zero is replaced by 0.3 here, but the three- and four-tendon
        ' branches further down read SpaceM directly and do not get this default.
        Dim Xw As Double = DataWeb.SpaceM
        If Xw = 0 Then Xw = 0.3
        ' L1 is the first span length minus the cantilever reach; with a 40 span and a 12 reach,
        ' L1 = 28.
        Dim L1 As Double = Edge.Datas.SizeData.SpansL(0) - (Arm(0).Xj(UBound(Arm(0).Xj)) - Arm(0).PierCenterX)
        For i As Integer = 0 To Num - 1
            Dim L2 As Double = Arm(0).Xj(i + 1) - Arm(0).Xi(i + 1)
            ' SetX mirrors segment end Xj(i+1) about the pier centre and then moves it back by 0.7
            ' of that segment's length; with a centre of 20, Xj of 24 and Xi of 20, L2 = 4 and
            ' SetX = 20 - 4 + 2.8 = 18.8.
            Dim SetX As Double = Arm(0).PierCenterX - (Arm(0).Xj(i + 1) - Arm(0).PierCenterX) + L0 * L2
            Dim DownX As Double
            ' DownX is where the entry begins: 0.15 for the first four entries, L1/2 for entries 4
            ' and 5, and at least 5 after that; with L1 = 28 every entry from 4 on starts at 14.
            If i <= 3 Then
                DownX = 0.15
            ElseIf i = 4 Or i = 5 Then
                DownX = L1 / 2
            Else
                DownX = Arm(0).PierCenterX - (Arm(0).Xj(UBound(Arm(0).Xj)) - Arm(0).PierCenterX) - 3
                DownX = Math.Max(5, L1 / 2)
            End If
            ' The entry length runs from DownX to SetX. In the example above, entry 0 has a length
            ' of 18.8 - 0.15 = 18.65.
            Xwm = SetX - DownX
            ' Web widths and deck thickness are sampled at both ends of the entry: the DownX
            ' values set the lower limits for the left-web offsets and StartY, and the SetX values
            ' set the middle-web limits and EndY.
            Dim MyWeb1 As List(Of WebSec) = BeamData.Web.GetMidWeb(Edge, DownX)
            Dim Wz0 As Double = MyWeb1(0).WebH, Wy0 As Double = MyWeb1(1).WebH
            Dim MyWeb2 As List(Of WebSec) = BeamData.Web.GetMidWeb(Edge, SetX)
            Dim Wz1 As Double = MyWeb2(0).WebH, Wy1 As Double = MyWeb2(1).WebH
            Dim DeckX As DeckSecData = DirectCast(Edge.Datas.LowDeck, TopDeck).GetMidDeck(DownX)
            Dim DeckY As Double = DeckX.H
            Dim DeckX1 As DeckSecData = DirectCast(Edge.Datas.LowDeck, TopDeck).GetMidDeck(SetX)
            Dim DeckY1 As Double = DeckX1.H
            Dim Dtx As Double
            ' The second entry sits 0.27 deep and every other entry sits 0.15 deep; this depth is
            ' also subtracted from the start and end heights below.
            If i = 1 Then
                Dtx = 0.27
            Else
                Dtx = 0.15
            End If
            Dim Mi As Integer = Int(i / 2)
            If N0 = 1 Then
                ReDim Dxsi(0)
                ReDim Xwi(0)
                ' From the third entry on, the single offset moves out 0.2 per step; with Wz = 0.6
                ' and Jiao = 1.005, entry 3 gets 0.3015 + 0.4 = 0.7015.
                If i <= 1 Then
                    Dxsi(0) = Wz / 2 * Jiao
                Else
                    Dxsi(0) = Wz / 2 * Jiao + (i - 1) * 0.2
                End If
                ' The second offset value is held at least 0.25 beyond the slope-corrected web
                ' width at DownX; with Wz0 = 0.8 it becomes max(0.7015, 1.054) = 1.054.
                Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
            ElseIf N0 = 2 Then
                ReDim Dxsi(1)
                ReDim Xwi(1)
                ' Only the first two entries carry the full group of offsets spaced SpaceS apart;
                ' later entries drop to one offset pushed past the outermost of the group.
                If i <= 1 Then
                    Dxsi(0) = Wz / 2 * Jiao - DataWeb.SpaceS / 2
                    Dxsi(1) = Wz / 2 * Jiao + DataWeb.SpaceS / 2
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                    Xwi(1) = Xwi(0) + DataWeb.SpaceS
                Else
                    ReDim Dxsi(0)
                    ReDim Xwi(0)
                    Dxsi(0) = Wz / 2 * Jiao + DataWeb.SpaceS / 2 + (i - 1) * 0.2
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                End If
            ElseIf N0 = 3 Then
                If i <= 1 Then
                    ReDim Dxsi(2)
                    ReDim Xwi(2)
                    Dxsi(0) = Wz / 2 * Jiao - DataWeb.SpaceS
                    Dxsi(1) = Wz / 2 * Jiao
                    Dxsi(2) = Wz / 2 * Jiao + DataWeb.SpaceS
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                    Xwi(1) = Xwi(0) + DataWeb.SpaceS
                    Xwi(2) = Xwi(1) + DataWeb.SpaceS
                Else
                    ReDim Dxsi(0)
                    ReDim Xwi(0)
                    Dxsi(0) = Wz / 2 * Jiao + DataWeb.SpaceS + (i - 1) * 0.2
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                End If
            ElseIf N0 = 4 Then
                ' Four offsets sit at -1.5, -0.5, +0.5 and +1.5 SpaceS around the middle of the
                ' web, and the second-value set steps outward by SpaceS from its clamped first
                ' value.
                If i = 0 Or i = 1 Then
                    ReDim Dxsi(3)
                    ReDim Xwi(3)
                    Dxsi(0) = Wz / 2 * Jiao - 1.5 * DataWeb.SpaceS
                    Dxsi(1) = Wz / 2 * Jiao - 0.5 * DataWeb.SpaceS
                    Dxsi(2) = Wz / 2 * Jiao + 0.5 * DataWeb.SpaceS
                    Dxsi(3) = Wz / 2 * Jiao + 1.5 * DataWeb.SpaceS
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                    Xwi(1) = Xwi(0) + DataWeb.SpaceS
                    Xwi(2) = Xwi(1) + DataWeb.SpaceS
                    Xwi(3) = Xwi(2) + DataWeb.SpaceS
                Else
                    ReDim Dxsi(0)
                    ReDim Xwi(0)
                    Dxsi(0) = Wz / 2 * Jiao + 1.5 * DataWeb.SpaceS + (i - 1) * 0.2
                    Xwi(0) = Math.Max(Dxsi(0), Wz0 * Jiao + 0.25)
                End If
            End If
            ' Middle-web offsets are symmetric about zero. Each is widened by 0.2 per entry after
            ' the second and clamped to lie at least Wy1/2 + 0.25 from the centre at SetX. With
            ' fewer than three webs, the lower labels stay Nothing.
            If i0 > 1 Then
                If N0 = 1 Or N0 = 2 Then
                    ReDim Dxsj(1)
                    ReDim Xwj(1)
                    If i <= 1 Then
                        Dxsj(0) = -Xw / 2
                        Dxsj(1) = Xw / 2
                    Else
                        Dxsj(0) = -Xw / 2 - (i - 1) * 0.2
                        Dxsj(1) = Xw / 2 + (i - 1) * 0.2
                    End If
                    Xwj(0) = Math.Min(Dxsj(0), -(Wy1 / 2 + 0.25))
                    Xwj(1) = Math.Max(Dxsj(1), Wy1 / 2 + 0.25)
                ElseIf N0 = 3 Or N0 = 4 Then
                    ReDim Dxsj(3)
                    ReDim Xwj(3)
                    If i = 0 Or i = 1 Then
                        Dxsj(0) = -1.5 * DataWeb.SpaceM
                        Dxsj(1) = -0.5 * DataWeb.SpaceM
                        Dxsj(2) = 0.5 * DataWeb.SpaceM
                        Dxsj(3) = 1.5 * DataWeb.SpaceM
                        Xwj(1) = Math.Min(Dxsj(1), -(Wy1 / 2 + 0.25))
                        ' In the four-offset group only the inner pair is clamped, and each outer
                        ' offset sits a further 0.25 outside its inner neighbour.
                        Xwj(0) = Xwj(1) - 0.25
                        Xwj(2) = Math.Max(Dxsj(2), Wy1 / 2 + 0.25)
                        Xwj(3) = Xwj(2) + 0.25
                    Else
                        ReDim Dxsj(1)
                        ReDim Xwj(1)
                        Dxsj(0) = -1.5 * DataWeb.SpaceM - (i - 1) * 0.2
                        Dxsj(1) = 1.5 * DataWeb.SpaceM + (i - 1) * 0.2
                        Xwj(0) = Math.Min(Dxsj(0), -(Wy1 / 2 + 0.25))
                        Xwj(1) = Math.Max(Dxsj(1), Wy1 / 2 + 0.25)
                    End If
                End If
            End If
            ' CDbl(FormatNumber(x, 3)) rounds through a formatted string, so stored positions and
            ' lengths carry at most three decimals.
            MyData.Positions(i) = CDbl(FormatNumber(DownX, 3))
            MyData.Lengths(i) = CDbl(FormatNumber(Xwm, 3))
            MyData.Depths(i) = CDbl(FormatNumber(Dtx, 3))
            ' The start point depends on the entry: entry 0 uses the larger of half the beam
            ' height near the support less 0.1 and the deck thickness, each less Dtx. Entry 1 uses
            ' half that height plus 0.2, entries 2 and 3 have fixed values, and later entries
            ' follow the deck at DownX.
            If i = 0 Then
                MyData.StartX(i) = 3.0
                MyData.StartY(i) = CDbl(FormatNumber(Math.Max(Edge.Datas.vSection.GetBeamHeight(0.01) / 2 - 0.1 - Dtx, DeckY - Dtx), 2))
            ElseIf i = 1 Then
                MyData.StartX(i) = 4
                MyData.StartY(i) = CDbl(FormatNumber(Edge.Datas.vSection.GetBeamHeight(0.01) / 2 + 0.2 - Dtx, 2))
            ElseIf i = 2 Then
                MyData.StartX(i) = 2
                MyData.StartY(i) = 0.4
            ElseIf i = 3 Then
                MyData.StartX(i) = 2
                MyData.StartY(i) = 0.12
            Else
                MyData.StartX(i) = 1.5
                MyData.StartY(i) = CDbl(FormatNumber(DeckY + 0.26 - Dtx, 2))
            End If
            ' Every entry ends 1.5 along and 0.26 above the deck thickness at SetX, less the
            ' depth.
            MyData.EndX(i) = 1.5
            MyData.EndY(i) = CDbl(FormatNumber(DeckY1 + 0.26 - Dtx, 2))
            Dim Str0, Str0_0, Str1, Str1_1 As String
            Str0 = ""
            Str0_0 = ""
            ' Offsets are joined in array order with semicolons, so the X and Y label strings for
            ' the same group always have the same number of parts.
            For j As Integer = 0 To UBound(Dxsi)
                If j = 0 Then
                    Str0 = FormatNumber(Dxsi(j), 3)
                    Str0_0 = FormatNumber(Xwi(j), 3)
                Else
                    Str0 &= ";" & FormatNumber(Dxsi(j), 3)
                    Str0_0 &= ";" & FormatNumber(Xwi(j), 3)
                End If
            Next
            MyData.UpperBarXLabels(i) = Str0
            MyData.UpperBarYLabels(i) = Str0_0
            If i0 > 1 Then
                Str1 = ""
                Str1_1 = ""
                For j As Integer = 0 To UBound(Dxsj)
                    If j = 0 Then
                        Str1 = FormatNumber(Dxsj(j), 3)
                        Str1_1 = FormatNumber(Xwj(j), 3)
                    Else
                        Str1 &= ";" & FormatNumber(Dxsj(j), 3)
                        Str1_1 &= ";" & FormatNumber(Xwj(j), 3)
                    End If
                Next
                MyData.LowerBarXLabels(i) = Str1
                MyData.LowerBarYLabels(i) = Str1_1
            End If
        Next
        ' Only the entries that pass the length filter reach the form; this routine neither writes
        ' the file nor returns the layout.
        MyData = DeleteNoPreNum(MyData)
        ShowPreData(MyForm, MyData)
    End Sub
    ''' <summary>
    ''' Copies the scalar settings and keeps, in their original order, only those entries whose
    ''' length exceeds StartX + EndX + 1. For example, a length of 10 with ends of 3 and 1.5 is kept
    ''' because 10 &gt; 5.5.
    ''' </summary>
    Private Shared Function DeleteNoPreNum(ByVal OldData As PreModelB5) As PreModelB5
        Dim NewData As New PreModelB5
        NewData.UserID = OldData.UserID
        NewData.FileID = OldData.FileID
        NewData.Mat = OldData.Mat
        NewData.LeftAnchor = OldData.LeftAnchor
        NewData.RightAnchor = OldData.RightAnchor
        NewData.RadiusStart = OldData.RadiusStart
        NewData.RadiusEnd = OldData.RadiusEnd
        NewData.ChamferStart = OldData.ChamferStart
        NewData.ChamferEnd = OldData.ChamferEnd
        Dim j As Integer = OldData.Count
        ' Arrays are first sized to the old count so that every kept entry fits, then cut down to
        ' the kept count afterwards.
        ReDim NewData.Positions(0 To j - 1)
        ReDim NewData.Lengths(0 To j - 1)
        ReDim NewData.Depths(0 To j - 1)
        ReDim NewData.StartX(0 To j - 1)
        ReDim NewData.StartY(0 To j - 1)
        ReDim NewData.EndX(0 To j - 1)
        ReDim NewData.EndY(0 To j - 1)
        ReDim NewData.UpperBarXLabels(0 To j - 1)
        ReDim NewData.UpperBarYLabels(0 To j - 1)
        ReDim NewData.LowerBarXLabels(0 To j - 1)
        ReDim NewData.LowerBarYLabels(0 To j - 1)
        j = 0
        For i As Integer = 0 To OldData.Count - 1
            If OldData.Lengths(i) > OldData.StartX(i) + OldData.EndX(i) + 1 Then
                NewData.Positions(j) = OldData.Positions(i)
                NewData.Lengths(j) = OldData.Lengths(i)
                NewData.Depths(j) = OldData.Depths(i)
                NewData.StartX(j) = OldData.StartX(i)
                NewData.StartY(j) = OldData.StartY(i)
                NewData.EndX(j) = OldData.EndX(i)
                NewData.EndY(j) = OldData.EndY(i)
                NewData.UpperBarXLabels(j) = OldData.UpperBarXLabels(i)
                NewData.UpperBarYLabels(j) = OldData.UpperBarYLabels(i)
                NewData.LowerBarXLabels(j) = OldData.LowerBarXLabels(i)
                NewData.LowerBarYLabels(j) = OldData.LowerBarYLabels(i)
                j = j + 1
            End If
        Next
        ' If nothing is kept, Count becomes zero and the arrays keep their full original size.
        NewData.Count = j
        If NewData.Count > 0 Then
            ReDim Preserve NewData.Positions(0 To j - 1)
            ReDim Preserve NewData.Lengths(0 To j - 1)
            ReDim Preserve NewData.Depths(0 To j - 1)
            ReDim Preserve NewData.StartX(0 To j - 1)
            ReDim Preserve NewData.StartY(0 To j - 1)
            ReDim Preserve NewData.EndX(0 To j - 1)
            ReDim Preserve NewData.EndY(0 To j - 1)
            ReDim Preserve NewData.UpperBarXLabels(0 To j - 1)
            ReDim Preserve NewData.UpperBarYLabels(0 To j - 1)
            ReDim Preserve NewData.LowerBarXLabels(0 To j - 1)
            ReDim Preserve NewData.LowerBarYLabels(0 To j - 1)
        End If
        Return NewData
    End Function
    ''' <summary>
    ''' Form controls are cleared before filling, so a value that fails to assign under the error
    ''' handler leaves the control blank rather than showing earlier data.
    ''' </summary>
    Public Shared Sub ShowPreData(ByVal MyForm As 变高度梁模板, ByVal MyData As PreModelB5)
        '显示预应力数据
        On Error Resume Next
        MyForm.GetComboBox4().Text = "" '钢筋型号
        MyForm.GetComboBox6().Text = "" '预留钢筋长度
        MyForm.GetComboBox5().Text = "" '预留钢筋长度
        MyForm.GetTextBox10().Text = ""
        MyForm.GetTextBox9().Text = ""
        MyForm.GetTextBox8().Text = ""
        MyForm.GetTextBox7().Text = ""
        EditDataGridView.Clear(MyForm.GetDataGridView1(), Nothing)
        Dim Data As PreModelB5
        Data = MyData
        MyForm.GetComboBox4().Text = MyData.Mat '钢筋型号
        MyForm.GetComboBox6().Text = Data.LeftAnchor '预留钢筋长度
        MyForm.GetComboBox5().Text = Data.RightAnchor '预留钢筋长度
        MyForm.GetTextBox10().Text = Data.RadiusStart
        MyForm.GetTextBox9().Text = Data.RadiusEnd
        MyForm.GetTextBox8().Text = Data.ChamferStart
        MyForm.GetTextBox7().Text = Data.ChamferEnd
        ' Grid column 0 holds the 1-based row number, and columns 1 to 11 follow the same field
        ' order as the file. GetFormData reads back the same columns, so the two mappings must
        ' stay in step.
        MyForm.GetDataGridView1().RowCount = Data.Count
        If Data.Count > 0 Then
            For i As Integer = 0 To Data.Count - 1
                MyForm.GetDataGridView1().Rows(i).Cells(0).Value = i + 1
                MyForm.GetDataGridView1().Rows(i).Cells(1).Value = Data.Positions(i)
                MyForm.GetDataGridView1().Rows(i).Cells(2).Value = Data.Lengths(i)
                MyForm.GetDataGridView1().Rows(i).Cells(3).Value = Data.Depths(i)
                MyForm.GetDataGridView1().Rows(i).Cells(4).Value = Data.StartX(i)
                MyForm.GetDataGridView1().Rows(i).Cells(5).Value = Data.StartY(i)
                MyForm.GetDataGridView1().Rows(i).Cells(6).Value = Data.EndX(i)
                MyForm.GetDataGridView1().Rows(i).Cells(7).Value = Data.EndY(i)
                MyForm.GetDataGridView1().Rows(i).Cells(8).Value = Data.UpperBarXLabels(i)
                MyForm.GetDataGridView1().Rows(i).Cells(9).Value = Data.UpperBarYLabels(i)
                MyForm.GetDataGridView1().Rows(i).Cells(10).Value = Data.LowerBarXLabels(i)
                MyForm.GetDataGridView1().Rows(i).Cells(11).Value = Data.LowerBarYLabels(i)
            Next
        End If
        Data = Nothing
    End Sub
    ''' <summary>
    ''' Fills an existing instance in place; Data and MyData refer to the same object, so resizing
    ''' through MyData and writing through Data affect the same arrays.
    ''' </summary>
    Public Shared Sub GetFormData(ByVal MyForm As 变高度梁模板, ByRef MyData As PreModelB5)
        '获取输入的数据
        On Error Resume Next
        Dim Data As PreModelB5
        Data = MyData
        Data.Mat = MyForm.GetComboBox4().Text '钢筋型号
        Data.LeftAnchor = MyForm.GetComboBox6().Text '预留钢筋长度
        Data.RightAnchor = MyForm.GetComboBox5().Text '预留钢筋长度
        Data.RadiusStart = MyForm.GetTextBox10().Text
        Data.RadiusEnd = MyForm.GetTextBox9().Text
        Data.ChamferStart = MyForm.GetTextBox8().Text
        Data.ChamferEnd = MyForm.GetTextBox7().Text
        ' The row count comes from the grid helper with column 0, and rows are then read from
        ' index 0 upward, so the counted rows must be the leading rows of the grid.
        Data.Count = EditDataGridView.GetDataRowCount(MyForm.GetDataGridView1(), 0)
        If Data.Count > 0 Then
            ReDim MyData.Positions(0 To Data.Count - 1)
            ReDim MyData.Lengths(0 To Data.Count - 1)
            ReDim MyData.Depths(0 To Data.Count - 1)
            ReDim MyData.StartX(0 To Data.Count - 1)
            ReDim MyData.StartY(0 To Data.Count - 1)
            ReDim MyData.EndX(0 To Data.Count - 1)
            ReDim MyData.EndY(0 To Data.Count - 1)
            ReDim MyData.UpperBarXLabels(0 To Data.Count - 1)
            ReDim MyData.UpperBarYLabels(0 To Data.Count - 1)
            ReDim MyData.LowerBarXLabels(0 To Data.Count - 1)
            ReDim MyData.LowerBarYLabels(0 To Data.Count - 1)
            For i As Integer = 0 To Data.Count - 1
                Data.Positions(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(1).Value)
                Data.Lengths(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(2).Value)
                Data.Depths(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(3).Value)
                Data.StartX(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(4).Value)
                Data.StartY(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(5).Value)
                Data.EndX(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(6).Value)
                Data.EndY(i) = CDbl(MyForm.GetDataGridView1().Rows(i).Cells(7).Value)
                Data.UpperBarXLabels(i) = CStr(MyForm.GetDataGridView1().Rows(i).Cells(8).Value)
                Data.UpperBarYLabels(i) = CStr(MyForm.GetDataGridView1().Rows(i).Cells(9).Value)
                Data.LowerBarXLabels(i) = CStr(MyForm.GetDataGridView1().Rows(i).Cells(10).Value)
                Data.LowerBarYLabels(i) = CStr(MyForm.GetDataGridView1().Rows(i).Cells(11).Value)
            Next
        End If
        Data = Nothing
    End Sub
End Class
