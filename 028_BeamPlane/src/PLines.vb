Namespace Global.Entity
    ''' <summary>
    ''' The pieces of one web contour line after TopWebLine.TrimWebLine splits it at the
    ''' diaphragms. A Structure, so that each slot of a freshly ReDim'd array takes its PLine.
    ''' </summary>
    Public Structure PLines
        Public PLine() As Pline
    End Structure
End Namespace
