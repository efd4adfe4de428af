''' <summary>
''' Switches, layer names and file-name parts of the result files, written from their callers. The
''' output switches keep their shipped value (results are written), VERSION is the networked build.
''' </summary>
Friend Module ForceIOConst
    Friend Const StageResultOn As Boolean = True
    Friend Const OutResult As Boolean = True
    Friend Const GV_STANDALONG As Integer = 1
    Friend Const VERSION As Integer = 0
    ''' <summary>Suffix of the combined-force files; the readers open LoadType alone, so it is empty.</summary>
    Friend Const CheckResults As String = ""
    Friend Const PRESTRESS_SUFFIX As String = ".pre"
    Friend Const PRESTRESS_BINDSUFFIX As String = "_"
    Friend Const PRESTRESS_IDSUFFIX As String = ""

    ''' <summary>Drawing switch by graph name ("Force", "INF"), at its shipped value: drawn.</summary>
    Friend Function GetCAD(ByVal Name As String) As Boolean
        Return True
    End Function
End Module

Friend Class LayerType
    Friend Const ElementLayer As String = "单元"
End Class

Friend Class LineType
    Friend Const Hidden2 As String = "HIDDEN2"
End Class
