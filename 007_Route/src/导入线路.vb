Imports DataIO
Imports FormSet

Public Partial Class 导入线路
    ''' <summary>
    ''' Shared with every loader this form creates, together with meeteworld, so all imports work on
    ''' the same route data.
    ''' </summary>
    Private RMain As RouteMain
    ''' <summary>
    ''' Picks the loader family for every action: 1 means LoadEicad with an unfiltered file dialog;
    ''' any other value means LoadWeiDi with a WDI filter.
    ''' </summary>
    Private TextType As Integer
    ''' <summary>
    ''' Message view that the loaders report into; it is cleared only by a full load, so results
    ''' from the single-file actions pile up.
    ''' </summary>
    Private meeteworld As FormSet.ShowMsg

    Public Sub New(ByVal RMain As RouteMain, ByVal TextType As Integer, ByVal Msg As FormSet.ShowMsg)
        InitializeComponent()
        Me.RMain = RMain : Me.TextType = TextType : meeteworld = Msg
    End Sub

    ''' <summary>
    ''' The plane columns are Percent-sized, so the widths act as shares: for TextType 1, 100/0
    ''' hides RadioButtonB1 and leaves only RadioButtonA1; otherwise both buttons split the row
    ''' 50/50.
    ''' </summary>
    Private Sub 导入线路_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        If TextType = 1 Then
            GroupBoxPlane.Text = ""
            RadioButtonA1.Text = ""
            TablePlane.ColumnStyles(0).Width = 100
            TablePlane.ColumnStyles(1).Width = 0
        Else
            GroupBoxPlane.Text = ""
            RadioButtonA1.Text = ""
            RadioButtonB1.Text = ""
            TablePlane.ColumnStyles(0).Width = 50
            TablePlane.ColumnStyles(1).Width = 50
        End If
    End Sub

    Private Sub QuDian(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonQuit.Click
        ' Disposing closes the dialog; any later use of this instance would fail.
        Dispose()
    End Sub

    Private Sub FromLoad(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonLoad.Click
        ' Cleared first so the view shows only this run's messages.
        meeteworld.Clear()
        If TextType = 1 Then
            Dim eicad As LoadEicad
            eicad = New LoadEicad(RMain, meeteworld)
            eicad.LoadAll()
        Else
            Dim weidi As LoadWeiDi
            weidi = New LoadWeiDi(RMain, meeteworld)
            weidi.LoadAll()
        End If

    End Sub
    ''' <summary>
    ''' CheckedChanged also fires when the button is unchecked because RadioButtonB1 was picked, so
    ''' the guard makes only a new selection load a file. Clicking an already checked radio raises
    ''' no event, so the same plane cannot be reloaded without switching first.
    ''' </summary>
    Private Sub LoadPlane(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonA1.CheckedChanged
        If RadioButtonA1.Checked = True Then
            Dim filemame As String = ""
           
            If TextType = 1 Then
                filemame = OpenSystems("")
                Dim eicad As Route.LoadEicad
                eicad = New LoadEicad(RMain, meeteworld)
                eicad.LoadPlane("", filemame)
            Else
                filemame = OpenSystems("wdi文件|*.wdi|所有文件|*.*")
                Dim weidi As Route.LoadWeiDi
                weidi = New LoadWeiDi(RMain, meeteworld)
                ' The WDI branch loads the plane through Lade1, not LoadPlane.
                weidi.LoadPlaneZ("", filemame)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Always uses the WDI loader, whatever TextType is.
    ''' </summary>
    Private Sub LoadMainSystem(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButtonB1.CheckedChanged
        If RadioButtonB1.Checked = True Then
            Dim filemame As String = OpenSystems("wdi文件|*.WDI|所有文件|*.*")
            Dim weidi As Route.LoadWeiDi
            weidi = New LoadWeiDi(RMain, meeteworld)
            weidi.LoadPlane("", filemame)

        End If
    End Sub

    Private Sub LoadMainSwitch(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            Dim filemame As String = ""

            If TextType = 1 Then
                filemame = OpenSystems("")
                Dim eicad As Route.LoadEicad
                eicad = New LoadEicad(RMain, meeteworld)
                eicad.LoadGround("", filemame)
            Else
                filemame = OpenSystems("wdi文件|*.WDI|所有文件|*.*")
                Dim weidi As Route.LoadWeiDi
                weidi = New LoadWeiDi(RMain, meeteworld)
                weidi.LoadGround("", filemame)
          
            End If
            ' Unchecking turns the box into a one-shot trigger. The change raises this handler
            ' again, but the guard ignores the False state.
            CheckBox2.Checked = False
        End If
    End Sub
    Private Sub LoadMainSwitch1(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            Dim filemame As String = ""
            If TextType = 1 Then
                filemame = OpenSystems("")
                Dim eicad As Route.LoadEicad
                eicad = New LoadEicad(RMain, meeteworld)
                eicad.LoadCross("", filemame)
            Else
                filemame = OpenSystems("wdi文件|*.WDI|所有文件|*.*")
                Dim weidi As Route.LoadWeiDi
                weidi = New LoadWeiDi(RMain, meeteworld)
                weidi.LoadCross("", filemame)
            End If
            CheckBox4.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Incoming lines use LoadLine; branch lines use LoadLine2 in the next handler.
    ''' </summary>
    Private Sub LoadContact(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Dim filemame As String = ""
            If TextType = 1 Then
                filemame = OpenSystems("")
                Dim eicad As Route.LoadEicad
                eicad = New LoadEicad(RMain, meeteworld)
                eicad.LoadVertical("", filemame)
            Else
                filemame = OpenSystems("wdi文件|*.WDI|所有文件|*.*")
                Dim weidi As Route.LoadWeiDi
                weidi = New LoadWeiDi(RMain, meeteworld)
                weidi.LoadVertical("", filemame)
            End If
            CheckBox1.Checked = False
        End If
    End Sub
    Private Sub LoadDischargeLine(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            Dim filemame As String = ""
            If TextType = 1 Then
                filemame = OpenSystems("")
                Dim eicad As Route.LoadEicad
                eicad = New LoadEicad(RMain, meeteworld)
                eicad.LoadSection("", filemame)
            Else
                filemame = OpenSystems("wdi文件|*.WDI|所有文件|*.*")
                Dim weidi As Route.LoadWeiDi
                weidi = New LoadWeiDi(RMain, meeteworld)
                weidi.LoadSection("", filemame)
            End If
            CheckBox3.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Builds a fresh dialog on every call, replacing the designer's OpenFile. An empty kind means
    ''' no filter. The returned Object is converted to String by the callers.
    ''' </summary>
    Private Function OpenSystems(ByVal kind As String) As Object
        If OpenFile IsNot Nothing Then OpenFile.Dispose()
        OpenFile = New OpenFileDialog
        ' Any error in the steps below is skipped, and execution goes on to return whatever
        ' FileName holds.
        On Error Resume Next
        OpenFile.Filter = kind
        OpenFile.FileName = ""
        ' The dialog result is ignored: after Cancel, FileName stays empty and that empty path is
        ' still passed to the loader.
        OpenFile.ShowDialog()
        Dim Strfile As String
        Strfile = OpenFile.FileName
        Return Strfile
    End Function
End Class
