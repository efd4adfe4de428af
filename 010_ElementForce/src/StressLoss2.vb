Imports BeamData
Imports Entity
Imports SystemData

''' <summary>
''' Builds the friction plus anchor-slip loss curve of one tendon into the inherited Loss; each
''' slip zone is sized by bisection until the area under its loss curve matches the slip target.
''' </summary>
Public Class StressLoss2

    Inherits StressLoss1

    Sub New(ByVal Pline3D As Pline, ByVal Mat As Prestress)

        MyBase.New(Pline3D, Mat)

    End Sub
    ''' <summary>
    ''' 计算摩擦损失
    ''' </summary>
    ''' <param name="Mat"></param>
    ''' <param name="fai"></param>
    ''' <remarks></remarks>
    Friend Sub GetLoss2(ByVal Mat As Prestress, ByVal fai As Double)
        If PLine3D Is Nothing Then Exit Sub
        ' Only RightAnchor set: one zone grows from StartX; only LeftAnchor set: one zone ends
        ' at EndX; otherwise both zones are built and joined where their losses meet.
        If (Not LeftAnchor And RightAnchor) Then
            Loss = GetLossLinearLeft(EndX)

        ElseIf (LeftAnchor And Not RightAnchor) Then

            Loss = GetLossLinearRight(StartX)

        Else

            '线性与二次的交点法
            Dim x As Double
            Dim a As Double, b As Double
            Dim LeftFx As Maths.Fx, RightFx As Maths.Fx
            Dim LeftX As Double, RightX As Double

            ' fai is only the first guess for the meeting point x, which bisection then
            ' refines between StartX and EndX.
            x = fai

            LeftX = StartX
            RightX = EndX

            Do
                LeftFx = GetLossLinearLeft(x)
                RightFx = GetLossLinearRight(x)
                If LeftFx Is Nothing Or RightFx Is Nothing Then Exit Do


                ' a and b are the left and right zones' losses at x; the search ends when they
                ' agree within 0.001 or the bracket shrinks below 0.001.
                a = LeftFx.Yi(UBound(LeftFx.Yi))
                b = RightFx.Yi(0)


                If Math.Abs(a - b) < 0.001 Then
                    Exit Do
                End If

                ' E.g. StartX 0, EndX 40, x 20, a 80 and b 60 give LeftX 20 and a next x of
                ' 30.
                If a > b Then
                    LeftX = x
                Else
                    RightX = x
                End If

                x = (RightX + LeftX) / 2

                If Math.Abs(RightX - LeftX) < 0.001 Then Exit Do

            Loop

            Loss = New Maths.Fx

            ' A Nothing left or right curve leaves Loss as an empty Fx.
            If LeftFx Is Nothing OrElse RightFx Is Nothing Then Exit Sub

            Loss.Xi = Maths.Array.AddArray(LeftFx.Xi, RightFx.Xi)
            Loss.Yi = Maths.Array.AddArray(LeftFx.Yi, RightFx.Yi)


        End If

    End Sub


    ''' <summary>
    ''' Grows a slip zone from StartX, bisecting on its right end below the given X1 until the
    ''' trapezoid area of its losses reaches Ep*AnchorDL/1000.
    ''' </summary>
    Private Function GetLossLinearLeft(ByVal X1 As Double) As Maths.Fx

        Dim LeftLoss As Double, RightLoss As Double
        Dim TotalLoss As Double
        Dim Fx1 As Maths.Fx
        Dim RightX As Double
        Dim Slope As Double
        Dim LeftX As Double
        Dim InitX As Double

        InitX = X1
        ' LeftLoss is the target area, not a loss value: Ep 195000 and AnchorDL 6 give 1170.
        LeftLoss = Mat.Ep * Mat.AnchorDL / 1000
        LeftX = StartX
        RightX = X1

        If Math.Abs(X1 - StartX) < 0.01 Then Return Nothing

        Dim i As Integer
        Do
            Fx1 = GetLossDivide(StartX, X1)
            RightLoss = GetLossArea(Fx1)
            TotalLoss = RightLoss - LeftLoss
            ' Too much area means the zone is too long, so the upper bound moves down;
            ' otherwise the lower bound moves up.
            If TotalLoss > 0 Then
                RightX = X1
            Else
                ' Only on the first pass can a shortfall end the search: even the full range
                ' is too short, so the deficit over the length is added to every ordinate,
                ' e.g. target 1170 and area 1000 over 10 add 17.
                If Math.Abs(X1 - InitX) < 0.001 Then
                    Slope = (LeftLoss - RightLoss) / (X1 - StartX)
                    For i = 0 To UBound(Fx1.Yi)
                        Fx1.Yi(i) = Fx1.Yi(i) + Slope
                    Next
                    Exit Do
                End If
                LeftX = X1
            End If
            X1 = (RightX + LeftX) / 2
            If Math.Abs(RightX - LeftX) < 0.001 Then Exit Do
        Loop


        Return Fx1

    End Function

    ''' <summary>
    ''' Ordinates for a zone ending at x2: twice fcon times the friction factor from each
    ''' GetDivideXi point to x2.
    ''' </summary>
    Private Function GetLossDivide(ByVal x1 As Double, ByVal x2 As Double) As Maths.Fx

        Dim Divided() As Double
        Dim Fx1 As Maths.Fx
        Dim i As Integer

        Divided = GetDivideXi(x1, x2)

        If Divided Is Nothing Then Return Nothing

        Fx1 = New Maths.Fx
        Fx1.Xi = Divided
        ReDim Fx1.Yi(UBound(Fx1.Xi))

        For i = 0 To UBound(Fx1.Xi)

            Fx1.Yi(i) = 2 * Mat.fcon * StressLoss1.GetFriction(PLine3D, Mat, Fx1.Xi(i), x2)

        Next

        Return Fx1

    End Function

    ''' <summary>
    ''' Mirror of GetLossLinearLeft: the zone always ends at EndX and bisection moves its start,
    ''' raising the lower bound when the area is too large.
    ''' </summary>
    Private Function GetLossLinearRight(ByVal X1 As Double) As Maths.Fx

        Dim LeftLoss As Double, RightLoss As Double
        Dim TotalLoss As Double
        Dim Fx1 As Maths.Fx
        Dim RightX As Double
        Dim Slope As Double
        Dim LeftX As Double
        Dim InitX As Double

        InitX = X1
        LeftLoss = Mat.Ep * Mat.AnchorDL / 1000
        LeftX = X1
        RightX = EndX

        If Math.Abs(X1 - EndX) < 0.01 Then Return Nothing

        Dim i As Integer
        Do
            Fx1 = GetLossDivide2(X1, EndX)
            RightLoss = GetLossArea(Fx1)
            TotalLoss = RightLoss - LeftLoss
            If TotalLoss > 0 Then
                LeftX = X1
            Else
                If Math.Abs(X1 - InitX) < 0.0001 Then
                    Slope = (LeftLoss - RightLoss) / (EndX - X1)
                    For i = 0 To UBound(Fx1.Yi)
                        Fx1.Yi(i) = Fx1.Yi(i) + Slope
                    Next


                    Exit Do
                End If
                RightX = X1
            End If
            X1 = (RightX + LeftX) / 2
            If Math.Abs(RightX - LeftX) < 0.001 Then Exit Do
        Loop

        Return Fx1

    End Function

    Private Function GetLossDivide2(ByVal x1 As Double, ByVal x2 As Double) As Maths.Fx

        Dim Divided() As Double
        Dim Fx1 As Maths.Fx
        Dim i As Integer

        Divided = GetDivideXi(x1, x2)

        If Divided Is Nothing Then Return Nothing

        Fx1 = New Maths.Fx
        Fx1.Xi = Divided
        ReDim Fx1.Yi(UBound(Fx1.Xi))

        For i = 0 To UBound(Fx1.Xi)
            Fx1.Yi(i) = 2 * Mat.fcon * StressLoss1.GetFriction(PLine3D, Mat, x1, Fx1.Xi(i))
        Next

        Return Fx1

    End Function

    Private Function GetLossArea(ByVal Fx1 As Maths.Fx) As Double

        ' Trapezoid rule, 0 for no curve; Xi 0, 1, 3 with Yi 10, 8, 4 give 9 + 12 = 21.
        If Fx1 Is Nothing OrElse Fx1.Xi Is Nothing Then Return 0

        Dim dl As Double
        Dim yi As Double
        GetLossArea = 0
        For i As Integer = 0 To UBound(Fx1.Xi) - 1
            dl = Fx1.Xi(i + 1) - Fx1.Xi(i)
            yi = (Fx1.Yi(i) + Fx1.Yi(i + 1)) / 2
            GetLossArea += dl * yi
        Next

    End Function


End Class
