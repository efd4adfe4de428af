Imports Shape
Imports Beamdata
Imports SystemData

''' <summary>
''' Railway variant: overrides only the strengths, the depth limit and the effective depth, and
''' reuses the base equilibrium search unchanged.
''' </summary>
Public Class SecMinM_RW : Inherits SecMinM_HW


    Public Sub New(ByVal Sec As EleSec)
        MyBase.New(Sec)
    End Sub
   
    Public Overrides ReadOnly Property RailWay() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Uses fck_fc instead of fcd_fs for every concrete force.
    ''' </summary>
    Public Overrides ReadOnly Property fcd() As Double
        Get
            Return _EpsSec.MainMat.fck_fc
        End Get
    End Property

    Default Public Overrides ReadOnly Property fsd(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs
        End Get
    End Property

    Public Overrides ReadOnly Property fsd_(ByVal Mat As Reinforce) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fs_
        End Get
    End Property
    Public Overrides ReadOnly Property fpd_(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return Mat.fpd_fp_
        End Get
    End Property
    ''' <summary>
    ''' Tendon tension strength is 0.9 × fpk; for example fpk 1860 gives 1674.
    ''' </summary>
    Public Overrides ReadOnly Property fpd(ByVal Mat As SystemData.Prestress) As Double
        Get
            If Mat Is Nothing Then Return 0
            Return 0.9 * Mat.fpk
        End Get
    End Property

    ''' <summary>
    ''' A fixed 0.4 whatever the materials.
    ''' </summary>
    Public Overrides Function GetKsib()
        Dim Ksib As Double = 0.4
        Return Ksib
    End Function

    ''' <summary>
    ''' Effective depth comes from tendon tension alone when there is any; otherwise the base rule applies.
    ''' </summary>
    Public Overrides Function GetCompress_H0(ByVal Mp As Double, ByVal Ms As Double, ByVal Fp As Double, ByVal Fs As Double) As Double
        If System.Math.Abs(Fp) > 0.0001 Then
            Return TopY - Mp / Fp
        End If
        Return MyBase.GetCompress_H0(Mp, Ms, Fp, Fs)
    End Function
End Class
