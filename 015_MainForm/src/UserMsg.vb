''' <summary>
''' The usage record of one user folder: how often the program was started, the time spent online,
''' the first start, the last exit and whether the FormA notice was acknowledged. Main downloads the
''' server copy (UserID.txt) into FileName at start-up and uploads it at logout; one value a line.
''' </summary>
Public Class UserMsg
    Public FileName As String
    Public LoadCount As Integer
    Public OnlineHours As Integer
    Public OnlineMinutes As Integer
    Public OnlineSeconds As Integer
    Public FirstLoadDate As String = ""
    Public LastLeaveDate As String = ""
    Public KnowMsg As Boolean

    Public Sub New(ByVal UserPath As String)
        FileName = UserPath & "\UserMsg.txt"
    End Sub

    Public Sub Input()
        ' A missing or short file leaves the remaining values at their defaults.
        On Error Resume Next
        If Not IO.File.Exists(FileName) Then Exit Sub
        Dim s() As String = IO.File.ReadAllLines(FileName)
        LoadCount = s(0)
        OnlineHours = s(1)
        OnlineMinutes = s(2)
        OnlineSeconds = s(3)
        FirstLoadDate = s(4)
        LastLeaveDate = s(5)
        KnowMsg = s(6)
    End Sub

    Public Sub Write()
        On Error Resume Next
        IO.File.WriteAllLines(FileName, New String() {LoadCount, OnlineHours, OnlineMinutes, OnlineSeconds, FirstLoadDate, LastLeaveDate, KnowMsg})
    End Sub
End Class
