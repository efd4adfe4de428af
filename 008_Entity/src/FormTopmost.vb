Public Class FormTopmost

    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByVal lpdwProcessId As Integer) As Integer
    Private Declare Function AttachThreadInput Lib "user32" (ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Integer) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function IsIconic Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer

    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOWNA As Integer = 8
    ''' <summary>
    ''' Returns at once if hWnd already has the foreground. The result is SetForegroundWindow's
    ''' return value, which is nonzero when it succeeds.
    ''' </summary>
    Public Shared Function ForceForegroundWindow(ByVal hWnd As Long) As Boolean

        If hWnd = GetForegroundWindow() Then
            ForceForegroundWindow = True
            Exit Function
        End If

        Dim MyThreadID As Long
        Dim ForegroundThreadID As Long
        ' Passing 0 as the second argument means only the thread ID is wanted, not the process ID.
        ForegroundThreadID = GetWindowThreadProcessId(GetForegroundWindow, 0)
        MyThreadID = GetWindowThreadProcessId(hWnd, 0)


        ' When the window belongs to another thread, that thread's input is attached to the
        ' foreground thread's input only for the SetForegroundWindow call; -1 stands for true, and
        ' 0 detaches again.
        If ForegroundThreadID <> MyThreadID Then
            AttachThreadInput(ForegroundThreadID, MyThreadID, -1)
            ForceForegroundWindow = SetForegroundWindow(hWnd)
            AttachThreadInput(ForegroundThreadID, MyThreadID, 0)
        Else
            ForceForegroundWindow = SetForegroundWindow(hWnd)
        End If


        ' A minimised window is restored; otherwise it is shown without being activated again.
        If IsIconic(hWnd) Then
            '窗体为Minimized时，ShowWindow(hWnd, SW_RESTORE); 
            ShowWindow(hWnd, SW_RESTORE)
        Else
            '否则，ShowWindow(hWnd, SW_SHOWNA);  
            ShowWindow(hWnd, SW_SHOWNA)
        End If

    End Function
End Class
