Imports System.Windows.Forms

Public Class PressModel
    ''' <summary>
    ''' Any value other than 4 makes GetCurve build the six-corner profile, not just the value 6.
    ''' </summary>
    Public CornerNum As Integer
    Public UpSideDown As Boolean
    Public Enum InputStyleID As Integer
        角点
        切点
    End Enum
    ''' <summary>
    ''' With 角点 the A, B and C values are used directly as corner distances. Any other value is
    ''' treated as 切点, and GetCurve converts them through tan_R2alpha first.
    ''' </summary>
    Public InputStyle As InputStyleID
    Public Enum StartID As Integer
        起点端
        中间点
        终点端
    End Enum
    ''' <summary>
    ''' Only decides where GetCurve puts x = 0. The profile shape is the same for all three choices.
    ''' </summary>
    Public StartX As StartID '起点确定方式

    Public A1, A2, B1, B2 As Double
    Public C1, C2, D1, D2 As Double
    Public E1, E2 As Double
    ''' <summary>
    ''' H0 is the height of the inner corners. H1 and H2 are added to H0 to give the left and right
    ''' outer heights.
    ''' </summary>
    Public H0, H1, H2 As Double
    ''' <summary>
    ''' R1 rounds the inner corners and converts B1/B2. R2 rounds the extra corners of the
    ''' six-corner profile and converts D1/D2.
    ''' </summary>
    Public R1, R2 As Double
    ''' <summary>
    ''' GetCurve assigns X0 on every branch, so a value loaded by Input never affects the curve. A
    ''' later Write saves the value from the last GetCurve.
    ''' </summary>
    Public X0 As Double

    ''' <summary>
    ''' UserID and Railway pick the folder through GetModelPath, and FileID gives the file's base
    ''' name.
    ''' </summary>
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

    ''' <summary>
    ''' Overridable, so a derived model can store its .tkx file elsewhere. Input and Write both go
    ''' through this path.
    ''' </summary>
    Public Overridable ReadOnly Property FileName() As String
        Get
            Return DataIO.BeamMain.GetModelPath(UserID, Railway) & "\" & FileID & ".tkx"
        End Get
    End Property
    ''' <summary>
    ''' Reads the fields in exactly the order Write puts them, so any field added, removed or
    ''' retyped must change both methods together. If the file is missing, every field keeps its
    ''' current value.
    ''' </summary>
    Public Sub Input()
        ' With Resume Next a short or damaged file does not raise an error. Fields after the
        ' failing read keep their previous values, and FileClose is still reached.
        On Error Resume Next
        If Not System.IO.File.Exists(FileName) Then Exit Sub

        ' File number 17 is fixed, so it must not already be open when Input runs.
        FileOpen(17, Me.FileName, OpenMode.Binary)    '获取文件信息
        ' Starts at byte 1, where Write begins its first field.
        Seek(17, 1)

        FileGetObject(17, CornerNum)
        FileGetObject(17, UpSideDown)

        FileGetObject(17, StartX)
        FileGetObject(17, InputStyle)

        FileGetObject(17, H0)
        FileGetObject(17, H1)
        FileGetObject(17, H2)

        FileGetObject(17, A1)
        FileGetObject(17, A2)
        FileGetObject(17, B1)
        FileGetObject(17, B2)
        FileGetObject(17, C1)
        FileGetObject(17, C2)
        FileGetObject(17, D1)
        FileGetObject(17, D2)
        FileGetObject(17, E1)
        FileGetObject(17, E2)

        FileGetObject(17, R1)
        FileGetObject(17, R2)
        FileGetObject(17, X0)


        FileClose(17)
    End Sub
    ''' <summary>
    ''' Has no error handling, so a failure to open or write propagates to the caller. Binary mode
    ''' writes from the first byte without truncating the file. Every field has a fixed type, so the
    ''' record keeps the same length each time.
    ''' </summary>
    Public Overloads Sub Write()
        FileOpen(6, Me.FileName, OpenMode.Binary)

        FilePutObject(6, CornerNum)
        FilePutObject(6, UpSideDown)

        FilePutObject(6, StartX)
        FilePutObject(6, InputStyle)

        FilePutObject(6, H0)
        FilePutObject(6, H1)
        FilePutObject(6, H2)

        FilePutObject(6, A1)
        FilePutObject(6, A2)
        FilePutObject(6, B1)
        FilePutObject(6, B2)
        FilePutObject(6, C1)
        FilePutObject(6, C2)
        FilePutObject(6, D1)
        FilePutObject(6, D2)
        FilePutObject(6, E1)
        FilePutObject(6, E2)

        FilePutObject(6, R1)
        FilePutObject(6, R2)
        FilePutObject(6, X0)

        FileClose(6)
    End Sub

    ''' <summary>
    ''' Builds the press profile as corner points ordered left to right. End corners have radius 0
    ''' and bends carry R1 or R2. Also stores the chosen X0 back into the field. Plane does not
    ''' change the result.
    ''' </summary>
    Public Function GetCurve(ByVal Plane As Boolean) As Shape.Curve
        On Error Resume Next
        Dim m As Integer
        Dim P As Shape.CornerPt
        Dim Figure As New Shape.Curve
        Dim Fig As Shape.Curve
        Dim TB1, TB2 As Double
        ' These locals shadow the fields of the same names, so the stored inputs are read as Me.A1
        ' and so on.
        Dim A1, A2, B1, B2, C1, C2 As Double
        Dim TD1, TD2 As Double

        If CornerNum = 4 Then
            If Me.InputStyle = InputStyleID.角点 Then
                A1 = Me.A1 : A2 = Me.A2 : B1 = Me.B1 : B2 = Me.B2
            Else
                ' In 切点 mode each inner corner is moved out by the tangent offset TB. A grows and
                ' B shrinks by the same amount, so A1 + B1 still equals Me.A1 + Me.B1 + Me.C1.
                ' Example: Me.B1 = 3 and R1 = 5 give TB1 ≈ 1.667.
                TB1 = tan_R2alpha(Me.B1, R1)
                TB2 = tan_R2alpha(Me.B2, R1)
                A1 = Me.A1 + TB1
                A2 = Me.A2 + TB2
                B1 = Me.B1 + Me.C1 - TB1
                B2 = Me.B2 + Me.C2 - TB2
            End If

            ' Shifts the profile so the chosen point sits at x = 0. Example with A1 = 2, B1 = 3,
            ' A2 = 2, B2 = 3: 起点端 gives X0 = 5 and corners at 0, 3, 7, 10. 终点端 gives −10, −7, −3,
            ' 0. 中间点 leaves −5, −2, 2, 5.
            If StartX = StartID.起点端 Then
                X0 = B1 + A1
            Else
                If StartX = StartID.终点端 Then
                    X0 = -B2 - A2
                Else
                    X0 = 0
                End If
            End If

            P = New Shape.CornerPt
            P.Pt(0) = -B1 - A1 + X0
            P.Pt(1) = H0 + H1
            P.Radius = 0
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = -A1 + X0
            P.Pt(1) = H0
            P.Radius = R1
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = A2 + X0
            P.Pt(1) = H0
            P.Radius = R1
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = B2 + A2 + X0
            P.Pt(1) = H0 + H2
            P.Radius = 0
            Figure.Corner.Add(P)
        Else
            If Me.InputStyle = InputStyleID.角点 Then
                A1 = Me.A1 : A2 = Me.A2 : B1 = Me.B1 : B2 = Me.B2 : C1 = Me.C1 : C2 = Me.C2
            Else
                TB1 = tan_R2alpha(Me.B1, R1)
                TB2 = tan_R2alpha(Me.B2, R1)
                ' The D distances are converted with R2 because they belong to the R2 corners. The
                ' total A1 + B1 + C1 still equals Me.A1 + Me.B1 + Me.C1 + Me.D1 + Me.E1.
                TD1 = tan_R2alpha(Me.D1, R2)
                TD2 = tan_R2alpha(Me.D2, R2)
                A1 = Me.A1 + TB1
                A2 = Me.A2 + TB2
                B1 = Me.B1 + Me.C1 + Me.D1 - TB1 - TD1
                B2 = Me.B2 + Me.C2 + Me.D2 - TB2 - TD2
                C1 = Me.E1 + TD1
                C2 = Me.E2 + TD2
            End If

            ' Same rule as the four-corner case. 起点端 puts the first corner at x = 0 and 终点端 puts
            ' the last corner there.
            If StartX = StartID.起点端 Then
                X0 = C1 + B1 + A1
            Else
                If StartX = StartID.终点端 Then
                    X0 = -C2 - B2 - A2
                Else
                    X0 = 0
                End If
            End If

            P = New Shape.CornerPt
            P.Pt(0) = -C1 - B1 - A1 + X0
            P.Pt(1) = H0 + H1
            P.Radius = 0
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = -B1 - A1 + X0
            P.Pt(1) = H0 + H1
            P.Radius = R2
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = -A1 + X0
            P.Pt(1) = H0
            P.Radius = R1
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = A2 + X0
            P.Pt(1) = H0
            P.Radius = R1
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = B2 + A2 + X0
            P.Pt(1) = H0 + H2
            P.Radius = R2
            Figure.Corner.Add(P)

            P = New Shape.CornerPt
            P.Pt(0) = C2 + B2 + A2 + X0
            P.Pt(1) = H0 + H2
            P.Radius = 0
            Figure.Corner.Add(P)
        End If

        ' Copies the corners with coordinates rounded to three decimals through a string, for
        ' example 7.46491 becomes 7.465. Radii are copied unrounded.
        Fig = New Shape.Curve
        For m = 0 To Figure.Corner.Count - 1
            P = New Shape.CornerPt
            P.Pt(0) = FormatNumber(Figure.Corner(m).Pt(0), 3)
            P.Pt(1) = FormatNumber(Figure.Corner(m).Pt(1), 3)
            P.Radius = Figure.Corner(m).Radius
            Fig.Corner.Add(P)
        Next m

        Return Fig
    End Function
    ''' <summary>
    ''' Tangent offset for a bend of radius R: Alpha = Atan(T / √(R² − T²)), result |R·tan(Alpha/2)|.
    ''' Example T = 3, R = 5: W = 4, Alpha ≈ 0.6435, result ≈ 1.667. If |T| &lt; 0.001 the result
    ''' is 0. If T equals R, the Double division gives infinity, Alpha = π/2, and the result is R.
    ''' </summary>
    Private Function tan_R2alpha(ByVal T As Double, ByVal R As Double) As Double
        Dim Alpha, W As Double

        W = Math.Sqrt(R ^ 2 - T ^ 2)
        If Math.Abs(T) >= 0.001 Then
            Alpha = Math.Atan(T / W)
        Else
            Alpha = 0
        End If

        Return Math.Abs(R * Math.Tan(Alpha / 2))
    End Function
End Class

Public Class PublicClass
    ''' <summary>
    ''' Maps web height to a count. Below 0.6 gives 1, from 0.6 up to but not including 0.8 gives 2,
    ''' and 0.8 or more gives 3. For example 0.7 gives 2. NaN fails every comparison and gives 1.
    ''' </summary>
    Public Shared Function GetWebPreNumZ(ByVal WebH As Double) As Integer
        Dim NumZ As Integer = 1
        If WebH >= 0.6 And WebH < 0.8 Then
            NumZ = 2
        ElseIf WebH >= 0.8 Then
            NumZ = 3
        End If

        Return NumZ
    End Function
    ''' <summary>
    ''' Loads the prestress material and refills the anchor lists by its Classify text, which must
    ''' match exactly. An unmatched class leaves both lists as they were. ComboRight may be Nothing,
    ''' in which case only ComboLeft is touched.
    ''' </summary>
    Public Shared Sub GetAnchor(ByVal UserID As String, ByVal MatID As String, ByVal ComboLeft As ComboBox, ByVal ComboRight As ComboBox)
        Dim P As New SystemData.Prestress(UserID, MatID)
        P.Input()

        If P.Classify = "精轧螺纹钢筋" Then
            ComboLeft.Items.Clear()
            ComboLeft.Items.Add("G25金属拉杆")
            ComboLeft.Items.Add("PSB1070 25精轧螺纹钢筋")
            ComboLeft.Items.Add("PSB930 28精轧螺纹钢筋")
            ComboLeft.Items.Add("PSB830 32精轧螺纹钢筋")
            ComboLeft.Items.Add("PSB785 36精轧螺纹钢筋")
            ComboLeft.Items.Add("PSB540 40精轧螺纹钢筋")

            If Not ComboRight Is Nothing Then
                ComboRight.Items.Clear()
                ComboRight.Items.Add("G25金属拉杆")
                ComboRight.Items.Add("PSB1070 25精轧螺纹钢筋")
                ComboRight.Items.Add("PSB930 28精轧螺纹钢筋")
                ComboRight.Items.Add("PSB830 32精轧螺纹钢筋")
                ComboRight.Items.Add("PSB785 36精轧螺纹钢筋")
                ComboRight.Items.Add("PSB540 40精轧螺纹钢筋")
            End If
        ElseIf P.Classify = "无粘结预应力筋" Then
            ComboLeft.Items.Clear()
            ComboLeft.Items.Add("JL15-11预应力束")
            ComboLeft.Items.Add("JL15-42预应力束")
            ComboLeft.Items.Add("JL15-61预应力束")
            ComboLeft.Items.Add("JL15-141预应力束")
            ComboLeft.Items.Add("JL15-171预应力束")
            ComboLeft.Items.Add("JL15-201预应力束")

            ' The right list starts with G25金属拉杆 in place of JL15-11预应力束. The other entries match
            ' the left list.
            If Not ComboRight Is Nothing Then
                ComboRight.Items.Clear()
                ComboRight.Items.Add("G25金属拉杆")
                ComboRight.Items.Add("JL15-42预应力束")
                ComboRight.Items.Add("JL15-61预应力束")
                ComboRight.Items.Add("JL15-141预应力束")
                ComboRight.Items.Add("JL15-171预应力束")
                ComboRight.Items.Add("JL15-201预应力束")
            End If
        ElseIf P.Classify = "有粘结预应力筋" Then
            ComboLeft.Items.Clear()
            ComboLeft.Items.Add("BXJL15-5有粘结预应力束")
            ComboLeft.Items.Add("BXJL15-15有粘结预应力束")
            ComboLeft.Items.Add("BXJL15-21有粘结预应力束")
            ComboLeft.Items.Add("BXJL15-37有粘结预应力束")
            ComboLeft.Items.Add("BXJL15-42有粘结预应力束")
            ComboLeft.Items.Add("BXJL15-48有粘结预应力束")

            ' As for 无粘结预应力筋, the right list swaps the first bonded entry for G25金属拉杆.
            If Not ComboRight Is Nothing Then
                ComboRight.Items.Clear()
                ComboRight.Items.Add("G25金属拉杆")
                ComboRight.Items.Add("BXJL15-15有粘结预应力束")
                ComboRight.Items.Add("BXJL15-21有粘结预应力束")
                ComboRight.Items.Add("BXJL15-37有粘结预应力束")
                ComboRight.Items.Add("BXJL15-42有粘结预应力束")
                ComboRight.Items.Add("BXJL15-48有粘结预应力束")
            End If
        End If

        ' Selects the first entry so each list shows a value. This also happens for items left
        ' over when the class matched nothing.
        If ComboLeft.Items.Count > 0 Then ComboLeft.SelectedIndex = 0
        If Not ComboRight Is Nothing AndAlso ComboRight.Items.Count > 0 Then ComboRight.SelectedIndex = 0
    End Sub

    '截面为H形
    Public Shared Function GetPlaneCurve(ByVal Size As DataIO.BeamSize, ByVal DZ As Double, ByVal A1 As Double, ByVal Xa As Double, ByVal Xb As Double, ByVal R As Double) As Shape.Curve
        ' H-section plan curve along the beam length Size.SumL, mirrored about its centre. Example
        ' SumL = 20, A1 = 0.5, Xa = 2, Xb = 3 gives x = 0.5, 2.5, 5.5, 14.5, 17.5, 19.5. A1 + Xa +
        ' Xb must not exceed SumL/2, or the middle corners swap order.
        Dim Curve As New Shape.Curve
        Dim C As Shape.CornerPt

        C = New Shape.CornerPt
        C.Pt(0) = A1
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = A1 + Xa
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = A1 + Xa + Xb
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Size.SumL - (A1 + Xa + Xb)
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Size.SumL - (A1 + Xa)
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Size.SumL - A1
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        Return Curve
    End Function
    Public Shared Function GetVerticalCurve(ByVal Size As DataIO.BeamSize, ByVal A1 As Double, ByVal A2 As Double, ByVal Ya As Double, ByVal Yb As Double, ByVal R As Double) As Shape.Curve
        ' Symmetric four-corner vertical curve. The ends sit at height Ya, and the inner corners
        ' sit at Yb with radius R, at distance A1 + A2 from each beam end.
        Dim Curve As New Shape.Curve
        Dim C As Shape.CornerPt

        C = New Shape.CornerPt
        C.Pt(0) = A1
        C.Pt(1) = Ya
        C.Radius = 0
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = A1 + A2
        C.Pt(1) = Yb
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Size.SumL - (A1 + A2)
        C.Pt(1) = Yb
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Size.SumL - A1
        C.Pt(1) = Ya
        C.Radius = 0
        Curve.Corner.Add(C)

        Return Curve
    End Function

    'U形截面
    Public Shared Function GetPlaneCurve(ByVal DZ As Double, ByVal Li As Double, ByVal Xa As Double, ByVal Xb As Double, ByVal R As Double) As Shape.Curve
        ' U-section plan curve centred on x = 0 and spanning −Li to Li. Min and Max clamp the
        ' middle corners to 0 so they never cross. Example Li = 5, Xa = 2, Xb = 4 gives x = −5,
        ' −3, 0, 0, 3, 5, with two corners both at 0.
        Dim Curve As New Shape.Curve
        Dim C As Shape.CornerPt

        C = New Shape.CornerPt
        C.Pt(0) = -Li
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = -Li + Xa
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Math.Min(0, -Li + Xa + Xb)
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Math.Max(0, Li - (Xa + Xb))
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li - Xa
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        Return Curve
    End Function
    Public Shared Function GetHalfPlaneCurve(ByVal DZ As Double, ByVal Li As Double, ByVal Xa As Double, ByVal Xb As Double, ByVal R As Double) As Shape.Curve
        ' Right half of the U-section curve, from the centre at height 0 out to Li at DZ. It has
        ' no clamp, so Xa + Xb greater than Li makes the second corner negative.
        Dim Curve As New Shape.Curve
        Dim C As Shape.CornerPt

        C = New Shape.CornerPt
        C.Pt(0) = 0
        C.Pt(1) = 0
        C.Radius = 0
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li - (Xa + Xb)
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li - Xa
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        Return Curve
    End Function
    Public Shared Function GetRightHalfPlaneCurve(ByVal DZ As Double, ByVal Li As Double, ByVal Xa As Double, ByVal Xb As Double, ByVal R As Double) As Shape.Curve
        ' Runs the other way from GetHalfPlaneCurve. It starts at height DZ at x = 0, reaches 0 at
        ' Xa + Xb, and stays level to Li. Li must be at least Xa + Xb to keep the corners in
        ' order.
        Dim Curve As New Shape.Curve
        Dim C As Shape.CornerPt

        C = New Shape.CornerPt
        C.Pt(0) = 0
        C.Pt(1) = DZ
        C.Radius = 0
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Xa
        C.Pt(1) = DZ
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Xa + Xb
        C.Pt(1) = 0
        C.Radius = R
        Curve.Corner.Add(C)

        C = New Shape.CornerPt
        C.Pt(0) = Li
        C.Pt(1) = 0
        C.Radius = 0
        Curve.Corner.Add(C)

        Return Curve
    End Function

End Class
