Imports BeamData
Imports Entity
Imports SystemData

''' <summary>
''' Adds nothing to StressLoss1; it is constructed from the same tendon line and prestress
''' material.
''' </summary>
Public Class StressLoss3

    Inherits StressLoss1

    Sub New(ByVal Pline3D As Pline, ByVal Mat As Prestress)

        MyBase.New(Pline3D, Mat)

    End Sub

End Class
