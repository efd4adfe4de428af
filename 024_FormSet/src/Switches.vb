''' <summary>
''' Program switches of the shared forms, at their shipped value (off). TestMode skips the Office
''' helpers of FormMethod; Part1/Part2 let the report write its parts 1 and 2; HideClose hides the
''' usage notes.
''' </summary>
Public Module Switches
    Friend Const TestMode As Boolean = False
    Public Part1 As Boolean = False
    Public Part2 As Boolean = False
    Public HideClose As Boolean = False
End Module

''' <summary>
''' Access by application name, asked by DataIO.PierPlane before it reads or writes pier planes.
''' No application name is barred here, so the answer is False.
''' </summary>
Public Class AppName
    Public Shared Function GetAccess(ByVal Name As String) As Boolean
        Return False
    End Function
End Class

''' <summary>
''' Names used when sending data to the data centre: datacenterUpFile is the file name under which
''' the packed beam folder (Pack.xy) is stored there.
''' </summary>
Public Class FormDns
    Public Const datacenterUpFile As String = "Pack.xy"
End Class
