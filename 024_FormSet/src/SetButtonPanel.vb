Imports System.Windows.Forms
Imports System.Drawing
Imports System.Collections.Generic

''' <summary>
''' Builds a one-row, five-column table inside a host panel, with four gold buttons in columns 0–3
''' and a picture box in column 4, then resizes those columns to show one to four buttons. The
''' constructor only stores and prepares the host panel. SetControl must run next to create the
''' table, buttons and picture box, because every GetNButton method reads TableLayoutPanelB and
''' Button1–Button4 and would hit a null reference before it. Each GetNButton call overwrites the
''' widths, captions and fonts of the previous call, so calling them again simply switches the
''' layout.
''' </summary>
Public Class SetButtonPanel

#Region "ByValRefInherits"

    Friend WithEvents BtnPanel As Panel
    Dim BgColor As Color
    Public Sub New(ByVal BtnPanel As Panel)
        ' The host panel is kept in a field because SetControl later makes it the parent of the
        ' table it builds.
        Me.BtnPanel = BtnPanel
        Me.BtnPanel.BackColor = BgColor
        FormMethod.ClearPanel(BtnPanel)
    End Sub
    ''' <summary>
    ''' Panel的背景颜色，设置为Panel的默认颜色
    ''' </summary>
    Private Property BgPicColor As Color
#End Region

    ''' <summary>
    ''' Sets the widths of all five columns on every call, so columns widened by an earlier call
    ''' with more buttons are collapsed again. Column 4 was created with an absolute size type, so
    ''' 40 means 40 pixels for the picture and 0 hides it. Columns 0–3 are percentages of the space
    ''' left over.
    ''' </summary>
    Public Sub Get1Button(ByVal ButtonText1 As String, ByVal AddPicture As Boolean)

        Me.TableLayoutPanelB.ColumnStyles(0).Width = 100
        Me.TableLayoutPanelB.ColumnStyles(1).Width = 0
        Me.TableLayoutPanelB.ColumnStyles(2).Width = 0
        Me.TableLayoutPanelB.ColumnStyles(3).Width = 0
        If AddPicture = True Then
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 40
        Else
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 0
        End If
        ' Name is set to the caption, so two buttons given the same text end up with the same
        ' Name.
        Button1.Name = ButtonText1
        Button1.Text = ButtonText1
        ' Font size steps down by one point for each extra button: 12 for one button, 11 for two,
        ' 10 for three, 9 for four.
        Button1.Font = GetButtonFont(12)
    End Sub
    Public Sub Get2Button(ByVal ButtonText1 As String, ByVal ButtonText2 As String, ByVal AddPicture As Boolean)

        ' Two buttons share the percentage space equally, and columns 2 and 3 collapse to zero
        ' width.
        Me.TableLayoutPanelB.ColumnStyles(0).Width = 50
        Me.TableLayoutPanelB.ColumnStyles(1).Width = 50
        Me.TableLayoutPanelB.ColumnStyles(2).Width = 0
        Me.TableLayoutPanelB.ColumnStyles(3).Width = 0
        If AddPicture = True Then
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 40
        Else
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 0
        End If
        Button1.Name = ButtonText1
        Button1.Text = ButtonText1
        Button2.Name = ButtonText2
        Button2.Text = ButtonText2
        Button1.Font = GetButtonFont(11)
        Button2.Font = GetButtonFont(11)
    End Sub
    Public Sub Get3Button(ByVal ButtonText1 As String, ByVal ButtonText2 As String, ByVal ButtonText3 As String, ByVal AddPicture As Boolean)
        ' The three percentages add up to 100 (33.5 + 33 + 33.5), so the middle column is half a
        ' percent narrower than the outer ones.
        Me.TableLayoutPanelB.ColumnStyles(0).Width = 33.5
        Me.TableLayoutPanelB.ColumnStyles(1).Width = 33
        Me.TableLayoutPanelB.ColumnStyles(2).Width = 33.5
        Me.TableLayoutPanelB.ColumnStyles(3).Width = 0
        If AddPicture = True Then
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 40
        Else
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 0
        End If
        Button1.Name = ButtonText1
        Button1.Text = ButtonText1
        Button2.Name = ButtonText2
        Button2.Text = ButtonText2
        Button3.Name = ButtonText3
        Button3.Text = ButtonText3
        Button1.Font = GetButtonFont(10)
        Button2.Font = GetButtonFont(10)
        Button3.Font = GetButtonFont(10)
    End Sub
    Public Sub Get4Button(ByVal ButtonText1 As String, ByVal ButtonText2 As String, ByVal ButtonText3 As String, ByVal ButtonText4 As String, ByVal AddPicture As Boolean)
        ' All four percentage columns go back to the even 25 each that SetControl started with.
        Me.TableLayoutPanelB.ColumnStyles(0).Width = 25
        Me.TableLayoutPanelB.ColumnStyles(1).Width = 25
        Me.TableLayoutPanelB.ColumnStyles(2).Width = 25
        Me.TableLayoutPanelB.ColumnStyles(3).Width = 25
        If AddPicture = True Then
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 40
        Else
            Me.TableLayoutPanelB.ColumnStyles(4).Width = 0
        End If
        Button1.Name = ButtonText1
        Button1.Text = ButtonText1
        Button2.Name = ButtonText2
        Button2.Text = ButtonText2
        Button3.Name = ButtonText3
        Button3.Text = ButtonText3
        Button4.Name = ButtonText4
        Button4.Text = ButtonText4
        Button1.Font = GetButtonFont(9)
        Button2.Font = GetButtonFont(9)
        Button3.Font = GetButtonFont(9)
        Button4.Font = GetButtonFont(9)
    End Sub

#Region "设置控件"

    Public WithEvents TableLayoutPanelB As System.Windows.Forms.TableLayoutPanel
    Public WithEvents PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents Button2 As System.Windows.Forms.Button
    Public WithEvents Button3 As System.Windows.Forms.Button
    Public WithEvents Button4 As System.Windows.Forms.Button

    ''' <summary>
    ''' These are created and added by SetControl in column order, so ColumnStyles(i) in the
    ''' GetNButton methods refers to column i.
    ''' </summary>
    Dim ColumnStyles1 As System.Windows.Forms.ColumnStyle
    Dim ColumnStyles2 As System.Windows.Forms.ColumnStyle
    Dim ColumnStyles3 As System.Windows.Forms.ColumnStyle
    Dim ColumnStyles4 As System.Windows.Forms.ColumnStyle
    Dim ColumnStyles5 As System.Windows.Forms.ColumnStyle

    ''' <summary>
    ''' Creates a new table, new buttons and a new picture box on every call. It assumes the
    ''' constructor has already stored BtnPanel.
    ''' </summary>
    Public Sub SetControl()
        PictureBox = New System.Windows.Forms.PictureBox()
        PictureBox.Location = New System.Drawing.Point(304, 3)
        PictureBox.Size = New System.Drawing.Size(40, 22)
        PictureBox.Visible = True
        PictureBox.Dock = DockStyle.Fill
        ' Image.FromFile throws if the file is missing from the application's startup folder.
        ' Because this runs first, such a failure stops SetControl before any button or table is
        ' created.
        PictureBox.Image = System.Drawing.Image.FromFile(System.IO.Path.Combine(Application.StartupPath, "demo.bmp"))
        PictureBox.SizeMode = PictureBoxSizeMode.StretchImage
        PictureBox.BorderStyle = BorderStyle.FixedSingle

        Button1 = SetMyButton(120, 12)
        Button1.Name = "Button1"
        Button1.Text = "Button1"

        Button2 = SetMyButton(120, 12)
        Button2.Name = "Button2"
        Button2.Text = "Button2"

        Button3 = SetMyButton(120, 12)
        Button3.Name = "Button3"
        Button3.Text = "Button3"

        Button4 = SetMyButton(120, 12)
        Button4.Name = "Button4"
        Button4.Text = "Button4"

        ' The four button columns start at 25 percent each and the picture column at a fixed 40
        ' pixels. The GetNButton methods change only Width and never SizeType, so column 4 always
        ' stays in pixels.
        ColumnStyles1 = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!)
        ColumnStyles2 = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!)
        ColumnStyles3 = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!)
        ColumnStyles4 = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!)
        ColumnStyles5 = New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!)

        TableLayoutPanelB = New System.Windows.Forms.TableLayoutPanel
        ' Layout is suspended while the parent, styles and controls are set. ResumeLayout(False)
        ' followed by PerformLayout then runs a single layout pass at the end.
        TableLayoutPanelB.SuspendLayout()

        ' Assigning Parent adds the table to the host panel's controls, and Dock Fill then
        ' stretches it over the whole panel, so the Location and Size below are overridden.
        TableLayoutPanelB.Parent = BtnPanel
        TableLayoutPanelB.Dock = DockStyle.Fill
        TableLayoutPanelB.Location = New System.Drawing.Point(0, 0)
        TableLayoutPanelB.Name = "Tab"
        TableLayoutPanelB.RowCount = 1
        TableLayoutPanelB.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        TableLayoutPanelB.Size = New System.Drawing.Size(473, 44)
        TableLayoutPanelB.TabIndex = 4
        TableLayoutPanelB.ColumnCount = 5

        TableLayoutPanelB.ColumnStyles.Add(ColumnStyles1)
        TableLayoutPanelB.ColumnStyles.Add(ColumnStyles2)
        TableLayoutPanelB.ColumnStyles.Add(ColumnStyles3)
        TableLayoutPanelB.ColumnStyles.Add(ColumnStyles4)
        TableLayoutPanelB.ColumnStyles.Add(ColumnStyles5)

        ' Controls.Add takes the column first and then the row, so every control sits in row 0
        ' under the column style with the same index.
        TableLayoutPanelB.Controls.Add(Button1, 0, 0)
        TableLayoutPanelB.Controls.Add(Button2, 1, 0)
        TableLayoutPanelB.Controls.Add(Button3, 2, 0)
        TableLayoutPanelB.Controls.Add(Button4, 3, 0)
        TableLayoutPanelB.Controls.Add(PictureBox, 4, 0)


        TableLayoutPanelB.ResumeLayout(False)
        TableLayoutPanelB.PerformLayout()
    End Sub

#End Region

    Private ButtonFonts As New Dictionary(Of Single, Font)
    Private Function GetButtonFont(ByVal size As Single) As Font
        Dim f As Font = Nothing
        If Not ButtonFonts.TryGetValue(size, f) Then
            f = New Font("宋体", size, FontStyle.Bold, GraphicsUnit.Point, CType(134, Byte))
            ButtonFonts.Add(size, f)
        End If
        Return f
    End Function

#Region "添加一个按钮模板"
    ''' <summary>
    ''' Every button gets a fixed height of 38 and a width of w rounded by CInt. For example, 120
    ''' gives 120 pixels.
    ''' </summary>
    Private Function SetMyButton(ByVal w As Double, ByVal h As Double) As Button
        Dim TempButton As New Button
        TempButton.Location = New System.Drawing.Point(304, 3)
        TempButton.Size = New System.Drawing.Size(CInt(w), 38)
        TempButton.Visible = True
        ' Anchoring only to the top and bottom stretches the button to the cell's height and
        ' centres it across the cell at its fixed width, rather than filling the column.
        TempButton.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        ' This must be False, or the visual style paints over the gold BackColor.
        TempButton.UseVisualStyleBackColor = False
        TempButton.BackColor = Color.Gold
        TempButton.ForeColor = Color.Blue
        Return TempButton
    End Function
#End Region

End Class
