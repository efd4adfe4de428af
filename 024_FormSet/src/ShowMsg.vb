Public Class ShowMsg
    ''' <summary>
    ''' Panel the text box is docked into; it is emptied by the constructor before the box is added.
    ''' </summary>
    Dim _MyPanel As Panel
    Public RichTextBoxA As RichTextBox
    ''' <summary>
    ''' Buffer of displayed lines. Local messages are written here and then copied whole into the
    ''' text box, so server text put straight into the box is lost on the next local write.
    ''' </summary>
    Dim sMsg() As String
    Public ErrorMsg As List(Of String)
    Dim _TextHeight As Double
    Dim _ShowTime As Boolean
    Dim _DataFatalErr As Boolean
    Dim _MaxLineCount As Integer
    ''' <summary>
    ''' ShowTime and TextHeight are set before Init_Control because the font size is read from
    ''' TextHeight there.
    ''' </summary>
    Sub New(ByRef MyPanel As Panel, Optional ByVal ShowTime As Boolean = False, _
                        Optional ByVal TextHeight As Double = 11)
        FormMethod.ClearPanel(MyPanel)
        _MyPanel = MyPanel
        Me.ShowTime = ShowTime
        Me.TextHeight = TextHeight
        Init_Control()
        ErrorMsg = New List(Of String)
        DataFatalErr = False
    End Sub
    Private Sub Init_Control()
        RichTextBoxA = New RichTextBox
        RichTextBoxA.BackColor = Color.Honeydew
        RichTextBoxA.Parent = CType(_MyPanel, Control)
        RichTextBoxA.Dock = DockStyle.Fill
        RichTextBoxA.ScrollBars = RichTextBoxScrollBars.Vertical
        RichTextBoxA.ForeColor = Color.Black
        RichTextBoxA.BackColor = Color.PowderBlue
        RichTextBoxA.Visible = True
        RichTextBoxA.BringToFront()
        RichTextBoxA.Font = New System.Drawing.Font("微软雅黑", CSng(TextHeight), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Application.DoEvents()
        RichTextBoxA.Enabled = True

    End Sub

    Public Sub AddMsg(Text As String, Optional IsServerMsg As Boolean = False)
        If Not IsServerMsg Then
            ' A limit of zero, including never set, becomes 100 on the first local message and
            ' stays at 100.
            If MaxLineCount = 0 Then MaxLineCount = 100
            If sMsg Is Nothing Then
                ReDim sMsg(0)
            Else
                ReDim Preserve sMsg(UBound(sMsg) + 1)
            End If
            If ShowTime Then
                sMsg(UBound(sMsg)) = DateTime.Now & " " & Text
            Else
                sMsg(UBound(sMsg)) = Text
            End If
            ' Keeps only the newest MaxLineCount lines. With a limit of 100, the 101st line makes
            ' UBound 100, so nSkip is 1 and indices 1 to 100 are copied into slots 0 to 99.
            If Not sMsg Is Nothing AndAlso UBound(sMsg) > MaxLineCount - 1 Then
                Dim nSkip As Integer = UBound(sMsg) - (MaxLineCount - 1)
                Dim pf(0 To MaxLineCount - 1) As String
                For i As Integer = 0 To MaxLineCount - 1
                    pf(i) = sMsg(i + nSkip)
                Next
                sMsg = pf
            End If
            RichTextBoxA.Lines = sMsg
            Application.DoEvents()
        Else
            ' Server text is appended raw, without a time stamp or line break, and is not stored
            ' in sMsg.
            RichTextBoxA.AppendText(Text)
            Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Overwrites the last buffered line instead of adding one, which suits progress updates. It
    ''' creates a single empty line if the buffer is empty, and it never trims.
    ''' </summary>
    Public Sub ShowMsg(Text As String, Optional IsServerMsg As Boolean = False)
        If Not IsServerMsg Then
            If sMsg Is Nothing Then
                ReDim sMsg(0)
                sMsg(0) = ""
            End If
            Dim pf = UBound(sMsg)
            If ShowTime Then
                sMsg(pf) = DateTime.Now & " " & Text
            Else
                sMsg(pf) = Text
            End If

            RichTextBoxA.Lines = sMsg
            Application.DoEvents()
        Else
            ' Replaces the whole box text while leaving sMsg unchanged, then puts the caret at the
            ' end.
            RichTextBoxA.Text = Text
            RichTextBoxA.Focus()
            RichTextBoxA.Select(RichTextBoxA.TextLength, 0)
        End If
    End Sub

    Public Sub Clear()
        ' Resetting the buffer makes the next message start again at index 0.
        sMsg = Nothing
        RichTextBoxA.Clear()
    End Sub
    Public Sub dispose()
        If Not RichTextBoxA Is Nothing Then RichTextBoxA.Dispose()
    End Sub


    ''' <summary>
    ''' Shows the given lines as they are, bypassing sMsg and the line limit. The next local message
    ''' redraws from sMsg.
    ''' </summary>
    Public Sub AddMsg(Text As String())
        RichTextBoxA.Clear()
        ' The same text as Lines = Text; Mono's Lines setter fails on the Nothing entries callers pass.
        RichTextBoxA.Text = String.Join(Environment.NewLine, Text)
    End Sub
    Public Property TextHeight As Double
        Get
            ' Any value below 1, including the unset zero, gives a size of 11.
            If _TextHeight < 1 Then Return 11
            Return _TextHeight
        End Get
        Set(value As Double)
            _TextHeight = value
        End Set
    End Property

    Public Property ShowTime As Boolean
        Get
            Return _ShowTime
        End Get
        Set(value As Boolean)
            _ShowTime = value
        End Set
    End Property

    Public Property DataFatalErr As Boolean
        Get
            Return _DataFatalErr
        End Get
        Set(value As Boolean)
            _DataFatalErr = value
        End Set
    End Property

    Public Property MaxLineCount As Integer
        Get
            Return _MaxLineCount
        End Get
        Set(value As Integer)
            _MaxLineCount = value
        End Set
    End Property
End Class
