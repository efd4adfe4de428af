''' <summary>
''' Atn of the VB6 runtime, which MainBar still calls: the arctangent in radians.
''' </summary>
Friend Module VB6Math
    Friend Function Atn(ByVal Number As Double) As Double
        Return Math.Atan(Number)
    End Function
End Module
