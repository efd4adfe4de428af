''' <summary>
''' Declares no members, so it holds no data or behaviour of its own.
''' </summary>
Public Class DataVPrestress

End Class
