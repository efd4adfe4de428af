Imports System.Windows.Forms

Public Class Properties '材料属性


    Public MatType As MaterialType  '种类
    Public MatID As String  '牌号
    Public E As Double '杨氏模量

    Public G As Double '剪切模量
    Public PoSong As Double '泊松比
    Public Gama As Double  '容重
    Public Alf As Double '温度系数

    ''' <summary>
    ''' Both material kinds write their strengths into these four fields, so what each one holds
    ''' depends on MatType. The allowable-stress properties below read them without checking the
    ''' kind.
    ''' </summary>
    Public fck_fc As Double
    Public ftk_fct As Double

    Public fcd_fs As Double
    Public ftd_fs_ As Double

    Public na As Double   '换算成素混凝土弹性模量的系数

    Dim _RH As Double '环境湿度
    Dim RailWay As Boolean
    ''' <summary>
    ''' The six allowable stresses are recomputed from the strength fields on every read, so they
    ''' follow any later change to those fields. For highway C30, StressCC = 0.5 × 13.8 = 6.9,
    ''' StressCt = 0.5 × 2.01 = 1.005 and StressCP = 0.6 × 20.1 = 12.06.
    ''' </summary>
    Readonly Property StressCC As Double '短期容许压应力
        Get
            Return 0.5 * fcd_fs
        End Get
    End Property

    Readonly Property StressCt As Double '短期容许拉应力
        Get
            Return 0.5 * ftk_fct
        End Get
    End Property

    Readonly Property StressCC0 As Double '长期容许压应力
        Get
            Return 0.7 * fck_fc
        End Get
    End Property

    ''' <summary>
    ''' Only this one scales the design tensile value; for highway C30 it gives 1.15 × 1.39 =
    ''' 1.5985.
    ''' </summary>
    Readonly Property StressCt0 As Double '长期容许拉应力
        Get
            Return 1.15 * ftd_fs_
        End Get
    End Property

    Readonly Property StressCP As Double '短期容许制应力
        Get
            Return 0.6 * fck_fc
        End Get
    End Property
    Readonly Property StressCP0 As Double '长期容许制应力
        Get
            Return 1.0 * fck_fc
        End Get
    End Property

    Public Lable As ConcreteID '混凝土标号

    ''' <summary>
    ''' Takes the number from the last two characters of MatID, but only when MatID starts with one
    ''' of the two checked characters; any other ID returns 0. CDbl throws InvalidCastException if
    ''' those two characters are not numeric.
    ''' </summary>
    Readonly Property fcuk As Double
        Get
            If Left(MatID, 1) = "C" Or Left(MatID, 1) = "砌" Then
                Return CDbl(Right(MatID, 2))
            Else
                Return 0.0#
            End If
        End Get
    End Property

    Property RH As Double
        Get
            Return _RH
        End Get
        Set(ByVal value As Double)
            _RH = value
        End Set
    End Property
    '载入材料信息
    Sub New(ByVal MatType As MaterialType, ByVal MatID As String, ByVal RailWay As Boolean)
        ' The fields must be assigned before the init routines run, because those routines select
        ' by MatID and RailWay; Me. is needed since the parameters share the field names.
        Me.MatType = MatType
        Me.MatID = MatID
        Me.RailWay = RailWay
        ' Any MatType other than 混凝土 takes the steel path.
        If MatType = MaterialType.混凝土 Then
            初始化混凝土材料参数()
        Else
            初始化钢材材料参数()
        End If
    End Sub
    Private Sub 初始化混凝土材料参数()

        Alf = 0.00001
        Gama = 25
        PoSong = 0.2

        If RailWay Then
            初始化铁路混凝土参数()
        Else
            初始化公路混凝土参数()
        End If

        ' G must follow the branch because E is only set inside it; for highway C30, G = 0.4 ×
        ' 30000 = 12000. A grade with no matching case leaves E at 0, so G is 0 as well.
        G = 0.4 * E

    End Sub
    Private Sub 初始化钢材材料参数()
        Alf = 0.00001
        ' The unit weight 78.5 replaces concrete's 25, and only the strength fields differ between
        ' the two codes.
        Gama = 78.5
        PoSong = 0.2
        ' E in MPa as the rebar tables (Reinforce) give it: 210000 for the mild Q235, 200000 for the
        ' stronger grades; for Q235, G = 0.4 × 210000 = 84000.
        E = If(MatID = "Q235", 210000.0#, 200000.0#)
        G = 0.4 * E
        If RailWay Then
            初始化铁路钢材材料参数()

        Else
            初始化公路钢材材料参数()
        End If
    End Sub
    ''' <summary>
    ''' The railway tables give only E, the two characteristic strengths and na; the 砌 grades are
    ''' listed here alongside C20 to C45.
    ''' </summary>
    Private Sub 初始化铁路混凝土参数()
        Select Case MatID
            Case "砌15"

                E = 28000.0#

                fck_fc = 13.5
                ftk_fct = 1.7
                na = 15

            Case "砌20"
                E = 30000.0#
                fck_fc = 17
                ftk_fct = 2.0#
                na = 10
            Case "砌30"
                E = 32000.0#
                fck_fc = 20
                ftk_fct = 2.2
                na = 10

            Case "C20"
                E = 33000.0#
                fck_fc = 23.5
                ftk_fct = 2.5
                na = 10

            Case "C25"
                E = 34000.0#
                fck_fc = 27.0#
                ftk_fct = 2.7
                na = 8

            Case "C30"
                E = 34500.0#
                fck_fc = 30
                ftk_fct = 2.9
                na = 8

            Case "C35"
                E = 35500.0#
                fck_fc = 33.5
                ftk_fct = 3.1
                na = 8

            Case "C40"
                E = 36000.0#
                fck_fc = 37
                ftk_fct = 3.3
                na = 8

            Case "C45"
                E = 36500.0#
                fck_fc = 40
                ftk_fct = 3.5
                na = 8
        End Select
        ' Railway design values are copied from the characteristic ones; for C40, fcd_fs = 37, so
        ' StressCC gives 18.5. When no case matches, both copies are 0.
        fcd_fs = fck_fc
        ftd_fs_ = ftk_fct
    End Sub
    ''' <summary>
    ''' The highway tables set design strengths directly and lower than the characteristic ones
    ''' (C30: 13.8 against 20.1). A grade not listed leaves every field at 0, because nothing is
    ''' copied afterwards.
    ''' </summary>
    Private Sub 初始化公路混凝土参数()
        Select Case MatID
            Case "C20"
                E = 25500.0#
                fck_fc = 13.4
                ftk_fct = 1.54
                fcd_fs = 9.2
                ftd_fs_ = 1.06
                na = 15

            Case "C25"
                E = 28000.0#
                fck_fc = 16.7
                ftk_fct = 1.78
                fcd_fs = 11.5
                ftd_fs_ = 1.23
                na = 10

            Case "C30"
                E = 30000.0#
                fck_fc = 20.1
                ftk_fct = 2.01
                fcd_fs = 13.8
                ftd_fs_ = 1.39
                na = 10

            Case "C35"
                E = 31500.0#
                fck_fc = 23.4
                ftk_fct = 2.2
                fcd_fs = 16.1
                ftd_fs_ = 1.52
                na = 10

            Case "C40"
                E = 32500.0#
                fck_fc = 26.8
                ftk_fct = 2.4
                fcd_fs = 18.4
                ftd_fs_ = 1.65
                na = 8

            Case "C45"
                E = 33500.0#
                fck_fc = 29.6
                ftk_fct = 2.51
                fcd_fs = 20.5
                ftd_fs_ = 1.74
                na = 8

            Case "C50"
                E = 34500.0#
                fck_fc = 32.4
                ftk_fct = 2.65
                fcd_fs = 22.4
                ftd_fs_ = 1.83
                na = 8
            Case "C55"
                E = 35500.0#
                fck_fc = 35.5
                ftk_fct = 2.74
                fcd_fs = 24.4
                ftd_fs_ = 1.89
                na = 8

            Case "C60"
                E = 36000.0#
                fck_fc = 38.5
                ftk_fct = 2.85
                fcd_fs = 26.5
                ftd_fs_ = 1.96
                na = 8

            Case "C65"
                E = 36500.0#
                fck_fc = 41.5
                ftk_fct = 2.93
                fcd_fs = 28.5
                ftd_fs_ = 2.02
                na = 8

            Case "C70"
                E = 37000.0#
                fck_fc = 44.5
                ftk_fct = 3.0#
                fcd_fs = 30.5
                ftd_fs_ = 2.07
                na = 8

        End Select
    End Sub
    ''' <summary>
    ''' Under the railway code only Q235 gets design values below its characteristic ones (195
    ''' against 235); 16Mn and 20MnSi keep them equal.
    ''' </summary>
    Private Sub 初始化铁路钢材材料参数()
        Select Case MatID
            Case "Q235"
                fck_fc = 235
                ftk_fct = 235
                fcd_fs = 195
                ftd_fs_ = 195

            Case "16Mn"
                fck_fc = 335
                ftk_fct = 335
                fcd_fs = 335
                ftd_fs_ = 335
            Case "20MnSi"
                fck_fc = 830
                ftk_fct = 830
                fcd_fs = 830
                ftd_fs_ = 830
        End Select
    End Sub
    ''' <summary>
    ''' The highway tables lower the design values of every grade, for example 16Mn from 335 to 280.
    ''' 20MnNb copies 20MnSi's 400 and 330 here.
    ''' </summary>
    Private Sub 初始化公路钢材材料参数()
        Select Case MatID
            Case "Q235"
                fck_fc = 235
                ftk_fct = 235
                fcd_fs = 195
                ftd_fs_ = 195

            Case "16Mn"
                fck_fc = 335
                ftk_fct = 335
                fcd_fs = 280
                ftd_fs_ = 280
            Case "20MnSi"
                fck_fc = 400
                ftk_fct = 400
                fcd_fs = 330
                ftd_fs_ = 330
            Case "20MnNb"
                fck_fc = 400
                ftk_fct = 400
                fcd_fs = 330
                ftd_fs_ = 330
        End Select
    End Sub
    ''' <summary>
    ''' Each call returns a new array of 11 entries, because Dim a(10) gives indices 0 to 10; this
    ''' order is the order shown in the drop-down.
    ''' </summary>
    Public Shared Function GetConcreteID() As String()
        Dim a(10) As String
        a(0) = "砌15"
        a(1) = "砌20"
        a(2) = "砌30"
        a(3) = "C20"
        a(4) = "C25"
        a(5) = "C30"
        a(6) = "C35"
        a(7) = "C40"
        a(8) = "C45"
        a(9) = "C50"
        a(10) = "C55"
        Return a
    End Function
    Public Shared Sub AddConcreteID(ByRef ComboBoxA As ComboBox) '将混凝土标号添加到组合框中

        Dim Conc As String() = GetConcreteID()
        ' The list is cleared first, so repeated calls do not duplicate the entries.
        ComboBoxA.Items.Clear()
        For i As Integer = 0 To UBound(Conc)
            ComboBoxA.Items.Add(Conc(i))
        Next
    End Sub
End Class
