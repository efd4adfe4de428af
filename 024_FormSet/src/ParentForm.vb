Imports System.Windows.Forms

''' <summary>
''' Embeds another program's window inside a Panel by re-parenting it with user32 calls, and
''' offers shared helpers that detach it again, change its show state or bring any window to the
''' front. For the instance path, set hWnd and then call the parameterless SetForm, which hands
''' that handle and the panel's native handle to the shared SetForm and then maximizes the child
''' inside the panel. SetForm and BringtoFrontWindow switch the foreground in the same way: when
''' the foreground window belongs to another thread, the two threads' input is joined only for
''' the SetForegroundWindow call and split again right after. Handles travel as Long, but every
''' native declaration takes Integer.
''' </summary>
Public Class ParentForm
    'Embedding a sub window in a panel: 1, add a Panel control, 2, set hWnd to the hWnd of the sub window, 3, run SetForm to embed the sub window in the panel.
    Private Const SW_SHOWMAXIMIZED As Integer = 3
    Private Const SW_HIDE As Integer = 0
    Private WithEvents BasePanel As Panel
    Private WithEvents MyPanel As Panel
    Private Const SW_RESTORE As Integer = 9
    Private Const SW_SHOW As Integer = 5

    ''' <summary>
    ''' Handle of the window to embed; zero means none, and the instance SetForm does nothing
    ''' while it is zero.
    ''' </summary>
    Public Property hWnd As Integer

    ''' <summary>
    ''' The panel that the window is docked into.
    ''' </summary>
    Public Sub New(ByVal Panel As Panel)
        BasePanel = Panel
        MyPanel = Panel
    End Sub

    Public Sub SetForm()
        ' Both a handle and a target panel are required; otherwise the call has no effect.
        If hWnd <> 0 And MyPanel IsNot Nothing Then
            BasePanel.TabIndex = hWnd
            SetForm(CLng(hWnd), MyPanel.Handle.ToInt64())
            ' Maximizing after re-parenting makes the child fill the panel's client area
            ' rather than keep its former desktop size.
            ShowWindow(hWnd, SW_SHOWMAXIMIZED)
        End If
    End Sub

    Public Shared Sub Hiden(ByVal hWnd As Long)
        ShowWindow(hWnd, SW_HIDE)
    End Sub
    Public Shared Sub Show(ByVal hWnd As Long)
        ShowWindow(hWnd, SW_SHOWMAXIMIZED)

    End Sub

    Public Sub MyPanel_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The window is switched to show state 2 before maximizing again, so the maximize is
        ' applied afresh against the panel's new size. Handles that are zero or negative are
        ' ignored here.
        If hWnd > 0 Then ShowWindow(hWnd, 2) : ShowWindow(hWnd, SW_SHOWMAXIMIZED)
    End Sub
    Public Shared Sub SetForm(ByVal Child_hWnd As Long, ByVal Parent_hWnd As Long)

        Dim ThreadId1, ThreadId2, lRet As Long


        ' The foreground switch is skipped when the child already has the foreground.
        If Child_hWnd <> GetForegroundWindow Then
            ThreadId1 = GetWindowThreadProcessId(GetForegroundWindow, 0)
            ThreadId2 = GetWindowThreadProcessId(Child_hWnd, 0)
            If ThreadId1 <> ThreadId2 Then
                ' Joining input with the foreground thread lets SetForegroundWindow succeed,
                ' and detaching right afterwards keeps the two threads from staying linked.
                AttachThreadInput(ThreadId1, ThreadId2, True)
                lRet = SetForegroundWindow(Child_hWnd)
                AttachThreadInput(ThreadId1, ThreadId2, False)
            Else
                lRet = SetForegroundWindow(Child_hWnd)
            End If
        End If


        'Place the Sub window in the parent window, note: do not close the date control box when setting up the form, otherwise the window of the main form is not removed, and will cause a visual impact on other form operations 
        'NOTES: Don't set form as TopMost, if you set TopMost Form, you must set panel as Topmost too, and the window always be stop on the child forn behind panel.
        SetParent(Child_hWnd, Parent_hWnd)
    End Sub
    Public Shared Sub OffParent(ByVal Child_hWnd As Long)
        ' A parent of 0 makes the window top-level on the desktop again.
        SetParent(Child_hWnd, 0)

    End Sub

    Public Shared Sub SHOWMAXIMIZED(ByVal Child_hWnd As Long)
        ShowWindow(Child_hWnd, 2)
        ShowWindow(Child_hWnd, SW_SHOWMAXIMIZED)
    End Sub
    Public Shared Sub SHOWMINIMIZED(ByVal Child_hWnd As Long)
        ShowWindow(Child_hWnd, 6)
    End Sub

    Public Shared Function BringtoFrontWindow(ByVal hWnd As Long) As Boolean
        Dim ThreadId1, ThreadId2, lRet As Long
        If hWnd = GetForegroundWindow Then
            ' This early return also skips the restore or show step below.
            Return True
        Else
            ThreadId1 = GetWindowThreadProcessId(GetForegroundWindow, 0)
            ThreadId2 = GetWindowThreadProcessId(hWnd, 0)
            If ThreadId1 <> ThreadId2 Then
                AttachThreadInput(ThreadId1, ThreadId2, True)
                lRet = SetForegroundWindow(hWnd)
                AttachThreadInput(ThreadId1, ThreadId2, False)
            Else
                lRet = SetForegroundWindow(hWnd)
            End If
        End If
        ' A minimized window needs SW_RESTORE to come back, and SW_SHOW would leave it iconic.
        If IsIconic(hWnd) Then
            ShowWindow(hWnd, SW_RESTORE)
        Else
            ShowWindow(hWnd, SW_SHOW)
        End If
        ' The result reflects only the SetForegroundWindow call, not the show step.
        Return If(lRet <> 0, True, False)
    End Function

    Public Sub ResumeExcel(ByVal Child_hWnd As Long)
        ' Same effect as OffParent, which detaches the window from its panel.
        SetParent(Child_hWnd, 0)
    End Sub

#Region "APIDEF"
    ''' <summary>
    ''' Long handles passed to these Integer parameters are narrowed on every call.
    ''' </summary>
    Private Declare Function GetWindowThreadProcessId Lib "user32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    Private Declare Function AttachThreadInput Lib "user32" (ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Integer) As Integer
    Private Declare Function GetForegroundWindow Lib "user32" () As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal p0 As Integer) As Integer
    Private Declare Function IsIconic Lib "user32" (ByVal p0 As Integer) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer
    Private Declare Function SetParent Lib "user32" (ByVal p0 As Integer, ByVal p1 As Integer) As Integer

#End Region
End Class
