Imports System.IO
Imports SystemData


Partial Public Class 预应力材料

    Private User As String
    Private RailWay As Boolean
    Private MatSerial As Prestress
    ''' <summary>
    ''' Hosts the form as a borderless child inside FormPanel rather than as its own window.
    ''' TopLevel must be False before the form is added to a panel's Controls, because Windows Forms
    ''' rejects adding a top-level form as a child control. Show raises Load, which fills the lists
    ''' and reads the first record.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        User = UserID
        Me.RailWay = RailWay
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Anchor = CType(AnchorStyles.Top Or AnchorStyles.Left, AnchorStyles)
        FormPanel.Controls.Add(Me)
        Me.Show()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    ''' <summary>
    ''' Acts as the record key, for example "5-7-12.7". It is passed to Prestress and also used as
    ''' the file name that the delete button removes.
    ''' </summary>
    Public ReadOnly Property FileID() As String
        Get
            Return Me.ComboBoxFile.Text
        End Get
    End Property
    ''' <summary>
    ''' Fills every list before selecting a record. The last step, setting
    ''' ComboBoxFile.SelectedIndex to 4, selects "5-7-12.7" and fires
    ''' ComboBoxFile_SelectedIndexChanged, which runs ReadData. That is why the other combo boxes
    ''' must already hold their items at that point.
    ''' </summary>
    Private Sub 预应力材料_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.ComboBoxSerial.Items.Clear()

        Me.ComboBoxSerial.Items.Add("GB PRESTRESS SYSTEM")
        Me.ComboBoxSerial.SelectedIndex = 0

        With Me.ComBoBoxPipeMat
            .Items.Add("Rubber")
            .Items.Add("Plastic")
            .Items.Add("Steel")
            .Items.Add("Concrete")
            .Items.Add("Aluminium")

        End With

        If RailWay Then
            Me.ComBoBoxClassify.Items.Add("GB(1993)")
            Me.ComBoBoxClassify.Items.Add("GB(2001)")
            Me.ComBoBoxClassify.Items.Add("GB(2001)Low Loss")
        Else
            Me.ComBoBoxClassify.Items.Add("GB")
            Me.ComBoBoxClassify.Items.Add("EC")
            Me.ComBoBoxClassify.Items.Add("AASTHO")
            Me.ComBoBoxClassify.Items.Add("MOT")
        End If

        If RailWay Then
            Me.Label6.Text = "非约钢绞线公称直径Ap"
            Me.Label7.Text = "非约钢绞线极限抗拉强度标准扣除应力损失"
            Me.Label14.Visible = False
            Me.TextBoxFAI.Visible = False
        Else
            Me.Label14.Visible = True
            Me.TextBoxFAI.Visible = True
        End If
        ' TextBoxKSi is read-only to the user because CheckLowLoss always writes it.
        Me.TextBoxKSi.Enabled = False
        ''记录数

        For i As Integer = 1 To 55
            Dim Str As String
            Str = i.ToString + "-7-12.7"
            Me.ComboBoxFile.Items.Add(Str)

        Next
        Me.ComboBoxFile.SelectedIndex = 4

    End Sub


    Private Sub ComBoBoxClassify_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBoBoxClassify.SelectedIndexChanged
        ' Fills defaults only when the text equals one of the listed names. Any other text leaves
        ' the fields as they were. 1.95 * 10 ^ 5 gives 195000.
        Select Case Me.ComBoBoxClassify.Text

            Case "GB", "EC", "AASTHO", "MOT", "GB(1993)", "GB(2001)", "GB(2001)Low Loss"

                Me.TextBoxFpk.Text = 1860
                Me.TextBoxFpd.Text = 1260
                Me.TextBoxFpdx.Text = 390
                Me.TextBoxEp.Text = 1.95 * 10 ^ 5


            Case "Freyssinet PRESTRESS6.5sys", "VSL PRESTRESS6.5SYS", "新型PS-- JM/XM", "AASTHO PRESTREXX6.5SYS"

                Me.TextBoxFpk.Text = 930
                Me.TextBoxFpd.Text = 700
                Me.TextBoxFpdx.Text = 400
                Me.TextBoxEp.Text = 200 * 10 ^ 3


        End Select
    End Sub

    Private Sub ComBoBoxPipeMat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComBoBoxPipeMat.SelectedIndexChanged

        ' Sets the friction pair U and K from the duct material. Steel gives 0.35 and 0.003, the
        ' same pair ReadData writes into a new default record.
        Select Case Me.ComBoBoxPipeMat.Text
            Case "Rubber"
                Me.TextBoxU.Text = 0.25
                Me.TextBoxK.Text = 0.0015
            Case "Plastic"
                Me.TextBoxU.Text = 0.15
                Me.TextBoxK.Text = 0.0015
            Case "Steel"
                Me.TextBoxU.Text = 0.35
                Me.TextBoxK.Text = 0.003
            Case "Concrete"
                Me.TextBoxU.Text = 0.25
                Me.TextBoxK.Text = 0.001
            Case "Aluminium"
                Me.TextBoxU.Text = 0.55
                Me.TextBoxK.Text = 0.0015
        End Select

    End Sub

    Private Sub ComboBoxFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxFile.SelectedIndexChanged
        If Me.ComboBoxFile.Text = "" Then Return

        ReadData()
    End Sub

    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Leaves TextBoxKSi alone, because CheckLowLoss recomputes it from fpk and fcon.
    ''' </summary>
    Private Sub ClearData()
        Me.TextBoxCount.Text = ""
        Me.TextBoxFAI.Text = ""
        Me.TextBoxK.Text = ""
        Me.TextBoxU.Text = ""

        Me.TextBoxDL.Text = ""
        Me.TextBoxFpk.Text = ""
        Me.TextBoxFcon.Text = ""
        Me.TextBoxFpd.Text = ""
        Me.TextBoxFpdx.Text = ""
        Me.TextBoxEp.Text = ""

    End Sub
    ''' <summary>
    ''' Every field assignment below fires its TextChanged handler, so CheckLowLoss runs several
    ''' times while fields are still half-loaded. The explicit call after the With block gives the
    ''' final value. In railway mode, setting fpk overwrites fpd with 0.9 * fpk. Because fpd is
    ''' assigned after fpk, the stored fpd wins.
    ''' </summary>
    Private Sub ReadData()
        Me.ClearData()

        Me.RadioLow.Checked = True
        MatSerial = New Prestress(User, Me.FileID)
        MatSerial.Input()
        With MatSerial
            Me.RadioLow.Checked = .LowLoss
            Me.ComBoBoxClassify.Text = .Classify
            Me.ComboBoxSerial.SelectedIndex = .SerialID
            Me.ComBoBoxPipeMat.Text = .HoleMaterial
            Me.TextBoxCount.Text = .Count
            Me.TextBoxFAI.Text = .UltimateKc
            Me.TextBoxK.Text = .kx
            Me.TextBoxU.Text = .U

            Me.TextBoxDL.Text = .AnchorDL
            Me.TextBoxFpk.Text = .fpk
            Me.TextBoxFcon.Text = .fcon
            Me.TextBoxFpd.Text = .fpd_fp
            Me.TextBoxFpdx.Text = .fpd_fp_
            Me.TextBoxEp.Text = .Ep
            Me.TextBoxKSi.Text = .Ksai
            ' This overwrites the UltimateKc value put in TextBoxFAI above. CheckBox1 is set on
            ' the next line, so if its state changes, its handler replaces the text again with 0.9
            ' or 1.
            Me.TextBoxFAI.Text = .Fai
            Me.CheckBox1.Checked = .OutPreStress
        End With
        CheckLowLoss()

        ' An empty Classify after Input is treated as "no record yet". Defaults are written and
        ' the method calls itself again, and that second pass stops only once Input yields a
        ' non-empty Classify.
        If Me.MatSerial.Classify = "" Or Me.MatSerial.Classify Is Nothing Then

            With MatSerial
                .LowLoss = False
                .OutPreStress = False

                .Classify = "GB PRESTRESS SYSTEM"
                .SerialID = MaterialSerial.OVM系列

                ' Takes the strand count from the key prefix. For example,
                ' "12-7-12.7".Split("-")(0) is "12", so Count is 12.
                .Count = Integer.Parse(Me.ComboBoxFile.Text.Split("-")(0))
                .UltimateKc = 1
                .U = 0.35
                .kx = 0.003
                .MatID = Me.ComboBoxFile.Text
                .fpk = 1860
                ' This default is 0.75 of fpk: 0.75 * 1860 = 1395. CheckLowLoss then gives the
                ' ratio 0.75.
                .fcon = 1395
                .fpd_fp = 1260
                .fpd_fp_ = 390
                .Ep = 1.95 * 10 ^ 5
                .HoleMaterial = "Steel"

                .AnchorDL = 6
                .Fai = 1
                .Ksai = 1
            End With

            MatSerial.Write()
            ReadData()
        End If
    End Sub

    ''' <summary>
    ''' Confirmation defaults to No. On Yes, the record file under User\STFile is deleted if present
    ''' and the fields are blanked. MatSerial still holds the values it last loaded.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim Mystr As String
        Mystr = "是否真的要删除" + Me.FileID

        If MsgBox(Mystr, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "警告!!!") = MsgBoxResult.No Then
            Exit Sub
        End If

        Dim FilePath As String = User + "\STFile\" + Me.FileID + ".Mat"
        If File.Exists(FilePath) Then
            File.Delete(FilePath)
        End If
        Me.ClearData()

    End Sub

    ''' <summary>
    ''' The numeric text boxes are checked first, and the save stops with a message if any of them
    ''' is blank or not numeric (except the hidden TextBoxFAI in railway mode).
    ''' TextBoxFAI feeds both UltimateKc and Fai.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        For Each Box As TextBox In New TextBox() {Me.TextBoxCount, Me.TextBoxFAI, Me.TextBoxU, Me.TextBoxK, Me.TextBoxDL, Me.TextBoxFpk, Me.TextBoxFcon, Me.TextBoxFpd, Me.TextBoxFpdx, Me.TextBoxEp, Me.TextBoxKSi}
            ' In railway mode TextBoxFAI is hidden, so a blank one is left to Prestress.Input (Fai 1).
            If Not IsNumeric(Box.Text) And Not (RailWay And Box Is Me.TextBoxFAI) Then
                MsgBox("请输入有效的数值", MsgBoxStyle.Exclamation, "警告!!!")
                Exit Sub
            End If
        Next
        MatSerial = New Prestress(User, Me.FileID)

        On Error Resume Next
        With MatSerial
            .LowLoss = Me.RadioLow.Checked
            .Classify = Me.ComBoBoxClassify.Text
            .SerialID = Me.ComboBoxSerial.SelectedIndex
            .HoleMaterial = Me.ComBoBoxPipeMat.Text

            .Count = Me.TextBoxCount.Text
            .UltimateKc = Me.TextBoxFAI.Text
            .U = Me.TextBoxU.Text
            .kx = Me.TextBoxK.Text

            .AnchorDL = Me.TextBoxDL.Text
            .fpk = Me.TextBoxFpk.Text
            .fcon = Me.TextBoxFcon.Text
            .fpd_fp = Me.TextBoxFpd.Text
            .fpd_fp_ = Me.TextBoxFpdx.Text
            .Ep = Me.TextBoxEp.Text

            .Ksai = Me.TextBoxKSi.Text
            .Fai = Me.TextBoxFAI.Text
            .OutPreStress = Me.CheckBox1.Checked
        End With
        MatSerial.Write()

    End Sub

    Private Sub RadioLow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioLow.CheckedChanged
        CheckLowLoss()

    End Sub

    ''' <summary>
    ''' Railway mode derives fpd as 0.9 * fpk, so 1860 gives 1674. Text that is not numeric throws
    ''' inside the Try and leaves fpd unchanged.
    ''' </summary>
    Private Sub TextBoxFpk_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFpk.TextChanged
        CheckLowLoss()
        If Me.RailWay Then
            Try
                Me.TextBoxFpd.Text = 0.9 * Me.TextBoxFpk.Text
            Catch ex As Exception

            End Try
        End If


    End Sub

    Private Sub RadioCom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioCom.CheckedChanged
        CheckLowLoss()

    End Sub

    Private Sub TextBoxFcon_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxFcon.TextChanged
        CheckLowLoss()
    End Sub
    ''' <summary>
    ''' Computes the relaxation coefficient into TextBoxKSi from the ratio fcon/fpk and the low-loss
    ''' choice. A blank or non-numeric box fails conversion, so under On Error Resume Next the
    ''' variable stays 0 and the method exits early without touching TextBoxKSi.
    ''' </summary>
    Private Sub CheckLowLoss()
        On Error Resume Next
        Dim Fpk As Double, FpkCon As Double

        Fpk = Me.TextBoxFpk.Text
        FpkCon = Me.TextBoxFcon.Text
        If Fpk = 0 Or FpkCon = 0 Then
            Exit Sub
        End If

        Dim FAI As Double
        Dim low As Boolean = Me.RadioLow.Checked


        ' Railway example with fpk 1860 and fcon 1395, ratio 0.75. Ordinary relaxation gives 0.4 *
        ' (0.75 - 0.5) = 0.1. Low relaxation exceeds 0.7 * fpk, so it gives 0.2 * (0.75 - 0.575) =
        ' 0.035. At fcon 1302, ratio 0.7, the first low-relaxation branch gives 0.125 * 0.2 =
        ' 0.025.
        If Me.RailWay Then
            If Not low Then
                FAI = 0.4 * (FpkCon / Fpk - 0.5)
            Else
                If FpkCon <= 0.7 * Fpk Then
                    FAI = 0.125 * (FpkCon / Fpk - 0.5)
                Else
                    FAI = 0.2 * (FpkCon / Fpk - 0.575)

                End If


            End If
        Else
            ' Outside railway mode the coefficient is a fixed value, not a function of the stress
            ' ratio.
            If Not low Then
                FAI = 1
            Else
                FAI = 0.3
                '0.2-0.35
            End If


        End If
        Me.TextBoxKSi.Text = FAI
    End Sub

    ''' <summary>
    ''' Only a change of checked state fires this handler. Loading a record whose OutPreStress
    ''' matches the current box state keeps the loaded TextBoxFAI text.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If Me.CheckBox1.Checked Then
            Me.TextBoxFAI.Text = 0.9
        Else
            Me.TextBoxFAI.Text = 1

        End If
    End Sub
End Class
