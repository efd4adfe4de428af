Imports Shape
Imports BeamData
Imports SystemData
Public Class SecMinM_HW
    ''' <summary>
    ''' Predicate comparing an element's Y coordinate with a dividing line; AtTop and AtLow are the
    ''' two implementations, so the same summing routines can select either the elements above or
    ''' the elements below the line.
    ''' </summary>
    Public Delegate Function GetSite(ByVal Ys As Double, ByVal Ym As Double) As Boolean
    ''' <summary>
    ''' Holds the concrete trapezoids above the current trial line, replaced on every
    ''' GetTrapzoidForce call.
    ''' </summary>
    Public Trapzoid As List(Of Trapezoid)
    Public BindCompress As List(Of SecBind)
    ''' <summary>
    ''' Filled by GetSectionForce with the tendons and bars counted in tension at the most recent
    ''' trial line.
    ''' </summary>
    Public BindTension As List(Of SecBind)

    Public BarCompress As List(Of SecXBar)
    Public BarTension As List(Of SecXBar)

    ''' <summary>
    ''' Section captured at construction; every property and sum reads its geometry and materials
    ''' from here.
    ''' </summary>
    Friend _EpsSec As EleSec
    Friend _SecBind As List(Of SecBind)
    Friend _SecBar As List(Of SecXBar)

    Public Sub New(ByVal Sec As EleSec)

        _EpsSec = Sec
        _SecBind = Sec.SecBind
        _SecBar = Sec.SecBar

    End Sub
#Region "常量"
    ''' <summary>
    ''' The railway subclass overrides this and the strength properties, so base methods pick up
    ''' railway values through virtual dispatch.
    ''' </summary>
    Public Overridable ReadOnly Property RailWay() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Y0() As Double
        Get
            Return _EpsSec.SecH.Y0
        End Get
    End Property

    Public ReadOnly Property H() As Double
        Get
            Return _EpsSec.BeamH
        End Get
    End Property


    ''' <summary>
    ''' Concrete strength used by SumTrapezoidForce for every trapezoid force.
    ''' </summary>
    Public Overridable ReadOnly Property fcd() As Double
        Get
            Return _EpsSec.MainMat.fcd_fs
        End Get
    End Property

    ''' <summary>
    ''' Nothing yields 0, so a missing material contributes no force instead of throwing.
    ''' </summary>
    Default Public Overridable ReadOnly Property fsd(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fsd
        End Get
    End Property


    Public Overridable ReadOnly Property fsd_(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fsd_
        End Get
    End Property

    Public Overridable ReadOnly Property fpd_(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property
    Public Overridable ReadOnly Property fpd(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp
        End Get
    End Property

    ''' <summary>
    ''' True when the element lies strictly below the line; an element exactly on the line is
    ''' counted by neither AtLow nor AtTop.
    ''' </summary>
    Public Shared Function AtLow(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys < Ym
    End Function

    Public Shared Function AtTop(ByVal Ys As Double, ByVal Ym As Double) As Boolean
        Return Ys > Ym
    End Function
#End Region


    Public ReadOnly Property TopY() As Double
        Get
            Return _EpsSec.SecTopY
        End Get
    End Property

    Public ReadOnly Property BottomY() As Double
        Get
            Return _EpsSec.SecBottomY
        End Get
    End Property


    Friend _GetTopSite As GetSite
    Friend _GetLowSite As GetSite

    ''' <summary>
    ''' Lower and upper bounds on compression depth set by GetTopCompressX_H0; MaxXh is Ksib times
    ''' H0.
    ''' </summary>
    Public Property MinXh() As Double
    Public Property MaxXh() As Double

    ''' <summary>
    ''' Depth found by the equilibrium loop before the MinXh and MaxXh bounds are applied.
    ''' </summary>
    Public Property X00() As Double

    ''' <summary>
    ''' Returns the moment as the negative sum of each compression force times its lever arm to the
    ''' tension resultant, with Yc set to minus the final depth and H0 to the tension resultant
    ''' depth. Example: Fc 5000 with centroid depth Yp 0.1 and H0 1.8 gives -(5000 × 1.7) = -8500.
    ''' </summary>
    Public Overridable Function GetMinM(ByRef Yc As Double, ByRef H0 As Double) As Double
        Dim Fc As Double, Mc As Double
        Dim Fp As Double, Mp As Double, Fs As Double, Ms As Double
        Dim Fp_ As Double, Mp_ As Double, Fs_ As Double, Ms_ As Double
        Dim Yp As Double, Ys As Double, Yr As Double
        Dim MMin As Double, C As Double

        If _EpsSec Is Nothing Then Return 0

        '获取 压区钢筋
        _GetTopSite = AddressOf AtTop
        _GetLowSite = AddressOf AtLow
        Dim X0 As Double = 0
        H0 = 0
        GetTopCompressX_H0(_SecBind, _SecBar, X0, H0)

        ' Forces are recomputed at the bounded depth, not at the loop's last trial line.
        Yc = -X0
        GetSectionForce(_GetTopSite, _GetLowSite, Yc, Fc, Mc, Fp, Mp, Fs, Ms, Fp_, Mp_, Fs_, Ms_)
        C = Mp + Ms + Mp_ + Ms_ + Mc

        ' Mc/Fc is the force centroid's Y coordinate, so TopY minus it is the depth below the top;
        ' a depth stays 0 when its force is negligible.
        If System.Math.Abs(Fc) > 0.00001 Then
            Yp = TopY - Mc / Fc
        End If
        If System.Math.Abs(Fp_) > 0.00001 Then
            Ys = TopY - Mp_ / Fp_
        End If
        If System.Math.Abs(Fs_) > 0.00001 Then
            Yr = TopY - Ms_ / Fs_
        End If

        MMin = -(Fc * (H0 - Yp) + Fp_ * (H0 - Ys) + Fs_ * (H0 - Yr))

        Return MMin
    End Function

    ''' <summary>
    ''' Finds the compression zone depth by moving a trial line until tension equals compression,
    ''' then bounds it below by MinXh and above by Ksib × H0.
    ''' </summary>
    Public Sub GetTopCompressX_H0(ByVal SecBinds As List(Of SecBind), ByVal Bar As List(Of SecXBar), ByRef X As Double, ByRef H0 As Double)
        Dim Fc As Double, Mc As Double
        Dim Fp As Double, Mp As Double, Fs As Double, Ms As Double
        Dim Fp_ As Double, Mp_ As Double, Fs_ As Double, Ms_ As Double
        Dim C As Double
        Dim n As Double, n1 As Double, YTry As Double, Ac As Double
        Dim W As Double
        Dim cnt As Integer

        _GetTopSite = AddressOf AtTop
        _GetLowSite = AddressOf AtLow

        ' Start just below Y = 0 so the first pass already has some concrete in compression.
        YTry = -0.1
        cnt = 0
        Do
            GetSectionForce(_GetTopSite, _GetLowSite, YTry, Fc, Mc, Fp, Mp, Fs, Ms, Fp_, Mp_, Fs_, Ms_)
            ' Bar compression is dropped first; tendon compression is dropped only if tension
            ' still falls short, so this order matters.
            If (Fp + Fs < Fp_ + Fs_) Then
                Fs_ = 0.0#
            End If
            If (Fp + Fs < Fp_ + Fs_) Then
                Fp_ = 0.0#
            End If
            ' C is excess tension; positive C moves the line down to enlarge the concrete zone,
            ' negative C moves it up.
            C = Fp + Fs - (Fp_ + Fs_ + Fc)
            W = SecMinM_HW.GetWebWidth(_EpsSec, YTry)
            '粗略计算混凝土受压区高度，以钢筋处的砼作为50cm的正方体
            Ac = C / W / Me.fcd / 2000.0#

            ' Example: C 400, W 2 and fcd 20 give a step of 400/2/20/2000 = 0.005 downward.
            YTry -= Ac
            ' Clamping keeps the trial line inside the section so trapezoid cutting and web
            ' interpolation stay in range.
            If YTry > TopY Then
                YTry = TopY
            End If
            If YTry < BottomY Then
                YTry = BottomY
            End If
            cnt += 1
        Loop Until System.Math.Abs(C) < 1.0# Or cnt > 100
        ' The loop can also stop after 101 passes without reaching |C| < 1, so the clamp is
        ' repeated here.
        If YTry > TopY Then
            YTry = TopY
        End If
        If YTry < BottomY Then
            YTry = BottomY
        End If
        ' Depth is measured down from the section top.
        X = TopY - YTry
        X00 = X
        ' n and n1 are the magnitudes of the compression resultant's Y coordinate for tendons and
        ' bars, or 0 when that force is negligible.
        If Fp_ > 0.0001 Then
            n = System.Math.Abs(Mp_ / Fp_)
        Else
            n = 0
        End If

        If Fs_ > 0.0001 Then
            n1 = System.Math.Abs(Ms_ / Fs_)
        Else
            n1 = 0
        End If
        MinXh = 0.0#
        ' Tendon compression takes precedence over bar compression when setting the minimum depth.
        If Not SecBinds Is Nothing And Fp_ > 0.0# Then
            MinXh = 2.0# * n
        ElseIf (Not Bar Is Nothing) And Not Fs_ = 0.0# Then
            MinXh = 2.0# * n1
        End If
        ' The minimum is applied before the maximum, so if MinXh exceeds Ksib × H0 the upper limit
        ' wins. Example: X 0.08, MinXh 0.12, Ksib 0.4, H0 1.8 give 0.12.
        X = System.Math.Max(X, MinXh)

        H0 = GetCompress_H0(Mp, Ms, Fp, Fs)

        Dim Ksib As Double = GetKsib()
        X = System.Math.Min(X, Ksib * H0)
        MaxXh = Ksib * H0
    End Sub

    ''' <summary>
    ''' Resets all outputs, then sums concrete above YLine and tendons and bars below both YLine and
    ''' Y0; each group uses the strength of its first element's material.
    ''' </summary>
    Friend Sub GetSectionForce(ByVal TopSite As GetSite, ByVal LowSite As GetSite, ByVal YLine As Double, ByRef Fc As Double, ByRef Mc As Double, ByRef Fp As Double, ByRef Mp As Double, ByRef Fs As Double, ByRef Ms As Double, ByRef Fp_ As Double, ByRef Mp_ As Double, ByRef Fs_ As Double, ByRef Ms_ As Double)
        Dim Ym As Double

        Fc = 0.0#
        Mc = 0.0#
        Fp = 0.0#
        Mp = 0.0#
        Fs = 0.0#
        Ms = 0.0#
        Fp_ = 0.0#
        Mp_ = 0.0#
        Fs_ = 0.0#
        Ms_ = 0.0#

        ' Taking the lower of Y0 and YLine excludes from tension any element above Y0 even when
        ' the trial line is higher.
        Ym = System.Math.Min(Y0, YLine)

        GetTrapzoidForce(_EpsSec, fcd, YLine, Fc, Mc, Trapzoid)

        If _SecBind IsNot Nothing AndAlso _SecBind.Count > 0 Then
            GetBindTensionForce(_SecBind, fpd(_SecBind(0).Mat), Ym, LowSite, Fp, Mp, BindTension)
            GetBindCompressForce(_SecBind, fpd_(_SecBind(0).Mat), YLine, TopSite, Fp_, Mp_, BindCompress)
        End If

        If _SecBar IsNot Nothing AndAlso _SecBar.Count > 0 Then
            GetBarTensionForce(_SecBar, fsd(_SecBar(0).Mat), Ym, LowSite, Fs, Ms, BarTension)
            GetBarCompressForce(_SecBar, fsd_(_SecBar(0).Mat), YLine, TopSite, Fs_, Ms_, BarCompress)
        End If

    End Sub

    ''' <summary>
    ''' Depth of the combined tendon and bar tension resultant below the top, used as the effective
    ''' depth.
    ''' </summary>
    Public Overridable Function GetCompress_H0(ByVal Mp As Double, ByVal Ms As Double, ByVal Fp As Double, ByVal Fs As Double) As Double
        If System.Math.Abs(Fp + Fs) > 0.0001 Then
            Return TopY - (Mp + Ms) / (Fp + Fs)
        End If
    End Function

    ''' <summary>
    ''' 计算梯形力
    ''' </summary>
    ''' <param name="Sec">截面</param>
    ''' <param name="fcd">混凝土设计抗压强度</param>
    ''' <param name="Ym">交界面位置</param>
    Public Overridable Sub GetTrapzoidForce(ByVal Sec As EleSec, ByVal fcd As Double, ByVal Ym As Double, ByRef Fc As Double, ByRef Mc As Double, Optional ByRef Traps As List(Of Trapezoid) = Nothing)
        Dim In0 As Integer
        Dim Trap As Trapezoid
        ' A new list is created each call, so the ByRef field passed in ends up holding only this
        ' call's trapezoids.
        Traps = New List(Of Trapezoid)
        For In0 = 0 To Sec.SecH.Trapezoids.Count - 1
            ' Trapezoids with LowY0 at or above Ym count whole; one crossing Ym is cut at Ym by
            ' GetMidTopTrapezoid.
            If Sec.SecH.Trapezoids(In0).LowY0 >= Ym Then
                Traps.Add(Sec.SecH.Trapezoids(In0))
            ElseIf Sec.SecH.Trapezoids(In0).LowY0 < Ym And Sec.SecH.Trapezoids(In0).TopY0 > Ym Then
                Trap = Trapezoid.GetMidTopTrapezoid(Sec.SecH.Trapezoids(In0), Ym)
                Traps.Add(Trap)
            End If
        Next
        SumTrapezoidForce(Traps, Fc, Mc)
    End Sub

    ''' <summary>
    ''' Totals force and first moment about Y = 0 from area and centroid; the absolute area keeps
    ''' trapezoid orientation from flipping the sign.
    ''' </summary>
    Friend Sub SumTrapezoidForce(ByVal Traps As List(Of Trapezoid), ByRef Fc As Double, ByRef Mc As Double)
        Dim TrapArea As Double, Cy As Double
        Dim n As Integer

        Fc = 0.0#
        Mc = 0.0#
        If Traps.Count > 0 Then
            For n = 0 To Traps.Count - 1
                TrapArea = System.Math.Abs(Traps(n).Area)
                Cy = Traps(n).CentroidY0
                ' Uses the instance fcd property, so a subclass override applies even though
                ' GetTrapzoidForce also receives a strength argument.
                Fc += TrapArea * fcd * 1000
                Mc += Cy * TrapArea * fcd * 1000
            Next
        End If
    End Sub

    ''' <summary>
    ''' Unlike the bar routines, BindT is left as Nothing when the input list is empty.
    ''' </summary>
    Public Shared Sub GetBindTensionForce(ByVal Binds As List(Of SecBind), ByVal fpd As Double, ByVal Ym As Double, ByVal Site As GetSite, ByRef F As Double, ByRef M As Double, Optional ByRef BindT As List(Of SecBind) = Nothing)
        Dim i As Integer, Yi As Double, Angle As Double, Fai As Double
        F = 0
        M = 0
        BindT = Nothing

        If (Binds Is Nothing OrElse Binds.Count = 0) Then Exit Sub

        BindT = New List(Of SecBind)
        For i = 0 To Binds.Count - 1
            Yi = Binds(i).SecYi
            If Site(Yi, Ym) Then
                BindT.Add(Binds(i))
                Angle = Binds(i).SecAngle
                ' Only the horizontal component counts. Example: fpd 1260, Count 7, Area 139,
                ' angle 0 give 1260 × 7 × 139/1000 = 1225.98; at cos 0.98 it is 1201.46.
                Fai = fpd * Binds(i).Count * Binds(i).Mat.Area * System.Math.Abs(System.Math.Cos(Angle)) / 1000
                F += Fai
                M += Yi * Fai
            End If
        Next i
    End Sub

    Public Shared Sub GetBarTensionForce(ByVal Bar As List(Of SecXBar), ByVal fs As Double, ByVal Ym As Double, ByVal Site As GetSite, ByRef F As Double, ByRef M As Double, Optional ByRef BarT As List(Of SecXBar) = Nothing)
        Dim i As Integer, Yi As Double, Fi As Double

        F = 0
        M = 0

        BarT = New List(Of SecXBar)


        If Bar Is Nothing Then Exit Sub
        If Bar.Count = 0 Then Exit Sub


        For i = 0 To Bar.Count - 1
            Yi = Bar(i).Yi
            If Site(Yi, Ym) Then
                BarT.Add(Bar(i))
                ' Bar area uses π as 3.1416. Example: Num 10, Diameter 25, fs 280 give 10 × 625 ×
                ' 0.7854 × 280/1000 = 1374.45.
                Fi = Bar(i).Num * (Bar(i).Diameter) ^ 2 * 3.1416 / 4 * fs / 1000
                F += Fi
                M += Yi * Fi
            End If
        Next i
    End Sub

    Public Shared Sub GetBindCompressForce(ByVal Binds As List(Of SecBind), ByVal fpd_ As Double, ByVal Ym As Double, ByVal Site As GetSite, ByRef F As Double, ByRef M As Double, Optional ByRef BindC As List(Of SecBind) = Nothing)
        Dim i As Integer, Yi As Double, Angle As Double, Fai As Double, Stress0 As Double
        F = 0
        M = 0
        BindC = New List(Of SecBind)

        If Binds Is Nothing Then Exit Sub
        If Binds.Count = 0 Then Exit Sub

        For i = 0 To Binds.Count - 1
            Yi = Binds(i).SecYi
            If Site(Yi, Ym) Then
                BindC.Add(Binds(i))
                Angle = Binds(i).SecAngle
                Stress0 = Binds(i).Stress0
                ' Available compressive stress is the design value less the tendon's Stress0.
                Fai = (fpd_ - Stress0) * Binds(i).Count * Binds(i).Mat.Area * System.Math.Abs(System.Math.Cos(Angle)) / 1000
                F += Fai
                M += Yi * Fai
            End If
        Next i

    End Sub

    Public Shared Sub GetBarCompressForce(ByVal Bar As List(Of SecXBar), ByVal fs_ As Double, ByVal Ym As Double, ByVal Site As GetSite, ByRef F As Double, ByRef M As Double, Optional ByRef BarC As List(Of SecXBar) = Nothing)
        Dim i As Integer, Yi As Double, Area As Double, Fai As Double

        F = 0
        M = 0

        BarC = New List(Of SecXBar)
        If Bar Is Nothing Then Exit Sub

        For i = 0 To Bar.Count - 1
            Yi = Bar(i).Yi
            If Site(Yi, Ym) Then
                BarC.Add(Bar(i))
                Area = Bar(i).Num * (Bar(i).Diameter) ^ 2 * 3.1416 / 4
                Fai = Area * fs_ / 1000
                F += Fai
                M += Yi * Fai
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Interpolates width linearly between web stations; the first interval containing Ym wins.
    ''' </summary>
    Public Shared Function GetWebWidth(ByVal Sec As EleSec, ByVal Ym As Double) As Double
        Dim i As Integer, Bf As Double
        For i = 0 To UBound(Sec.SecV.WebYi) - 1
            If Ym >= Sec.SecV.WebYi(i) And Ym <= Sec.SecV.WebYi(i + 1) Then
                ' Example: stations at -2 and 0 with widths 0.5 and 0.3 give 0.4 at Ym = -1.
                Bf = Sec.SecV.WebWidth(i) + (Ym - Sec.SecV.WebYi(i)) * (Sec.SecV.WebWidth(i + 1) - Sec.SecV.WebWidth(i)) / (Sec.SecV.WebYi(i + 1) - Sec.SecV.WebYi(i))
                GoTo there
            End If
        Next i
there:
        ' Outside every interval Bf stays 0, so widths below 0.1 become 1, keeping the loop's step
        ' division finite.
        If Bf < 0.1 Then Bf = 1

        Return Bf
    End Function


    ''' <summary>
    ''' Relative compression depth limit: a larger set of values without tendons, a smaller one with
    ''' tendons, refined by the main material's MatID.
    ''' </summary>
    Public Overridable Function GetKsib()
        Dim Ksib As Double

        If _EpsSec.SecBind Is Nothing OrElse _EpsSec.SecBind.Count = 0 Then
            Ksib = 0.56
            If _EpsSec.MainMat.MatID = "HRB335" Or _EpsSec.MainMat.MatID = "HRB335_低松弛" Then
                Ksib = 0.54
            ElseIf _EpsSec.MainMat.MatID = "HRB400" Or _EpsSec.MainMat.MatID = "HRB400_低松弛" Then
                Ksib = 0.52
            End If
        Else
            Ksib = 0.4

            If _EpsSec.MainMat.MatID = "HPB235" Or _EpsSec.MainMat.MatID = "冷拉HPB235" Then
                Ksib = 0.38
            ElseIf _EpsSec.MainMat.MatID = "预应力钢绞线1" Or _EpsSec.MainMat.MatID = "预应力钢绞线2" Then
                Ksib = 0.36
            ElseIf _EpsSec.MainMat.MatID = "冷拉3级钢" Or _EpsSec.MainMat.MatID = "冷拉2级钢" Then
                Ksib = 0.35

            End If
        End If
        Return Ksib
    End Function


End Class
