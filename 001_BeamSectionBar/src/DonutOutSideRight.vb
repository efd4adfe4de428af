Imports System.Security
Imports BeamData.ForOutLine
Imports Bar
Imports Block
Imports DataIO
Imports Entity
Imports SystemData
Imports Maths

#Region "Donut梁外右筋"
''' <summary>
''' Donut梁外右筋（在Donut里的上2筋和下隅筋）
''' </summary>
''' <remarks></remarks>
Public Class DonutOutSideRight

End Class
#End Region
