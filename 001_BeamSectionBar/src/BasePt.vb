Imports BeamData.Section
Imports Entity.GetTrim
Imports Entity
Imports System
Imports System.Windows.Forms
Imports Bar
Imports DataIO
Imports SystemData
Imports BeamSect
Imports BeamData
Imports System.Math
Imports Maths.Point

''' <summary>
''' 箍筋基点
''' </summary>
''' <remarks></remarks>
Public Class BasePt
    ''' <summary>
    ''' Because BoxNum reads InLine on every access, InLine must be set before anything asks for it.
    ''' The constructor does this.
    ''' </summary>
    Public InLine As BeamData.InLine  '內部定位线
    Public OutLine As BeamData.OutLine '外部定位线    
    Public Bars As Bars
    Public Edge As BeamData.PlaneSide
    Public X0 As Double
    Public LeftArmSidePt() As Double '左外部定位线与3b位于底板的交点
    Public RightArmSidePt() As Double
    Public ReadOnly Property BoxNum() As Integer
        Get
            Return InLine.BoxNum
        End Get
    End Property

    ''' <summary>
    ''' These are per-web points, indexed like the webs. HookWeb reads the x of WebLeftPt1 for the
    ''' first web and the x of WebRightPt1 for the other webs to place the tie-bar leader.
    ''' </summary>
    Public WebLeftPt1() As Entity.Point
    Public WebRightPt1() As Entity.Point
    Public WebLeftPt2() As Entity.Point
    Public WebRightPt2() As Entity.Point


    ''' <summary>
    ''' For each web, HookWeb averages the y of WebLeftMaxPt and WebRightMaxPt to get the height of
    ''' its leader line.
    ''' </summary>
    Public WebLeftMaxPt() As Entity.Point
    Public WebRightMaxPt() As Entity.Point
    Public WebLeftMaxPt2() As Entity.Point '从翼缘切角交点开始
    Public WebRightMaxPt2() As Entity.Point '从翼缘切角交点开始
    Public WebLeftMinPt() As Entity.Point
    Public WebRightMinPt() As Entity.Point
    Public WebLeftMinPt2() As Entity.Point '从翼缘切角交点开始
    Public WebRightMinPt2() As Entity.Point '从翼缘切角交点开始
    Public LeftCharmferPt0() As Entity.Point
    Public LeftCharmferPt1() As Entity.Point
    Public RightCharmferPt0() As Entity.Point
    Public RightCharmferPt1() As Entity.Point

    ''' <summary>
    ''' Only stores the given references. The point arrays stay unset here and must be filled before
    ''' HookWeb indexes them.
    ''' </summary>
    Public Sub New(ByVal Bars As Bars, ByVal Edge As  _
                    PlaneSide, ByVal X0 As Double, ByVal OutLine As _
                    BeamData.OutLine, ByVal InLine As BeamData.InLine)
        Me.Bars = Bars
        Me.Edge = Edge
        Me.X0 = X0
        Me.OutLine = OutLine
        Me.InLine = InLine
    End Sub
End Class

 
