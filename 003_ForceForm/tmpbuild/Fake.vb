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
Public Class HW_mIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class RwBeamIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class HwQueryIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class RwQueryIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class UsageDeadIO
Public Sub New(ParamArray a() As Object)
End Sub
End Class
Public Class DisplacementDrawer
Public Sub New(ParamArray a() As Object)
End Sub
End Class
End Namespace
