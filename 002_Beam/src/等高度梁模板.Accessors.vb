Imports FormSet
Imports DataIO
Imports BeamData

Partial Public Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Replaces the current beam's preset shapes with the template data on this form: every preset
    ''' file listed for the beam is deleted first, then the form data is saved against
    ''' CurrentPlaneSide.Datas.
    ''' </summary>
    Private CurrentBeamSize As BeamSize
    Private frmMsg As FormSet.ShowMsg
    Friend ModeName As String
    Friend CurrentPlaneSide As PlaneSide

    Private Sub ReplacePreShape(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        If Authority.NotActive(104) Then Exit Sub
        frmMsg.Clear() : frmMsg.AddMsg("数据保存中……", False)
        Dim bmMain As New BeamMain(ModeName, CurrentBeamSize.BeamDir, CurrentBeamSize.BeamID, CurrentBeamSize.RailWay)
        Dim lstNames() As String = bmMain.GetPreShapeFiles
        ' GetPreShapeFiles can return Nothing, and then the delete loop is skipped.
        If Not IsNothing(lstNames) Then
            For I As Int32 = 0 To UBound(lstNames)
                bmMain.DeletePreShape(lstNames(I), False)
            Next
        End If
        ' The form data is gathered only after all old presets are deleted.
        Dim BmModel As PreModelA = GetPreDataA.GetFormData(Me)
        BmModel.SavePreShape(CurrentPlaneSide.Datas)
        frmMsg.AddMsg("数据保存完毕。", False)
    End Sub

    Private Sub CloseForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        ' Dispose closes the form and frees its resources.
        Me.Dispose()
    End Sub


    ''' <summary>
    ''' Embeds the template form in MyPanel (as 变高度梁模板 does) and runs LoadForm, which needs
    ''' CurrentBeamSize and frmMsg.
    ''' </summary>
    Public Sub New(ByVal MySize As BeamSize, ByVal MyPanel As Panel, ByVal Msg As FormSet.ShowMsg)
        InitializeComponent()
        CurrentBeamSize = MySize
        frmMsg = Msg
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        MyPanel.Controls.Add(Me)
        Me.Dock = DockStyle.Fill
        Me.Show()
        LoadForm()
    End Sub

    Private _FileID As String

    ''' <summary>
    ''' The railway flag PreModelA takes as its second argument.
    ''' </summary>
    Friend ReadOnly Property FormNumber As Boolean
        Get
            Return CurrentBeamSize.RailWay
        End Get
    End Property

    ' Controls the template code reaches through accessors.
    Friend Function GetBeamHeightBox() As TextBox
        Return BeamHeightBox
    End Function
    Friend Function GetBeamWidthBox() As TextBox
        Return BeamWidthBox
    End Function
    Friend Function GetCapacityBox() As TextBox
        Return CapacityBox
    End Function
    Friend Function GetCodeBox() As TextBox
        Return CodeBox
    End Function
    Friend Function GetDeflectionBox() As TextBox
        Return DeflectionBox
    End Function
    Friend Function GetDepthTextBox() As TextBox
        Return DepthTextBox
    End Function
    Friend Function GetFactorBox() As TextBox
        Return FactorBox
    End Function
    Friend Function GetFileCombo() As ComboBox
        Return FileCombo
    End Function
    Friend Function GetLimitBox() As TextBox
        Return LimitBox
    End Function
    Friend Function GetLoadTextBox() As TextBox
        Return LoadTextBox
    End Function
    Friend Function GetLoadValueBox() As TextBox
        Return LoadValueBox
    End Function
    Friend Function GetMaterialBox() As TextBox
        Return MaterialBox
    End Function
    Friend Function GetMaterialCombo() As ComboBox
        Return MaterialCombo
    End Function
    Friend Function GetModulusBox() As TextBox
        Return ModulusBox
    End Function
    Friend Function GetMomentBox() As TextBox
        Return MomentBox
    End Function
    Friend Function GetNameTextBox() As TextBox
        Return NameTextBox
    End Function
    Friend Function GetNoteBox() As TextBox
        Return NoteBox
    End Function
    Friend Function GetOffsetBox() As TextBox
        Return OffsetBox
    End Function
    Friend Function GetProfileCombo() As ComboBox
        Return ProfileCombo
    End Function
    Friend Function GetRatioBox() As TextBox
        Return RatioBox
    End Function
    Friend Function GetResultBox() As TextBox
        Return ResultBox
    End Function
    Friend Function GetSectionCombo() As ComboBox
        Return SectionCombo
    End Function
    Friend Function GetSectionNameBox() As TextBox
        Return SectionNameBox
    End Function
    Friend Function GetShearBox() As TextBox
        Return ShearBox
    End Function
    Friend Function GetSpanLengthBox() As TextBox
        Return SpanLengthBox
    End Function
    Friend Function GetSpanTextBox() As TextBox
        Return SpanTextBox
    End Function
    Friend Function GetStressBox() As TextBox
        Return StressBox
    End Function
    Friend Function GetSupportTypeCombo() As ComboBox
        Return SupportTypeCombo
    End Function
    Friend Function GetTypeCombo() As ComboBox
        Return TypeCombo
    End Function
    Friend Function GetUnitCombo() As ComboBox
        Return UnitCombo
    End Function
End Class
