' Layer, dimension-style and text names the drawings read but nothing defined.
' Their text is gone: placeholders made from their names; the hatch uses AutoCAD's STEEL pattern.
Friend NotInheritable Class ConstCadField
    Public Const TopPier As String = "TopPier"
    Public Const Pad As String = "Pad"
    Public Const PadCenterLine As String = "PadCenterLine"
    Public Const HatchSteel As String = "STEEL"
    Public Const Pile As String = "Pile"
    Public Const PierCenterLine As String = "PierCenterLine"
    Public Const PilePierDistanceLine As String = "PilePierDistanceLine"
    Public Const RowCenterLine As String = "RowCenterLine"
End Class
Friend NotInheritable Class ConstRCPierFrontView
    Public Const TopBeam As String = "TopBeam"
    Public Const Pier As String = "Pier"
End Class
Friend NotInheritable Class ConstField
    Public Const [Dim] As String = "Dim"
    Public Const NoChangeLongString As String = "NoChangeLongString"
    Public Const AllPileLength As String = "AllPileLength"
End Class
Friend NotInheritable Class GetSysSet
    Public Const DimStyle As String = "DimStyle"
    Public Const HalfPile As String = "HalfPile"
    Public Const LineDim As String = "LineDim"
    Public Const LinePile As String = "LinePile"
End Class
Friend NotInheritable Class DimStyleID
    Public Const TYdScale As String = "TYdScale"
End Class
