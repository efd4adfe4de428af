Imports Autodesk.AutoCAD.Interop
Imports Autodesk.AutoCAD.Interop.CONSTANTS
Imports DataIO
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word

Public Class FormMethod

    Private Shared MainACAD As AcadApplication

    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Private Declare Function ShowWindow Lib "user32" (ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer

    Public Shared Property MainExl As Excel.Application

    ''' <summary>
    ''' Copies the given text to the clipboard, empties the panel, docks an Excel instance into it,
    ''' then opens the file as a new workbook through Workbooks.Add, which treats the file as a
    ''' template rather than opening it in place. If loading fails, every Excel process is ended and
    ''' the whole sequence runs once more; a second failure makes Excel visible again and shows a
    ''' message with the error.
    ''' </summary>
    Public Shared Sub OpenExcelFile(ByVal UserPath As String, ByVal ExlFileName As String, ByVal ClipboardTxt As String, ByVal Panel As Panel)
        If TestMode = True Then Return

        Dim ExlFileFullName = Path.GetExlFormPath(UserPath) & ExlFileName

        Clipboard.SetText(ClipboardTxt)

        Clear(Panel)
        Dim Exl = SetEXL(Panel, False)
        ' Redrawing stays off while the workbook loads and comes back on only after the window is
        ' made visible.
        Exl.ScreenUpdating = False
        Try
            Exl.Workbooks.Add(ExlFileFullName)
            Exl.Visible = True
            Exl.ScreenUpdating = True
        Catch ex As Exception
            KillExcel()
            Clear(Panel)
            Exl = SetEXL(Panel, False)
            Exl.ScreenUpdating = False
            Try
                Exl.Workbooks.Add(ExlFileFullName)
                Exl.Visible = True
                Exl.ScreenUpdating = True
            Catch ex2 As Exception
                Try
                    If Exl IsNot Nothing Then
                        Exl.ScreenUpdating = True
                        Exl.Visible = True
                    End If
                Catch
                End Try
                MsgBox("使用者終止該檔案!" & vbCrLf & ex2.Message, MsgBoxStyle.OkOnly, Nothing)
            End Try

        End Try

    End Sub


    ''' <summary>
    ''' Word is not docked through SetEXL; its top-level window is found by its title and then
    ''' handed to ParentForm.
    ''' </summary>
    Public Shared Sub OpenWordFile(ByVal UserPath As String, ByVal ExlFileName As String, ByVal ClipboardTxt As String, ByVal Panel As Panel)
        If TestMode = True Then Return

        Clipboard.SetText(ClipboardTxt)

        Clear(Panel)

        Dim ExlFileFullName = Path.GetExlFormPath(UserPath) & ExlFileName

        Dim DocWrd = WordMethod.SetWord(ExlFileFullName)
        ' Word stays hidden until its window handle has been looked up.
        DocWrd.Visible = False
        DocWrd.ScreenUpdating = False

        Dim zNewParent As New ParentForm(Panel)
        ' The title searched for is the active document's name followed by " - Microsoft Word"; if
        ' no window has exactly that title, FindWindow returns 0 and that value is still passed
        ' on.
        Dim Caption As String = DocWrd.ActiveDocument.Name & " - Microsoft Word"

        zNewParent.hWnd = FindWindow(Nothing, Caption)

        DocWrd.ScreenUpdating = True
        DocWrd.Visible = True

        zNewParent.SetForm()

    End Sub


    ''' <summary>
    ''' The panel's TabIndex is used as the value compared with each application's window handle,
    ''' and only a match detaches that window. Any COM failure ends that program's processes
    ''' outright, and the panel's controls are always disposed at the end.
    ''' </summary>
    Public Shared Sub Clear(ByVal Panel As Panel)
        If TestMode = True Then Return


        If Panel Is Nothing Then Return
        '----關閉軟體
        Dim i_Panel = Panel.TabIndex
        Try
            Dim MatchExcel As Excel.Application
            ' GetObject with no path attaches to a running Excel and raises an error when none is
            ' running, which the outer Catch turns into KillExcel.
            MatchExcel = GetObject(, "Excel.Application")
            If MatchExcel IsNot Nothing Then
                Try
                    MatchExcel.Visible = False
                    If MatchExcel.Hwnd = i_Panel Then ParentForm.OffParent(MatchExcel.Hwnd)

                Catch ex As Exception
                    KillExcel()
                End Try
            End If

        Catch ex As Exception
            KillExcel()
        End Try

        Try
            Dim zMatchACAD As AcadApplication
            ' Attaches to a running AutoCAD through the versioned ProgID; a match is detached and
            ' minimized rather than hidden.
            zMatchACAD = GetObject(, "AutoCAD.Application.18")
            If zMatchACAD IsNot Nothing Then
                Try
                    Dim Number = zMatchACAD.Hwnd
                    If Number = i_Panel Then
                        ParentForm.OffParent(Number)
                        ParentForm.SHOWMINIMIZED(Number)
                    End If
                Catch ex As Exception
                    KillACAD()
                End Try
            End If
        Catch ex As Exception
            KillACAD()
        End Try

        ClearPanel(Panel)

    End Sub

    ''' <summary>
    ''' Resets TabIndex to 0 so the next Clear no longer matches a window handle. Disposing a child
    ''' takes it out of the collection being walked, so the pass is repeated up to seven times to
    ''' reach children still left over; errors from Dispose are ignored.
    ''' </summary>
    Public Shared Sub ClearPanel(ByVal Panel As Panel)

        If TestMode = True Then Return

        If Panel Is Nothing Then Return
        Panel.TabIndex = 0
        For A = 0 To 6

            Dim ctrlTemp As Control
            For Each ctrlTemp In Panel.Controls
                Try
                    ctrlTemp.Dispose()
                Catch ex As Exception
                End Try
            Next ctrlTemp
        Next
    End Sub

    ''' <summary>
    ''' Starts a hidden Excel from its class ID and keeps it in MainExl; any failure is swallowed
    ''' and leaves MainExl unchanged.
    ''' </summary>
    Public Shared Sub Prepare()
        Try
            Dim npp As New System.Guid("00020813-0000-0000-C000-000000000046") 'Excel.Application
            MainExl = CType(CreateObject("Excel.Application"), Excel.Application)
            MainExl.Visible = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Attaches to a running Excel or starts one, closes every open workbook without saving,
    ''' optionally adds a blank one, and docks its main window into the panel.
    ''' </summary>
    Public Shared Function SetEXL(ByVal ExlPanel As Panel, Optional ByVal AddNewWorkBook As Boolean = True) As Excel.Application

        Dim Exl As Excel.Application
        Try
            Exl = GetObject(, "Excel.Application")

        Catch ex As Exception
            Exl = CreateObject("Excel.application", "")
        End Try

        ' If walking or closing the workbooks fails, all Excel processes are ended and a fresh
        ' instance is started.
        Try
            For Each zwork As Excel.Workbook In Exl.Workbooks
                zwork.Close(False)
            Next

        Catch ex As Exception
            KillExcel()
            Exl = CreateObject("Excel.application", "")
        End Try

        If Exl IsNot Nothing Then
            If AddNewWorkBook = True Then
                Try
                    Exl.Workbooks.Add()
                Catch ex As Exception
                    KillExcel()
                    Exl = CreateObject("Excel.application", "")
                    Exl.Workbooks.Add()
                End Try
            End If

            Exl.Caption = "Excel"
        Else
            ' When no instance was obtained, the function calls itself with the same arguments and
            ' gives up with a message only if that call also returns Nothing.
            Exl = SetEXL(ExlPanel, AddNewWorkBook)
            If Exl Is Nothing Then
                MsgBox("請關閉所有的excel軟體，再使用!")
                Return Nothing
            End If
        End If
        Dim zNewParent As New ParentForm(ExlPanel) With {.hWnd = Exl.Hwnd}
        zNewParent.SetForm()


        Return Exl

    End Function


    Public Shared Sub KillExcel()
        If TestMode = True Then Return

        ' On Error Resume Next lets the loop go on when a single Kill fails, for example because
        ' that process has already exited.
        On Error Resume Next
        Dim zProcess() As System.Diagnostics.Process
        Dim zProgress As Integer

        ' Ends every process named EXCEL on the machine, including copies the tool did not start.
        If Process.GetProcessesByName("EXCEL").Length > 0 Then
            zProcess = System.Diagnostics.Process.GetProcessesByName("EXCEL")
            For zProgress = 0 To zProcess.Length - 1
                zProcess(zProgress).Kill()
            Next
        End If
        zProcess = Nothing

    End Sub


    ''' <summary>
    ''' The old panel is disposed and a new one is built and added to BasePanel; because PanelA is
    ''' passed ByRef, the caller's variable ends up holding the new panel. BasePanel is late-bound
    ''' and must expose a Controls collection.
    ''' </summary>
    Public Shared Sub Reset(ByRef BasePanel As Object, ByRef PanelA As Panel, Optional ByVal KillExl As Boolean = True, Optional ByVal KillCAD As Boolean = True, Optional ByVal KillWord As Boolean = True)
        If TestMode = True Then Return
        If KillExl = True Then KillExcel()
        If KillCAD = True Then KillACAD()
        If KillWord = True Then FormMethod.KillWord()

        If PanelA Is Nothing = False Then PanelA.Dispose()

        PanelA = New System.Windows.Forms.Panel()
        BasePanel.Controls.Add(PanelA)
        PanelA.BackColor = System.Drawing.Color.AliceBlue
        PanelA.Dock = System.Windows.Forms.DockStyle.Fill
        PanelA.Location = New System.Drawing.Point(3, 69)
        PanelA.Name = "PanelA"
        PanelA.Size = New System.Drawing.Size(473, 44)
        ' The new panel starts with TabIndex 7.
        PanelA.TabIndex = 7
        PanelA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        PanelA.PerformLayout()
        PanelA.ResumeLayout(False)
    End Sub

    Public Shared Sub KillWord()
        If TestMode = True Then Return
        Try
            Dim zProcess() As System.Diagnostics.Process
            Dim zProgress As Integer

            ' Ends every Winword process; any exception from the lookup or a Kill stops the loop
            ' and is swallowed.
            If Process.GetProcessesByName("Winword").Length > 0 Then
                zProcess = System.Diagnostics.Process.GetProcessesByName("Winword")
                For zProgress = 0 To zProcess.Length - 1
                    zProcess(zProgress).Kill()
                Next
            End If

        Catch ex As Exception
            '程式有開啟時, 會當機
        End Try

    End Sub


    Public Shared Sub KillACAD()
        If TestMode = True Then Return

        On Error Resume Next
        Dim zProcess() As System.Diagnostics.Process
        Dim zProgress As Integer

        ' Ends every AcadHW process, continuing past individual failures as in KillExcel.
        If Process.GetProcessesByName("AcadHW").Length > 0 Then
            zProcess = System.Diagnostics.Process.GetProcessesByName("AcadHW")
            For zProgress = 0 To zProcess.Length - 1
                zProcess(zProgress).Kill()
            Next
        End If
        zProcess = Nothing
    End Sub

    ''' <summary>
    ''' Disposes the group box's children over up to eleven passes for the same reason as
    ''' ClearPanel, but here an exception from Dispose is not caught.
    ''' </summary>
    Public Shared Sub Clear(ByVal RoupBoxA As GroupBox)
        If RoupBoxA Is Nothing Then Return
        For i = 0 To 10

            Dim ctrlTemp As Control
            For Each ctrlTemp In RoupBoxA.Controls
                ctrlTemp.Dispose()
            Next ctrlTemp
        Next
    End Sub
End Class
