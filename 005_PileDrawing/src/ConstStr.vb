''' <summary>
''' Layer and sign names the pile drawing shares: the spiral bar's front strokes and back (copy)
''' strokes go on different layers, and ScrewBarLine tells them apart by layer.
''' </summary>
Friend NotInheritable Class ConstStr
    Friend NotInheritable Class CEL
        Friend Const PileBarDraw As String = "PileBarDraw"
        Friend Const CopyLine As String = "CopyLine"
    End Class

    Friend NotInheritable Class CharStr
        ''' <summary>Joins "count × spacing" to its total in a dimension text.</summary>
        Friend Const Sign As String = "="
    End Class
End Class

''' <summary>
''' Main and secondary bar layers, and the two SecondBarSite values that MainBar tests.
''' </summary>
Friend NotInheritable Class BeamDataBase
    Friend Const MainBar As String = "MainBar"
    Friend Const SecondBar As String = "SecondBar"
    Friend Const Top As String = "Top"
    Friend Const MiddleDistance As String = "MiddleDistance"
End Class
