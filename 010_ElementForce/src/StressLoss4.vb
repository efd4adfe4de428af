Imports BeamData
Imports Entity
Imports SystemData

''' <summary>
''' Accumulates the elastic shortening loss caused by tendons tensioned one after another: each
''' GetLoss4 call adds one tendon's effect to Loss4, and Loss is rebuilt as the sum of all
''' stored curves.
''' </summary>
Public Class StressLoss4

    Inherits StressLoss1

    ''' <summary>
    ''' One curve per GetLoss4 call, never cleared here, so every later call also includes all
    ''' earlier tendons.
    ''' </summary>
    Public Loss4() As Maths.Fx
    Friend CurSecXi() As Double

    ''' <summary>
    ''' Vertical profile of the tendon that suffers the loss, read at each section to get its
    ''' height.
    ''' </summary>
    Friend vPline As Pline

    Sub New(ByVal Pline3D As Pline, ByVal vPline As Pline, ByVal Mat As Prestress)

        MyBase.New(Pline3D, Mat)
        Me.vPline = vPline

    End Sub

    ''' <summary>
    ''' 计算分批张拉引起的弹性压缩损失
    ''' </summary>
    ''' <param name="SecXi"></param>
    ''' <param name="Eles"></param>
    ''' <param name="ForcedBind"></param>
    ''' <param name="EleInForce"></param>
    ''' <param name="StageID"></param>
    ''' <remarks></remarks>
    Public Sub GetLoss4(ByVal SecXi() As Double, ByVal Eles As List(Of Element2D), ByVal ForcedBind As PreBind, ByVal EleInForce As List(Of Force), ByVal StageID As Integer)

        ' Without a tensioned tendon Loss keeps its previous value; without element forces
        ' Loss is zero at every SecXi.
        If ForcedBind Is Nothing Then Exit Sub
        Loss = New Maths.Fx
        CurSecXi = SecXi

        If SecXi IsNot Nothing Then

            Loss.Xi = SecXi
            ReDim Loss.Yi(UBound(SecXi))
        End If


        If EleInForce Is Nothing OrElse SecXi Is Nothing Then Exit Sub
        Dim NewXi() As Double
        NewXi = SecXi.Clone
        NewXi = Maths.Array.RejectSame(NewXi, 0.01)
        Maths.Array.MintoMax(NewXi)

        Dim Loss1 As New Maths.Fx
        Loss1.Xi = NewXi.Clone
        ReDim Loss1.Yi(UBound(Loss1.Xi))

        Dim Sec As SecProperty
        Dim i As Integer
        Dim Eleses As List(Of Element2D)
        Eleses = DataElement.GetBeamElement(Eles)
        Dim XeMat As Properties

        ' The concrete modulus comes from the first beam element and is used for the whole
        ' span.
        XeMat = Eleses(0).MainMat


        Dim Binds As New List(Of PreBind)
        Binds.Add(ForcedBind)


        Dim SignMoment As Double, CurY As Double
        Dim Dstrain As Double

        ' Only sections inside ForcedBind's extent, widened by 0.002 each way, get a value;
        ' the others stay 0.
        For i = 0 To UBound(NewXi)
            If NewXi(i) > ForcedBind.StartX - 0.002 And NewXi(i) <= (ForcedBind.EndX + 0.002) Then
                Sec = EleSec.GetElementMidBeamDataM(Eleses, NewXi(i))
                Dim M() As Double
                M = GetMidForce(Sec, StageID, Binds, Loss1.Xi(i))
                CurY = vPline.GetMidYFromX(Loss1.Xi(i))
                SignMoment = Sec.Y0
                ' Concrete stress at this tendon's height from the new tendon's axial force
                ' and moment, scaled by 1/1000, times Ep/Ec; e.g. N/A 8000 plus M/I*(Y0-y)
                ' 2000 gives 10, and Ep/Ec 5.65 gives a loss of 56.5.
                Dstrain = (M(0) / Sec.A + M(2) / Sec.IZ * (SignMoment - CurY)) / 1000
                Loss1.Yi(i) = ForcedBind.Mat.Ep / XeMat.E * Dstrain

            End If
        Next i

        If Loss4 Is Nothing Then
            ReDim Loss4(0)
        Else
            ReDim Preserve Loss4(UBound(Loss4) + 1)
        End If


        Loss4(UBound(Loss4)) = Loss1

        Loss = GetCombineResults(Loss4)

    End Sub

    ''' <summary>
    ''' Sums the stored curves at the union of their positions, deduplicated within 0.01 and
    ''' sorted, reading each curve with GetMidY.
    ''' </summary>
    Private Function GetCombineResults(ByVal Loss4() As Maths.Fx) As Maths.Fx

        If PLine3D Is Nothing Then Return Nothing

        Dim Result As Maths.Fx
        Dim Xi() As Double
        Dim i As Integer, j As Integer

        Xi = Nothing

        For i = 0 To UBound(Loss4)

            Xi = Maths.Array.AddArray(Xi, Loss4(i).Xi)

        Next

        Xi = Maths.Array.RejectSame(Xi, 0.01)

        Maths.Array.MintoMax(Xi)

        Result = New Maths.Fx
        Result.Xi = Xi.Clone

        ReDim Result.Yi(UBound(Result.Xi))

        For i = 0 To UBound(Xi)

            For j = 0 To UBound(Loss4)

                Result.Yi(i) = Result.Yi(i) + Loss4(j).GetMidY(Xi(i))

            Next

        Next

        Return Result


    End Function


    ''' <summary>
    ''' Returns horizontal force, vertical force and moment about the centroid at Xk from every
    ''' bind covering it; a section within 0.002 of a tendon end is shifted 0.002 inward so it
    ''' is read inside the tendon.
    ''' </summary>
    Public Shared Function GetMidForce(ByVal Sec As SecProperty, ByVal StageID As Integer, ByVal Binds As List(Of PreBind), ByVal Xk As Double) As Double()

        Dim Mid() As Double

        Dim i As Integer
        Dim M0 As Double, x0 As Double, y0 As Double
        Dim tmp As Line
        Dim Stress As Maths.Fx
        Dim LeftX As Double, RightX As Double

        Mid = New Double(2) {}

        If Binds Is Nothing OrElse Binds.Count = 0 Then Return Mid


        For i = 0 To Binds.Count - 1
            If Binds(i) Is Nothing Then Continue For


            LeftX = Binds(i).StartX
            RightX = Binds(i).EndX

            If Math.Abs(Xk - LeftX) < 0.002 Then Xk = LeftX + 0.002
            If Math.Abs(Xk - RightX) < 0.002 Then Xk = RightX - 0.002

            If Not ((Xk >= LeftX) And (Xk <= RightX)) Then Continue For

            Stress = Binds(i).StageStress.Copy

            tmp = Binds(i).GetStartDirForce(Stress, Xk)
            ' The line's x and y extents are taken as the force components and its start Pt1
            ' as the point of action; the negated horizontal part times Pt1's offset from Y0
            ' gives the moment, e.g. 1000 at 0.3 below gives 300.
            x0 = tmp.Pt2(0) - tmp.Pt1(0)
            y0 = tmp.Pt2(1) - tmp.Pt1(1)
            M0 = -x0 * (tmp.Pt1(1) - Sec.Y0)

            [Mid](0) += x0
            [Mid](1) += y0
            [Mid](2) += M0

        Next


        Return Mid

    End Function


    ''' <summary>
    ''' Same components as GetMidForce but with moment Fx*(Pt1(1)-Y0); at a tail end the
    ''' horizontal force and the moment change sign.
    ''' </summary>
    Private Shared Function GetPeakForce(ByVal Line1 As Line, ByVal Y0 As Double, ByVal IsTail As Boolean) As Double()

        Dim X1 As Double

        X1 = Line1.Pt1(0)
        Dim P As Double() = New Double(2) {}

        P(0) = Line1.Pt2(0) - Line1.Pt1(0)
        P(1) = Line1.Pt2(1) - Line1.Pt1(1)
        P(2) = P(0) * (Line1.Pt1(1) - Y0)

        If IsTail Then
            P(0) = -P(0)
            P(2) = -P(2)
        End If

        Return P
    End Function

    Public Structure NodeForcce

        Dim Xi As Double
        Dim F() As Double

    End Structure

End Class
