Namespace BmTool
    ''' <summary>
    ''' Account names of the server side (their values are gone): the trial account whose limits
    ''' HttpTool.testuser carries, and the root of the shared data library. Each is a placeholder
    ''' made from its own name.
    ''' </summary>
    Friend NotInheritable Class Tool
        Friend Const testuser As String = "testuser"
        Friend Const datacenteruser As String = "datacenteruser"
    End Class
End Namespace
