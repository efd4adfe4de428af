Namespace Global.ElementForce
Public Class AutoStage
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class Crowd
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DataElement
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DataMain
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DataStage
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class Element2D
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class Force
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class LoadGroup
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class NodeDis
Public Sub New(ParamArray a() As Object)
End Sub
End Class
End Namespace
Namespace Global.ForceIO
Public Class Displace_IO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DwgForce
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DwgStage
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DwgStagePcStress
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DwgStengthM
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DwgStressGroup
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class LastPrestressIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class StageEleSectionIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class StageIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class StagePC_StressIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class SupportR_IO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class UsageLiveIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class UsageStressIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
End Namespace
