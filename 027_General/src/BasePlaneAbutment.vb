Imports DataIO
Imports Entity
Imports BeamData
Imports SystemData

''' <summary>
''' Plan view of an abutment bottom that reuses all of BasePlanePier's drawing and changes only
''' where the bottom section is read from. Both overrides cut the abutment solid's mid section
''' at the negative absolute value of _bottomSectionOffset.
''' </summary>
Public Class BasePlaneAbutment
    Inherits BasePlanePier

    Public Sub New(ByVal MySys As SystemData.Datas, ByVal PierHeight As Double, ByVal Site As PierAltitude, ByVal List As Entity.List)
        MyBase.New(MySys, PierHeight, Site, List)
    End Sub

    Public Overrides Function GetPierBottomSec() As System.Collections.Generic.List(Of Entity.Pline)
        Dim MidSec As List(Of Pline) = _site.AbutmentSolid.SecData.GetMidSection(-Math.Abs(_bottomSectionOffset))
        Return MidSec
    End Function
    ''' <summary>
    ''' The bounding points are computed from the same cut as GetPierBottomSec, so they always
    ''' match the drawn outline.
    ''' </summary>
    Public Overrides Sub GetPierBottomBoundingbox(ByRef MinPts As List(Of Entity.Point), ByRef MaxPts As List(Of Entity.Point))
        Dim MidSec As List(Of Pline) = _site.AbutmentSolid.SecData.GetMidSection(-Math.Abs(_bottomSectionOffset))
        _site.AbutmentSolid.GetPierBottomBoundBox(MidSec, MinPts, MaxPts)
    End Sub

End Class
