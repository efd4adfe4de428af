Imports System.Security
Imports Bar
Imports Block
Imports DataIO
Imports Entity
Imports Maths
Imports SystemData
Imports BeamData

#Region "Donut腹板上下线"

''' <summary>
''' Donut上上筋不含上1筋和下隅筋在Donut内的梁外左筋（不显示说明书）
''' </summary>
''' <remarks></remarks>
Public Class DonutOutSideLeft

End Class
#End Region
