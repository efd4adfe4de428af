Imports System.Security
Imports Bar
Imports Block
Imports Entity
Imports SystemData
Imports Maths

#Region "Donut腹板上下筋"
''' <summary>
''' Donut腹板上下上筋
''' </summary>
''' <remarks></remarks>
Public Class DonutTopTop

End Class
#End Region
