Namespace Global.Entity

    ''' <summary>
    ''' The DXF classes that ObjectA marks in the object section, in their order of first use.
    ''' </summary>
    Friend Enum Index
        AcDbViewportTable
        AcDbSymbolTableRecord
        AcDbDetailViewStyle
        AcDbPlotSettings
        AcDbLayout
        AcDbViewport
        AcDb2DViewport
    End Enum

    ''' <summary>
    ''' Field markers of the object section: the DXF group code that opens a field of each value
    ''' type, and the class marker named by an Index.
    ''' </summary>
    Friend Module DxfMark
        Friend Const _Text As String = "1"
        Friend Const _Coordinates As String = "10"
        Friend Const _Double As String = "40"
        Friend Const _LongInteger As String = "90"
        Friend Const _SoftPointerID As String = "330"
        Friend Const _HardPointerID As String = "340"

        Friend Function _Integer(ByVal ClassIndex As Index) As String
            Return ClassIndex.ToString()
        End Function
    End Module

End Namespace
