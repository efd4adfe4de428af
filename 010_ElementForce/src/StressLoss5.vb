Imports BeamData
Imports Entity
Imports SystemData

''' <summary>
''' Computes a time-scaled loss per section, choosing a highway formula that uses the losses
''' already found or a railway formula that uses only the control stress.
''' </summary>
Public Class StressLoss5

    Inherits StressLoss1

    ''' <summary>
    ''' 混凝土收缩徐变损失
    ''' </summary>
    ''' <param name="Pline3D"></param>
    ''' <remarks></remarks>
    Private IsRailWay As Boolean
    ''' <summary>
    ''' Subtracted from StageDays to give the elapsed days that select the time factor.
    ''' </summary>
    Private mInstallDays As Integer
    Private SecXi() As Double

    Sub New(ByVal Pline3D As Pline, ByVal Mat As Prestress, ByVal RailWay As Boolean)

        MyBase.New(Pline3D, Mat)
        IsRailWay = RailWay

    End Sub

    Public Property InstallDays() As Integer
        Get
            Return mInstallDays
        End Get
        Set(ByVal value As Integer)
            mInstallDays = value
        End Set
    End Property

    ''' <summary>
    ''' 计算收缩徐变损失
    ''' </summary>
    ''' <param name="StageDays"></param>
    ''' <param name="Loss1"></param>
    ''' <param name="Loss2"></param>
    ''' <param name="Loss4"></param>
    ''' <remarks></remarks>
    Public Sub GetLoss5(ByVal StageDays As Integer, ByVal SecXi() As Double, ByVal Loss1 As Maths.Fx, ByVal Loss2 As Maths.Fx, ByVal Loss4 As Maths.Fx)

        ' Loss starts as zeros at SecXi before either branch fills it.
        Loss = New Maths.Fx
        Me.SecXi = SecXi

        If SecXi IsNot Nothing Then

            Loss.Xi = SecXi
            ReDim Loss.Yi(UBound(SecXi))

        End If


        If IsRailWay Then

            RailWayLoss5(StageDays)

        Else

            RoadwayLoss5(StageDays, Loss1, Loss2, Loss4)

        End If

    End Sub

    Private Sub RoadwayLoss5(ByVal StageDays As Integer, ByVal Loss1 As Maths.Fx, ByVal Loss2 As Maths.Fx, ByVal Loss4 As Maths.Fx)

        If SecXi Is Nothing Then Exit Sub
        Dim DL As Double
        Dim i As Integer
        Dim Fai As Double
        Dim CreepFai As Double
        Dim C As Double
        Dim dF As Double

        Fai = Mat.Fai

        If Mat.LowLoss Then
            DL = 0.3
        Else
            DL = 1
        End If

        CreepFai = GetCreepFai(StageDays - InstallDays)

        For i = 0 To UBound(SecXi)
            dF = 0
            If Loss1 IsNot Nothing AndAlso Loss1.Xi IsNot Nothing Then
                dF = Loss1.GetMidY(SecXi(i))
            End If

            If Loss2 IsNot Nothing AndAlso Loss2.Xi IsNot Nothing Then
                dF = dF + Loss2.GetMidY(SecXi(i))
            End If

            If Loss4 IsNot Nothing AndAlso Loss4.Xi IsNot Nothing Then
                dF = dF + Loss4.GetMidY(SecXi(i))
            End If

            ' C is fcon minus Loss1, Loss2 and Loss4 read at this section, with absent curves
            ' counting 0; e.g. fcon 1395 and losses of 195 give C 1200, and with fpk 1860, Fai
            ' 1, DL 0.3 and time factor 1 the result is 0.3*(0.52*1200/1860-0.26)*1200, about
            ' 27.2.
            C = Mat.fcon - dF
            ' Once C drops below half of fpk the bracket turns negative, and so does the loss.
            Loss.Yi(i) = CreepFai * Fai * DL * (0.52 * C / Mat.fpk - 0.26) * C

        Next

    End Sub


    ''' <summary>
    ''' Gives the same value at every section, independent of earlier losses; DL depends on
    ''' fcon/fpk, e.g. low-loss steel at fcon 0.75 fpk gives 0.2*0.175 = 0.035, so fcon 1395
    ''' loses about 48.8 once the time factor is 1.
    ''' </summary>
    Private Sub RailWayLoss5(ByVal StageDays As Integer)

        Dim DL As Double, Fai As Double
        Dim i As Integer

        If SecXi Is Nothing Then Exit Sub
        If Not Mat.LowLoss Then
            DL = 0.4 * (Mat.fcon / Mat.fpk - 0.5)
        Else
            If Mat.fcon <= 0.7 * Mat.fpk Then
                DL = 0.125 * (Mat.fcon / Mat.fpk - 0.5)
            Else
                DL = 0.2 * (Mat.fcon / Mat.fpk - 0.575)
            End If
        End If
        Fai = GetCreepFai(StageDays - InstallDays)
        For i = 0 To UBound(SecXi)
            Loss.Yi(i) = Fai * DL * Mat.fcon
        Next

    End Sub

    ''' <summary>
    ''' Step factor by elapsed days: up to 2 gives 0.5, over 2 to 10 gives 0.61, over 10 to 20
    ''' gives 0.75, over 20 to 30 gives 0.87, and anything else gives 1.0; a negative count also
    ''' gives 0.5.
    ''' </summary>
    Private Function GetCreepFai(ByVal StageDay As Integer) As Double

        Const Min30 As Double = 1.0
        Const Min20 As Double = 0.87
        Const Min10 As Double = 0.75
        Const Min5 As Double = 0.61
        Const Min2 As Double = 0.5

        If StageDay <= 2 Then
            Return Min2
        ElseIf StageDay > 2 And StageDay <= 10 Then
            Return Min5
        ElseIf StageDay > 10 And StageDay <= 20 Then
            Return Min10

        ElseIf StageDay > 20 And StageDay <= 30 Then
            Return Min20
        Else
            Return Min30
        End If

    End Function

End Class
