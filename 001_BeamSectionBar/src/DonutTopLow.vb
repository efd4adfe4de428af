Imports System.Security
Imports Bar
Imports Block
Imports DataIO
Imports Entity
Imports SystemData
Imports Maths

#Region "Donut腹板上下线"

''' <summary>
''' Donut上下筋
''' </summary>
''' <remarks></remarks>
Public Class DonutTopLow
End Class
#End Region
