Imports DataIO, BeamData
Public Class AutoWeb
    ''' <summary>
    ''' Beam size used to turn web rows into absolute positions and to build the section
    ''' classification.
    ''' </summary>
    Private m_MySize As BeamSize
    Public Sub New(ByVal MySize As BeamSize)
        m_MySize = MySize
    End Sub
    ''' <summary>
    ''' 获取视图内腹板信息
    ''' </summary>
    Public Sub GetWebData(ByRef MyIO As BeamMain, ByRef CatchError As String)
        ' Rows are read through MyIO, and each row's interior webs are laid out on the
        ' cross-section at its position. The edited rows are then written back before MyIO reloads
        ' its array.
        Dim MyWebData As New DataWeb
        MyIO.SetData(MyWebData) : MyIO.Input()
        CatchError = ""
        ' Sets CatchError and stops when there are no rows, no interior webs, or the plane data
        ' reports a fatal error.
        If MyWebData.Datas Is Nothing OrElse MyWebData.Datas.Count = 0 Then CatchError = ResourceLookup.ApplyData.GetMsg(34284) : Exit Sub
        Dim ms As Integer = MyWebData.MidWebNum
        If ms = 0 Then CatchError = ResourceLookup.ApplyData.GetMsg(34312) : Exit Sub
        Dim Classify As BeamData.Datas = New BeamData.Datas(m_MySize)
        Dim CplStr As PlaneSide = New PlaneSide(Classify, Nothing)
        If CplStr.FatalError Then CatchError = ResourceLookup.ApplyData.GetMsg(34342) : Exit Sub
        ' MinW is the smallest SideWebH, capped at 100. It is taken before zero values are
        ' replaced by 0.4 below.
        Dim MinW As Double = 100
        For i As Integer = 0 To MyWebData.Datas.Count - 1
            MinW = Math.Min(MinW, MyWebData.Datas(i).SideWebH)
        Next i
        For i As Integer = 0 To MyWebData.Datas.Count - 1
            If MyWebData.Datas(i).SideWebH < 0.01 Then
                Dim MyWeb3 As WebData = Nothing
                ' The row is read into a local, changed, and assigned back to Datas(i).
                MyWeb3 = MyWebData.Datas(i) : MyWeb3.SideWebH = 0.4 : MyWebData.Datas(i) = MyWeb3
            End If
            Dim x0 As Double = m_MySize.GetAbsoluteX(MyWebData.Datas(i).Axis, MyWebData.Datas(i).xSTR)
            Dim MyOutSec As DataOutSec = OutSec.GetMidOutSecData(x0, CplStr)
            Dim MyH As Double = Classify.vSection.GetBeamHeight(x0)
            Dim MyLine As New OutLine(MyOutSec, MyH) : MyLine.GetOutPLine()
            ' DeltaX is MinW measured horizontally across the side slope LeftWEBi. Slope 0.75 with
            ' MinW 0.4 gives 0.4 * 1.25 = 0.5.
            Dim DeltaX = MinW * Math.Pow(1 + MyOutSec.LeftWEBi ^ 2, 0.5)
            Dim Xi2 As Double = MyLine.LeftTopCorner(0) + DeltaX / 2, Xi3 As Double = MyLine.RightTopCorner(0) - DeltaX / 2
            ' Webs are spaced at ms + 1 equal gaps between points DeltaX / 2 inside the top
            ' corners. With Xi2 -4, Xi3 4 and ms 3, the webs sit at -2, 0 and 2.
            Dim Delta As Double = Xi3 - Xi2 : Dim DeltaW As Double = Delta / (ms + 1)
            Dim S2 As String() = Maths.Array.ApartString(MyWebData.Datas(i).MidWebH, False) : Dim ZX As String = "", HX As String = "", JX As String = ""
            ' Heights are padded or cut to MidWebNum entries. A blank entry falls back to
            ' SideWebH, then to 0.4.
            ReDim Preserve S2(MyWebData.MidWebNum - 1)
            Dim Zh As String, Hh As String
            For j As Integer = 0 To MyWebData.MidWebNum - 1
                Zh = Xi2 + (j + 1) * DeltaW : Zh = FormatNumber(Zh, 2)
                If S2(j) = "" Then S2(j) = MyWebData.Datas(i).SideWebH
                If S2(j) = "" Then S2(j) = 0.4
                ' Positions, heights and alignment codes are each joined with resource separators,
                ' one entry per web.
                If j = 0 Then ZX = Zh : HX = S2(j) : JX = ResourceLookup.ApplyData.GetMsg(34370) Else ZX = ZX & ResourceLookup.ApplyData.GetMsg(34376) & Zh : HX = HX & ResourceLookup.ApplyData.GetMsg(34382) & S2(j) : JX += ResourceLookup.ApplyData.GetMsg(34388)
            Next j
            Dim MyWeb2 As WebData = Nothing
            MyWeb2 = MyWebData.Datas(i) : MyWeb2.MidWebZi = ZX : MyWeb2.MidWebH = HX : MyWeb2.MidWebAlignMode = JX : MyWebData.Datas(i) = MyWeb2
        Next i

        MyWebData.Write() : MyIO.GetArray()
        ' An empty array after the reload also ends with an error message.
        If MyIO.ArrA Is Nothing OrElse MyIO.ArrA.Length = 0 Then CatchError = ResourceLookup.ApplyData.GetMsg(34396) : Exit Sub

    End Sub

End Class
