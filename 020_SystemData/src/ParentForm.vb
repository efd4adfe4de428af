Imports System.Windows.Forms
Public Class ParentForm

    Private Const Steps = 3
    ''' <summary>
    ''' Group box that hosts the embedded window: its Handle becomes the new parent, and its
    ''' SizeChanged event triggers re-maximizing.
    ''' </summary>
    Private lngSourceForm As GroupBox
    ''' <summary>
    ''' Handle of the window to embed, read and written through hWnd; while it is zero, SetForm does
    ''' nothing.
    ''' </summary>
    Dim win As Integer
    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal hWnd As Integer, ByVal pid As Integer) As Integer
    Private Declare Function AttachThreadInput Lib "user32" (ByVal idAttach As Integer, ByVal idAttachTo As Integer, ByVal fAttach As Integer) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function IsIconic Lib "user32" (ByVal hWnd As Integer) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer
    Private Declare Function SetParent Lib "user32" (ByVal ChildHWnd As Integer, ByVal ParentHWnd As Integer) As Integer
    Public Sub New(ByVal MyGroupBox As GroupBox)
        lngSourceForm = MyGroupBox
        ' From construction onward, every resize of the box re-maximizes the child so it keeps
        ' filling the box.
        AddHandler lngSourceForm.SizeChanged, AddressOf OnSizeChanged
    End Sub
    Public Property hWnd() As Integer
        Get
            hWnd = win
        End Get

        Set(ByVal Value As Integer)
            win = Value
        End Set
    End Property
    ''' <summary>
    ''' hWnd must be set before this is called; it reparents that window into the box and then
    ''' maximizes it there.
    ''' </summary>
    Public Sub SetForm()

        ' Any error raised by the native calls is ignored, and execution continues with the next
        ' statement.
        On Error Resume Next

        If Not hWnd = 0 And Not lngSourceForm Is Nothing Then

            ParentForm.SetForm(hWnd, lngSourceForm.Handle)

            SHOWMAXIMIZED(hWnd)

        End If

    End Sub
    Private Sub OnSizeChanged(ByVal o As Object, ByVal e As System.EventArgs)
        SHOWMAXIMIZED(hWnd)
    End Sub
    Public Shared Sub SetForm(ByVal Child_hWnd As Long, ByVal Parent_hWnd As Long)
        'Sets window handle of window to be hidden in parent
        Dim Ret As Long
        ' A window that is already in the foreground skips straight to SetParent.
        If Not Child_hWnd = GetForegroundWindow Then
            Dim ForeThread As Long = GetWindowThreadProcessId(GetForegroundWindow, 0)
            Dim AppThread As Long = GetWindowThreadProcessId(Child_hWnd, 0)
            ' When another thread owns the foreground window, that thread's input is attached to
            ' the child's thread (-1 is nonzero, meaning attach) so SetForegroundWindow can take
            ' effect; it is then detached with 0.
            If ForeThread <> AppThread Then
                Call AttachThreadInput(ForeThread, AppThread, -1)
                Ret = SetForegroundWindow(Child_hWnd)
                Call AttachThreadInput(ForeThread, AppThread, 0)
            Else
                Ret = SetForegroundWindow(Child_hWnd)
            End If
        End If
        Call SetParent(Child_hWnd, Parent_hWnd)
    End Sub
    ''' <summary>
    ''' ShowWindow with 2 shows the window minimized and with 3 shows it maximized, so each call
    ''' re-maximizes it to its parent's current client area.
    ''' </summary>
    Public Shared Sub SHOWMAXIMIZED(ByVal Child_hWnd As Long)
        'set parent window show status to maximize
        Call ShowWindow(Child_hWnd, 2)
        Call ShowWindow(Child_hWnd, 3)
    End Sub
End Class
