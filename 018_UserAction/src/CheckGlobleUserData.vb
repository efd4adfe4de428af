''' <summary>
''' Licence gates of the data-centre downloads (Down*Tool). The account's purchased functions are
''' not known to this client, so every function number and the WebGL template right stay refused:
''' the gated download does not start.
''' </summary>
Public Module CheckGlobleUserData
    Public Function CheckFunValid(ByVal FunID As Integer) As Boolean
        Return False
    End Function

    Public Function IsWebGLTemple() As Boolean
        Return False
    End Function
End Module
