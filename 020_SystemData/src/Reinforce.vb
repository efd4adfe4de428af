Public Class Reinforce '描述钢筋的材料特性
    Public MatID As String '材料编号
    Public G As Double '剪切模量
    Public PoSong As Double '泊松比

    Public Gama As Double '密度
    Public Alf As Double '线膨胀系数
    Public fsk As Double
    Public fsd As Double '抗拉设计强度
    Public fsd_ As Double '抗压设计强度
    Public fs As Double
    Public fs_ As Double
    Public Es As Double
    Public Diameter As Integer
    ''' <summary>
    ''' Because it is Readonly, it is set only in the constructors, before 设置力学属性 reads it to pick a
    ''' table.
    ''' </summary>
    Readonly Railway As Boolean
    Sub New(ByVal Railway As Boolean, ByVal Diameter As Integer)
        Me.Railway = Railway
        Me.Diameter = Diameter
        默认物理力学参数()
    End Sub
    Sub New(ByVal Railway As Boolean, ByVal MatID As String)
        Me.Railway = Railway
        Me.MatID = MatID
        设置力学属性(MatID)
    End Sub
    Private Sub 默认物理力学参数()
        ' The split is at 12: a diameter of 10 gives the lower grade of the code's table, while 12 or more gives the higher one.
        If Diameter < 12 Then
            If Railway Then MatID = "IV级" Else MatID = "I级"
        Else
            If Railway Then MatID = "V级" Else MatID = "II级"
        End If
        设置力学属性(MatID)
    End Sub

    ''' <summary>
    ''' The railway and highway codes list different grade names. A name from the other code's list
    ''' matches no case and leaves the strengths and Es at 0.
    ''' </summary>
    Private Sub 设置力学属性(ByVal MatName As String)
        If Railway = True Then

            Select Case MatName
                Case "IV级"
                    fs = 300.0#
                    fs_ = 300.0#
                    fsd = 300.0#
                    fsd_ = 300.0#
                    fsk = 300.0#
                    Es = 210000.0#
                Case "V级"
                    fs = 400.0#
                    fs_ = 400.0#
                    fsd = 400.0#
                    fsd_ = 400.0#
                    fsk = 400.0#
                    Es = 200000.0#
            End Select
        Else
            Select Case MatName
                Case "I级"
                    fs = 270.0#
                    fs_ = 270.0#
                    fsd = 270.0#
                    fsd_ = 270.0#
                    ' In the highway tables fsk is above the design values, 300 against 270 for
                    ' I级; the railway tables keep all five values equal.
                    fsk = 300.0#
                    Es = 210000.0#
                Case "II级"
                    fs = 330.0#
                    fs_ = 330.0#
                    fsd = 330.0#
                    fsd_ = 330.0#
                    fsk = 400.0#
                    Es = 200000.0#
            End Select
        End If

        ' These constants are set whatever grade matched, and G is derived from Es afterwards: for
        ' II级, G = 0.4 × 200000 = 80000.
        Alf = 0.00001
        Gama = 78.5
        PoSong = 0.2
        G = 0.4 * Es
    End Sub
End Class
