Public Class SecXBar
    Public Diameter As Integer
    Public Stress As Double
    Public Num As Integer
    Public Yi As Double
    Public YiToSide As Double
    Public Mat As SystemData.Reinforce

    ''' <summary>
    ''' Fixed at construction with no setter; it selects which strength fields of the material are
    ''' returned.
    ''' </summary>
    Private isRailway As Boolean
    Private h As Double
    Public Property BeamH() As Double
        Get
            Return h
        End Get
        Set(value As Double)
            h = value
        End Set
    End Property

    Public Sub New(RailWay As Boolean)
        isRailway = RailWay
    End Sub
    ''' <summary>
    ''' Default indexed property: the highway code returns fsd and the railway code returns fs. It
    ''' reads only the Mat argument, which shadows the Mat field.
    ''' </summary>
    Default Public Overridable ReadOnly Property fs(Mat As SystemData.Reinforce) As Double
        Get
            If isRailway = False Then
                Return Mat.fsd
            Else
                Return Mat.fs
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same railway/highway choice as the default property, returning fsd_ or fs_.
    ''' </summary>
    Public Overridable ReadOnly Property fs_(Mat As SystemData.Reinforce) As Double
        Get
            If isRailway = False Then
                Return Mat.fsd_
            Else
                Return Mat.fs_
            End If
        End Get
    End Property
End Class
