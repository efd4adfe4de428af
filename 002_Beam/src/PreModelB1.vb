Imports DataIO
Imports FormSet
Imports System.Math
Imports Maths
Imports BeamData
''' <summary>
''' Holds one beam's tendon layout (anchor labels, spacings, tendon counts and the parallel curve
''' arrays) and moves it between a binary file, a generator and the design form. Input and Write
''' stream the fields in one fixed order, so a change to either must be mirrored in the other.
''' AutoPreData builds a fresh instance from the beam's geometry, trims each curve point through
''' CheckCurve and hands the result to ShowPreData. GetFormData reads the edited boxes back into a
''' caller's instance, which Write can then save.
''' </summary>
Public Class PreModelB1
    Public Mat, LeftAnchor, RightAnchor, BeamId As String
    Public SpanOffset, TopThickness, ThicknessStep As Double '锚孔间距，保护层厚度，锚距
    Public PointCount, SupportPreCount, MidPreCount As Int32
    Public SpaceS, SpaceM As Double '桁架间距
    ''' <summary>
    ''' Parallel arrays indexed by curve point: entry i of CurveX, CurveY and CurveRadius describe
    ''' the same point.
    ''' </summary>
    Public CurveX(), CurveY(), CurveRadius() As Double
    Public UserID As String
    Public FileID As String
    Private Railway As Boolean
    Public Sub New()
    End Sub

    Public Sub New(ByVal UserID As String, ByVal Railway As Boolean, ByVal FileID As String)
        Me.UserID = UserID
        Me.FileID = FileID
        Me.Railway = Railway
    End Sub

    Public Overridable ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetModelPath(UserID, Railway) & "\" & FileID & ".pre"
        End Get
    End Property

    Public Sub Input()
        ' Read errors are swallowed, so the remaining reads still run and any field that fails
        ' keeps its earlier value.
        On Error Resume Next
        If Not System.IO.File.Exists(FileName) Then Exit Sub
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        FileGetObject(1, Mat)
        FileGetObject(1, LeftAnchor)
        FileGetObject(1, RightAnchor)
        FileGetObject(1, BeamId)
        FileGetObject(1, SpanOffset)
        FileGetObject(1, TopThickness)
        FileGetObject(1, ThicknessStep)
        FileGetObject(1, SpaceS)
        FileGetObject(1, SpaceM)
        FileGetObject(1, PointCount)
        FileGetObject(1, SupportPreCount)
        FileGetObject(1, MidPreCount)

        Dim i As Int32
        ' The curve arrays are read only when PointCount > 0, the same test Write uses.
        If PointCount > 0 Then
            ReDim CurveX(PointCount - 1), CurveY(PointCount - 1), CurveRadius(PointCount - 1)
            For i = 0 To PointCount - 1
                FileGetObject(1, CurveX(i))
                FileGetObject(1, CurveY(i))
                FileGetObject(1, CurveRadius(i))
            Next
        End If
        FileClose(1)
    End Sub

    Public Sub Write()
        ' Fields go out in exactly the order Input reads them, with the curve triplets interleaved
        ' per point.
        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Mat)
        FilePutObject(6, LeftAnchor)
        FilePutObject(6, RightAnchor)
        FilePutObject(6, BeamId)
        FilePutObject(6, SpanOffset)
        FilePutObject(6, TopThickness)
        FilePutObject(6, ThicknessStep)
        FilePutObject(6, SpaceS)
        FilePutObject(6, SpaceM)
        FilePutObject(6, PointCount)
        FilePutObject(6, SupportPreCount)
        FilePutObject(6, MidPreCount)

        Dim i As Int32
        If PointCount > 0 Then
            For i = 0 To PointCount - 1
                FilePutObject(6, CurveX(i))
                FilePutObject(6, CurveY(i))
                FilePutObject(6, CurveRadius(i))
            Next
        End If
        FileClose(6)
    End Sub

    Public Shared Sub AutoPreData(ByVal MyForm As 变高度梁模板, ByVal Edge As BeamData.PlaneSide,
                                 ByVal Arm() As DataIO.ArmData)
        ' With no arm data the form is left untouched.
        If Arm Is Nothing OrElse Arm.Length = 0 Then Exit Sub
        Dim MyData As New PreModelB1
        MyData.Mat = ""
        MyData.LeftAnchor = ""
        MyData.RightAnchor = ""
        MyData.BeamId = ""
        MyData.TopThickness = 0.15
        MyData.ThicknessStep = 0.12
        MyData.SpanOffset = 0.15
        MyData.PointCount = Arm(0).Num
        ' j first holds the last web index, used only by the web-count test below, before it is
        ' reused as the loop counter.
        Dim j As Int32 = UBound(Edge.Datas.Webs)
        Dim MidWS As List(Of WebSec) = Web.GetMidWeb(Edge, Arm(0).Xj(UBound(Arm(0).Xj)))
        MyData.SupportPreCount = PublicClass.GetWebPreNumZ(MidWS(0).WebH)
        MyData.MidPreCount = PublicClass.GetWebPreNumZ(MidWS(1).WebH)
        MyData.SpaceS = 0
        MyData.SpaceM = 0
        ' With at most two webs (last index 0 or 1) no mid tendons are placed.
        If j <= 1 Then MyData.MidPreCount = 0
        If MyData.SupportPreCount > 1 Then MyData.SpaceS = 0.3
        If MyData.MidPreCount > 1 Then MyData.SpaceM = 0.3
        ' Atan(1) is π/4, so this is 140·(π/4)/180 = 35π/180, i.e. 35° in radians; Tan(RateO) ≈
        ' 0.700 caps DY/DX.
        Dim RateO As Double = 140 * Atan(1) / 180
        Dim tW, Li, DX, DY, YL, TL, SY As Double
        ' The arrays are sized from Xi, not from PointCount.
        ReDim MyData.CurveRadius(UBound(Arm(0).Xi)), MyData.CurveX(UBound(Arm(0).Xi)), MyData.CurveY(UBound(Arm(0).Xi))
        Dim R As Double = 5
        ' The depth below the top grows as j falls: the last index gets 0.15, the one before 0.15
        ' + 0.12 = 0.27, and so on.
        For j = UBound(Arm(0).Xi) To 0 Step -1 '从第一根腹板斜杆开始倒序
            SY = Arm(0).Xj(j)
            Li = SY - Arm(0).PierCenterX - MyData.SpanOffset
            YL = Edge.Datas.vSection.GetBeamHeight(SY)
            TL = Edge.Datas.LowDeck.GetBottomDeckThickness(SY)
            tW = MyData.TopThickness + (UBound(Arm(0).Xi) - j) * MyData.ThicknessStep
            ' Example: YL = 3, tW = 0.15, TL = 0.3 gives Min(2.35, 2.40) = 2.35.
            DY = Min(YL - tW - 0.5, YL - tW - TL - 0.15) '查找底梁顶面与底板顶之间的低值
            ' Continuing: with Xj − Xi = 2, DX = Min(1.85, 4.70) = 1.85, then DY = Min(2.35, 1.85
            ' × 0.700) ≈ 1.295.
            DX = Min(Arm(0).Xj(j) - Arm(0).Xi(j) - MyData.SpanOffset, DY * 2)
            DY = Min(DY, DX * Tan(RateO)) 'DX与DY判断
            CheckCurve(Li, DX, DY, R)
            ' FormatNumber rounds to two decimals as text, which is converted back to Double on
            ' assignment.
            MyData.CurveX(j) = FormatNumber(DX, 2)
            MyData.CurveY(j) = FormatNumber(DY, 2)
            MyData.CurveRadius(j) = R
        Next
        ShowPreData(MyForm, MyData)
    End Sub

    ''' <summary>
    ''' R·tan(Rad/2) is the tangent length of an arc of radius R turning through the slope angle. If
    ''' that length fits in Li − DX, DX and DY are returned unchanged. Otherwise the arc's centre
    ''' sits at (0, −R), and DX is recomputed so the tangent length ends exactly at Li.
    ''' </summary>
    Public Shared Sub CheckCurve(ByVal Li As Double, ByRef DX As Double, ByRef DY As Double, ByVal R As Double)
        Dim Rad As Double = Atan(DY / DX)
        Dim Rue1 As Double = R * Tan(Rad / 2)
        If Rue1 < Li - DX Then Exit Sub
        Dim C1(2) As Double
        C1(0) = 0
        C1(1) = -R
        Dim C2(2) As Double
        C2(0) = Li
        C2(1) = -Abs(DY)
        Dim Dr As Double = Geometry.Distance(C1, C2)
        ' A target point inside the circle has no tangent. DY is lowered in 0.1 steps until the
        ' point lies outside the circle, for at most 101 steps.
        If Dr < R Then
            Dim NU As Int32 = 0
            Do
                DY -= 0.1
                C2(0) = Li
                C2(1) = -Abs(DY)
                Dr = Geometry.Distance(C1, C2)
                NU += 1
            Loop Until Dr > R Or NU > 100
        End If
        ' S2 is the tangent length from C2 to the circle, and r2 is the angle that tangent makes
        ' at the centre.
        Dim S2 As Double = (Dr ^ 2 - R ^ 2) ^ 0.5
        Dim r2 As Double = Atan(S2 / R)
        Dim r1 As Double = Atan(Li / (R - DY))
        Rad = r1 - r2
        Rue1 = R * Tan(Rad / 2)
        DX = Li - Rue1
    End Sub

    Public Shared Sub ShowPreData(ByVal MyForm As 变高度梁模板, ByVal MyData As PreModelB1)
        ' Errors are swallowed so that one missing control does not stop the other assignments.
        On Error Resume Next
        MyForm.GetHeightSelector().Text = MyData.Mat
        ' Every box is blanked first, so a box whose later assignment fails shows empty rather
        ' than stale text.
        MyForm.GetUnitSelector().Text = ""
        MyForm.GetInputTextBox().Text = ""
        MyForm.GetSupportTextBox().Text = ""
        MyForm.GetLoadTextBox().Text = ""
        MyForm.GetThicknessStepTextBox().Text = ""
        MyForm.GetHeightTextBox().Text = ""
        MyForm.GetLengthTextBox().Text = ""
        MyForm.GetValueTextBox().Text = ""
        MyForm.GetWidthTextBox().Text = ""
        MyForm.GetMidPreCountTextBox().Text = ""
        MyForm.GetShearTextBox().Text = ""
        MyForm.GetNotesTextBox().Text = ""
        MyForm.GetMomentTextBox().Text = ""

        Dim MD As PreModelB1 = MyData
        Dim I As Int32

        Dim MyXi As String = ""
        Dim MyYi As String = ""
        Dim MyRi As String = ""

        ' Builds comma-separated lists such as "1.85,2.1,2.4", with no leading comma because
        ' element 0 starts the string.
        For I = 0 To MD.PointCount - 1
            If I = 0 Then
                MyXi = CStr(MD.CurveX(I))
                MyYi = CStr(MD.CurveY(I))
                MyRi = CStr(MD.CurveRadius(I))
            Else
                MyXi &= "," & MD.CurveX(I)
                MyYi &= "," & MD.CurveY(I)
                MyRi &= "," & MD.CurveRadius(I)
            End If
        Next

        MyForm.GetHeightSelector().Text = MyData.Mat
        MyForm.GetUnitSelector().Text = MD.LeftAnchor
        MyForm.GetInputTextBox().Text = MD.BeamId
        MyForm.GetSupportTextBox().Text = CStr(MD.SpanOffset)
        MyForm.GetLoadTextBox().Text = CStr(MD.TopThickness)
        MyForm.GetThicknessStepTextBox().Text = CStr(MD.ThicknessStep)
        MyForm.GetHeightTextBox().Text = CStr(MD.SpaceS)
        MyForm.GetLengthTextBox().Text = CStr(MD.SpaceM)
        MyForm.GetValueTextBox().Text = CStr(MD.PointCount)
        ' PointCount is shown in two boxes.
        MyForm.GetTextBox04().Text = CStr(MD.PointCount)
        MyForm.GetWidthTextBox().Text = CStr(MD.SupportPreCount)
        MyForm.GetMidPreCountTextBox().Text = CStr(MD.MidPreCount)
        MyForm.GetShearTextBox().Text = MyXi
        MyForm.GetNotesTextBox().Text = MyYi
        ' The radius list is passed through CompressSameOne before display, whereas the X and Y
        ' lists are shown as built.
        MyForm.GetMomentTextBox().Text = Maths.Array.CompressSameOne(MyRi)

        MD = Nothing
    End Sub

    Public Shared Sub GetFormData(ByVal MyForm As 变高度梁模板, ByRef MyData As PreModelB1)
        On Error Resume Next
        ' MD and MyData refer to the same object, so writes through either fill the caller's
        ' instance, which must not be Nothing.
        Dim MD As PreModelB1 = MyData
        MyData.Mat = MyForm.GetHeightSelector().Text
        MD.LeftAnchor = MyForm.GetUnitSelector().Text
        ' Both anchors take the same selector text.
        MD.RightAnchor = MyForm.GetUnitSelector().Text
        MD.BeamId = MyForm.GetInputTextBox().Text
        ' A CDbl or CInt that fails on bad text is skipped under Resume Next, leaving that field's
        ' previous value.
        MD.SpanOffset = CDbl(MyForm.GetSupportTextBox().Text)
        MD.TopThickness = CDbl(MyForm.GetLoadTextBox().Text)
        MD.ThicknessStep = CDbl(MyForm.GetThicknessStepTextBox().Text)
        MD.SpaceS = CDbl(MyForm.GetHeightTextBox().Text)
        MD.SpaceM = CDbl(MyForm.GetLengthTextBox().Text)

        Dim MyXi As String = MyForm.GetShearTextBox().Text
        Dim MyYi As String = MyForm.GetNotesTextBox().Text
        Dim MyRi As String = MyForm.GetMomentTextBox().Text

        MD.PointCount = CInt(MyForm.GetValueTextBox().Text)
        MD.SupportPreCount = CInt(MyForm.GetWidthTextBox().Text)
        MD.MidPreCount = CInt(MyForm.GetMidPreCountTextBox().Text)

        If MD.PointCount > 0 Then
            MD.CurveX = Maths.Array.ApartDouble(MyXi, True)
            MD.CurveY = Maths.Array.ApartDouble(MyYi, True)
            MD.CurveRadius = Maths.Array.ApartDouble(MyRi, True)
            ' The parsed lists are forced to PointCount entries: extra values are dropped and
            ' missing ones are padded with 0.
            ReDim Preserve MD.CurveX(MD.PointCount - 1), MD.CurveY(MD.PointCount - 1), MD.CurveRadius(MD.PointCount - 1)
        End If

        ' This clears only the local reference; the caller's instance keeps the data.
        MD = Nothing
    End Sub
End Class
