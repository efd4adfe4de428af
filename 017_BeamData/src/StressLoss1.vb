Imports Entity
Imports SystemData
Imports Maths
''' <summary>
''' Works out friction loss along one tendon. GetMidX0 finds the balance point, GetLoss samples
''' the loss at each station into Loss, and GetDx3 integrates the remaining stress into
''' elongations. The Shared helpers work on any polyline passed to them.
''' </summary>
Public Class StressLoss1
    ''' <summary>
    ''' Holds stations Xi and lost stress Yi, built by GetLoss; GetDx3 reads it, so GetLoss must
    ''' run first.
    ''' </summary>
    Public Loss As Fx
    Public Mat As Prestress

    Public PLine3D As Pline

    ''' <summary>
    ''' When both anchor flags are set, GetElongations follows LeftAnchor and GetX0 falls back
    ''' to the balance point.
    ''' </summary>
    Private mLeftAnchor As Boolean
    Private mRightAnchor As Boolean
    Sub New(ByVal Pline3D As Pline, ByVal Mat As Prestress)
        PLine3D = Pline3D
        Me.Mat = Mat
    End Sub
    Public Property LeftAnchor() As Boolean
        Get
            Return mLeftAnchor
        End Get
        Set(ByVal value As Boolean)
            mLeftAnchor = value
        End Set
    End Property

    Public Property RightAnchor() As Boolean
        Get
            Return mRightAnchor
        End Get
        Set(ByVal value As Boolean)
            mRightAnchor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 rather than failing when no polyline is set; EndX does the same.
    ''' </summary>
    Public ReadOnly Property StartX() As Double
        Get
            If PLine3D IsNot Nothing Then
                Return PLine3D.Pt1(0)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property EndX() As Double
        Get
            If PLine3D IsNot Nothing Then
                Return PLine3D.Pt2(0)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed literal for e, the same one written inside GetFriction.
    ''' </summary>
    Public ReadOnly Property Exp() As Double
        Get
            Return 2.7182818281828
        End Get
    End Property
    Public Overridable Sub GetLoss(ByVal X0 As Double)

        If PLine3D Is Nothing Then Exit Sub
        Dim X1, X2, Fi, Pi As Double
        X1 = PLine3D.Pt1(0)
        X2 = PLine3D.Pt2(0)
        Fi = 0
        Loss = New Fx

        ' Stations are the polyline's vertex x values plus X0, so the split point always has
        ' its own sample.
        Loss.Xi = PLine3D.GetXi
        ReDim Preserve Loss.Xi(UBound(Loss.Xi) + 1)
        Loss.Xi(UBound(Loss.Xi)) = X0
        Loss.Xi = RejectSame(Loss.Xi, 0.001)
        Call MintoMax(Loss.Xi)
        ' The first and last stations move 0.0001 inward, so every station lies strictly
        ' inside the tendon's x range.
        Loss.Xi(0) = Loss.Xi(0) + 0.0001
        Loss.Xi(UBound(Loss.Xi)) = Loss.Xi(UBound(Loss.Xi)) - 0.0001
        ReDim Loss.Yi(UBound(Loss.Xi))
        For i As Integer = 0 To UBound(Loss.Xi)

            ' Stations at or left of X0 take their loss from the left end X1, the rest from
            ' the right end X2, as if jacked from both ends. Example: a fraction of 0.05 with
            ' fcon 1395 stores 69.75.
            If Loss.Xi(i) <= X0 Then
                Fi = GetFriction(PLine3D, Mat, X1, Loss.Xi(i))
            Else
                Fi = GetFriction(PLine3D, Mat, Loss.Xi(i), X2)
            End If
            Loss.Yi(i) = Fi * Mat.fcon

        Next


    End Sub

    ''' <summary>
    ''' 获取伸长量，由于值为负，因此，第一段的长度按绝对值计算
    ''' </summary>

    Public Sub GetElongations(ByRef LeftDX As Double, ByRef RightDX As Double)
        If PLine3D Is Nothing Then Exit Sub
        ' The loss splits at the anchored end when one end is anchored (LeftAnchor wins when
        ' both are set), otherwise at the balance point.
        Dim X0 As Double = GetX0(PLine3D, Mat, LeftAnchor, RightAnchor And Not LeftAnchor)

        GetLoss(X0)

        Dim StartX As Double
        Dim EndX As Double
        StartX = PLine3D.Pt1(0)
        EndX = PLine3D.Pt2(0)

        Dim fco, Ep, U, kx As Double
        fco = Mat.fcon
        Ep = Mat.Ep
        U = Mat.U

        kx = Mat.kx

        ' An anchored left end gets no elongation and the right end takes the whole length. A
        ' missing polyline leaves both ByRef values as passed in.
        If LeftAnchor Then
            LeftDX = 0
            RightDX = GetDx3(StartX, EndX)
        ElseIf RightAnchor Then
            LeftDX = GetDx3(StartX, EndX)
            RightDX = 0
        Else
            LeftDX = GetDx3(StartX, X0)
            RightDX = GetDx3(X0, EndX)
        End If

    End Sub

    ''' <summary>
    ''' Needs Loss from GetLoss. Each step between stations adds the average remaining stress
    ''' times the x step, divided by Ep. Example: fcon 1395, losses 0 and 30, step 1000 and Ep
    ''' 195000 give (1395 - 15) * 1000 / 195000 ≈ 7.08.
    ''' </summary>
    Private Function GetDx3(ByVal n As Double, ByVal o As Double) As Double
        If PLine3D Is Nothing Then Return 0
        Dim Xi = PLine3D.GetXi(n, o)
        Dim NDx As Double = 0
        Dim sy1 As Double
        Dim sy2 As Double

        For i As Integer = 0 To UBound(Xi) - 1

            sy1 = Loss.GetMidY(Xi(i))
            sy2 = Loss.GetMidY(Xi(i + 1))

            Dim DSigmaY As Double
            Dim dx As Double
            DSigmaY = Mat.fcon - (sy1 + sy2) / 2
            dx = Xi(i + 1) - Xi(i)
            NDx += DSigmaY * dx / Mat.Ep
        Next
        Return NDx
    End Function

    ''' <summary>
    ''' 获取锚固点内缩后的起点坐标
    ''' </summary>

    Public Shared Function GetX0(ByVal PLine3d As Pline, ByVal Mat As Prestress, _
                                 ByVal LeftAnchor As Boolean, ByVal RightAnchor As Boolean) As Double
        If PLine3d Is Nothing Then Return 0
        Dim X1, X2, X0 As Double

        X1 = PLine3d.Pt1(0)
        X2 = PLine3d.Pt2(0)
        ' Only right anchored returns X2, and only left anchored returns X1; both or neither
        ' fall back to the balance point.
        If Not LeftAnchor And RightAnchor Then
            X0 = X2
        ElseIf LeftAnchor And Not RightAnchor Then
            X0 = X1
        Else
            X0 = GetMidX0(PLine3d, Mat)
        End If
        Return X0
    End Function

    ''' <summary>
    ''' 获取内分界点X0,使得分界点左右不等长线段上的摩擦损失相等
    ''' </summary>

    Public Shared Function GetMidX0(ByVal PLine3d As Pline, ByVal Mat As Prestress) As Double
        If PLine3d Is Nothing Then Return 0

        Dim X0, X1, X2, Di, Dia, Dib, FA, FB, Df1 As Double
        Dim n As Integer
        '查找区间
        X1 = PLine3d.Pt1(0)
        X2 = PLine3d.Pt2(0)

        Dim L1, L2 As Double
        L1 = X1
        L2 = X2
        '从分界点起
        X0 = (X1 + X2) / 2
' Loops until the left and right friction fractions differ by less than 0.0001 relative to their
' sum.
SearchBound:
        FA = GetFriction(PLine3d, Mat, X1, X0)
        FB = GetFriction(PLine3d, Mat, X0, X2)

        Df1 = (FB - FA) / (FA + FB)
        If Math.Abs(Df1) < 0.0001 Then GoTo Final
        ' When the right part loses more, X0 becomes the lower bound; otherwise it becomes the
        ' upper bound. The next trial sits one third in from the lower bound. Example: X1 0,
        ' X2 30 and X0 15 with FB > FA give L1 15 and X0 20.
        If Df1 > 0 Then
            L1 = Math.Max(X0, L1)
        Else
            L2 = Math.Min(X0, L2)
        End If
        Di = (L2 - L1) / 3
        X0 = L1 + Di
        n += 1
        ' Also stops after 50 rounds or once the third-step falls under 0.001, returning the
        ' last trial even if it is unbalanced.
        If Di < 0.001 Or n > 50 Then GoTo Final
        GoTo SearchBound
Final:
        Return X0
    End Function

    '获取一段曲线分单元后的单元长度总和及单元转角总和
    Public Shared Function GetFriction(ByVal PLine3d As Pline, ByVal Mat As Prestress, ByVal X0 As Double, ByVal EndX As Double) As Double
        If PLine3d Is Nothing Then Return 0
        Dim Length, Angle, Exp, Sum As Double
        ' Arguments may come in either order. A range wholly outside the tendon gives Nothing,
        ' so length, angle and the result are all 0.
        Dim Xi = GetDividePts(PLine3d, Math.Min(X0, EndX), Math.Max(X0, EndX))
        Length = GetLength(Xi)
        Angle = GetAngle(Xi)
        Exp = 2.7182818281828
        ' Gives the fraction of jacking stress lost as 1 - e^-(kx·L + U·θ). Example: kx
        ' 0.0015, L 20, U 0.25 and θ 0.4 give 1 - e^-0.13 ≈ 0.122.
        Return 1 - Exp ^ (-(Mat.kx * Length + Mat.U * Angle))
    End Function

    ''' <summary>
    ''' Sums the straight 3D Distance between consecutive points; fewer than two points give 0.
    ''' </summary>
    Public Shared Function GetLength(ByVal Xs As Point()) As Double
        If Xs Is Nothing Then Return 0
        Dim L, P1(), P2(), D As Double
        For i As Integer = 0 To UBound(Xs) - 1

            P1 = Xs(i).Pt.Clone
            P2 = Xs(i + 1).Pt.Clone
            L += Distance(P1, P2)
        Next
        Return L
    End Function

    ''' <summary>
    ''' Sums the absolute deflection at each interior point, so bends in opposite directions add
    ''' rather than cancel; fewer than three points give 0.
    ''' </summary>
    Public Shared Function GetAngle(ByVal Xs As Point()) As Double
        If Xs Is Nothing Then Return 0
        Dim Angle As Double = 0
        Dim P1(), P2(), P3(), DAngle As Double
        For i As Integer = 1 To UBound(Xs) - 1
            P1 = Xs(i - 1).Pt.Clone
            P2 = Xs(i).Pt.Clone
            P3 = Xs(i + 1).Pt.Clone
            DAngle = Space3d.GetDeflectionAngle3D(P1, P2, P3)
            Angle += Math.Abs(DAngle)
        Next
        Return Math.Abs(Angle)
    End Function

    Public Shared Function GetDividePts(ByVal Pline3D As Pline, ByVal Xi As Double, ByVal Xj As Double) As Point()
        If Pline3D Is Nothing Then Return Nothing
        Dim X0, Xe As Double
        Dim n As Integer
        X0 = Pline3D.Pt1(0)
        Xe = Pline3D.Pt2(0)
        ' A range that misses the polyline's x extent returns Nothing; otherwise the range is
        ' clipped to that extent.
        If Xi > Xe Or Xj < X0 Then Return Nothing

        Dim Xs() As Point
        Dim ex, sx As Double
        n = 0
        ' Leaves room for every vertex plus both ends; the array is trimmed to the used count
        ' at the end.
        ReDim Xs(Pline3D.Pts.Count + 2)
        sx = Math.Max(Xi, X0)
        ex = Math.Min(Xj, Xe)
        Xs(n) = New Point
        Xs(n).Pt = Pline3D.GetMidPointFromX(sx)
        n += 1
        Dim X As Double
        For i As Integer = 0 To Pline3D.Pts.Count - 1
            X = Pline3D.Pts(i).Pt(0)
            ' Strict comparisons skip vertices lying exactly at the ends, which are already
            ' added from GetMidPointFromX.
            If X > sx And X < ex Then
                Xs(n) = New Point
                Xs(n).Pt = Pline3D.Pts(i).Pt.Clone
                n += 1
            End If
        Next
        Xs(n) = New Point
        Xs(n).Pt = Pline3D.GetMidPointFromX(ex)
        n += 1
        ReDim Preserve Xs(n - 1)
        Return Xs
    End Function

    ''' <summary>
    ''' Works like GetDividePts but returns only x values, without clipping to the polyline's
    ''' extent.
    ''' </summary>
    Public Function GetDivideXi(ByVal Xi As Double, ByVal Xj As Double) As Double()
        If PLine3D Is Nothing Then Return Nothing
        Dim X() As Double
        Dim n As Integer
        ReDim X(PLine3D.PtNum + 1)
        X(n) = Xi
        n += 1
        Dim T As Double
        For i As Integer = 0 To PLine3D.PtNum - 1
            T = PLine3D.Pts(i).Pt(0)
            If T > Xi And T < Xj Then
                X(n) = T
                n += 1
            End If
        Next
        X(n) = Xj
        n += 1
        ReDim Preserve X(n - 1)
        Return X
    End Function

End Class
