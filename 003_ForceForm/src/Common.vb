''' <summary>
''' Names shared by the report writers: picture captions, file and folder names, and the message
''' keys of AddCover (their text is gone, so each shows its own name).
''' </summary>
Friend Module Common
    Friend Const ID2331 As String = "ID2331"
    Friend Const ID2371 As String = "ID2371"
    Friend Const ID2406 As String = "ID2406"
    Friend Const ElementDivision As String = "  单元划分图"
    Friend Const StagesDivision As String = "  施工阶段划分图"
    Friend Const ElementSize As String = "  单元截面特性"
    Friend Const UsageForceDir As String = "\DragForce"
    Friend Const FileName_ForceCover As String = "\ForceCover.DAT"
End Module

''' <summary>
''' Operator characters used in table headings.
''' </summary>
Friend Class Zh_Char
    Friend Const Multiplication As String = "×"
    Friend Const Division As String = "/"
    Friend Const Power As String = "^"
End Class

Namespace Global.DataIO
    ''' <summary>
    ''' Unit texts used in table headings.
    ''' </summary>
    Friend Class Zh_Unit
        Friend Const Millimeter As String = "(mm)"
        Friend Const MillimeterPow_2 As String = "mm²"
        Friend Const Meter As String = "m"
        Friend Const Meter_4 As String = "m⁴"
        Friend Const NewtonDivision As String = "N/"
    End Class
End Namespace
