''' <summary>
''' Hidden-string lookups of this part, keyed by name. The table is gone: a string is a placeholder
''' made from its key alone.
''' </summary>
Friend Class Lookups
    Friend NotInheritable Class Strings
        Friend Shared ReadOnly CABright2000 As String = "SCABright2000"
        Friend Shared ReadOnly CABright2100 As String = "SCABright2100"
        Friend Shared ReadOnly CABright2200 As String = "SCABright2200"
        Friend Shared ReadOnly CABright2300 As String = "SCABright2300"
        Friend Shared ReadOnly CABright2400 As String = "SCABright2400"
        Friend Shared ReadOnly CABright2500 As String = "SCABright2500"
        Friend Shared ReadOnly CABright2600 As String = "SCABright2600"
        Friend Shared ReadOnly CABrighta100 As String = "SCABrighta100"
        Friend Shared ReadOnly CABrighta200 As String = "SCABrighta200"
        Friend Shared ReadOnly CABrighta300 As String = "SCABrighta300"
        Friend Shared ReadOnly CABrighta400 As String = "SCABrighta400"
        Friend Shared ReadOnly CABrighta500 As String = "SCABrighta500"
        Friend Shared ReadOnly CABrighta600 As String = "SCABrighta600"
        Friend Shared ReadOnly CABrighta700 As String = "SCABrighta700"
        Friend Shared ReadOnly CABrighta800 As String = "SCABrighta800"
        Friend Shared ReadOnly CABrighta900 As String = "SCABrighta900"
        Friend Shared ReadOnly CABrighta1000 As String = "SCABrighta1000"
        Friend Shared ReadOnly CABrighta1100 As String = "SCABrighta1100"
        Friend Shared ReadOnly CABrighta1200 As String = "SCABrighta1200"
        Friend Shared ReadOnly CABrighta2200 As String = "SCABrighta2200"
        Friend Shared ReadOnly CABrighta2300 As String = "SCABrighta2300"
        Friend Shared ReadOnly CABrighta2400 As String = "SCABrighta2400"
        Friend Shared ReadOnly CABrighta2500 As String = "SCABrighta2500"
        Friend Shared ReadOnly CABrighta2600 As String = "SCABrighta2600"
        Friend Shared ReadOnly CABrighta2700 As String = "SCABrighta2700"
        Friend Shared ReadOnly CABrighta2800 As String = "SCABrighta2800"
        Friend Shared ReadOnly CABrighta2900 As String = "SCABrighta2900"
        Friend Shared ReadOnly CABrighta3000 As String = "SCABrighta3000"
        Friend Shared ReadOnly CABrighta3100 As String = "SCABrighta3100"
        Friend Shared ReadOnly CABrighta3200 As String = "SCABrighta3200"
        Friend Shared ReadOnly CABrighta3300 As String = "SCABrighta3300"
        Friend Shared ReadOnly CABrighta3400 As String = "SCABrighta3400"
        Friend Shared ReadOnly CABrighta3500 As String = "SCABrighta3500"
        Friend Shared ReadOnly CABrighta3600 As String = "SCABrighta3600"
        Friend Shared ReadOnly CABrighta3700 As String = "SCABrighta3700"
        Friend Shared ReadOnly CABrighta3800 As String = "SCABrighta3800"
        Friend Shared ReadOnly CABrighta3900 As String = "SCABrighta3900"
    End Class
End Class

Friend Module TestLookup
    ' The part's one flag key space (TEST, Dbg.GetDebug, SoftInstall.InstallBars, GetSystemValue): the keys on
    ' whose True side the guarded code does its work; every other key answers False.
    Friend ReadOnly TrueKeys As Integer() = {132, 136, 140, 144, 148, 312, 328, 524, 528, 532, 540, 556, 560, 564, 588, 620}
    Friend Function TEST(ByVal Key As Integer) As Boolean
        Return TrueKeys.Contains(Key)
    End Function
End Module

Friend Module TestFlagLookup
    Friend Function TestFlag(ByVal Key As Integer) As String
        Return "S" & Key
    End Function
End Module

Friend Class Dbg
    Friend Shared Function GetDebug(ByVal Key As Integer) As Boolean
        Return TEST(Key)
    End Function
End Class

Friend Class SoftInstall
    Friend Shared Function InstallBars(ByVal Key As Integer) As Boolean
        Return TEST(Key)
    End Function
End Class

''' <summary>
''' GetSystemValue, called on a SystemData.Datas: one key space read both as a flag (compared with
''' True/False, answered by the part's flag lookup TEST) and as a string (joined with &amp;, a
''' placeholder made from the key).
''' </summary>
Friend Module SystemValueLookup
    <System.Runtime.CompilerServices.Extension>
    Friend Function GetSystemValue(ByVal Datas As SystemData.Datas, ByVal Key As Integer) As SystemValue
        Return New SystemValue(Key)
    End Function
End Module

Friend Class SystemValue
    Private ReadOnly Key As Integer
    Friend Sub New(ByVal Key As Integer)
        Me.Key = Key
    End Sub

    Public Shared Operator =(ByVal v As SystemValue, ByVal b As Boolean) As Boolean
        Return TEST(v.Key) = b
    End Operator

    Public Shared Operator <>(ByVal v As SystemValue, ByVal b As Boolean) As Boolean
        Return TEST(v.Key) <> b
    End Operator

    Public Shared Operator &(ByVal s As String, ByVal v As SystemValue) As String
        Return s & "S" & v.Key
    End Operator
End Class
