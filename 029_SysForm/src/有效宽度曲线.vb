''' <summary>
''' Shows two point sets of a ValidWidth object for UserID in two grids and, on request, charts
''' them. Load calls PutData, which builds a fresh ValidWidth, fills Pf and Ps through NewPf and
''' NewPs, and writes Pf into DataGridView1 and Ps into DataGridView2. Drawing rebuilds both sets
''' from UserID instead of reading the grids, so edits made in the grids never reach the chart. It
''' puts axis lines and two polylines into one Entity.List and passes it to Entity.Drawing with the
''' user's Datas.
''' </summary>
Public Class 有效宽度曲线

    Public UserID As String
    Private EventShow As Boolean
    Private RW As FormSet.RightWindow
    Public RichTextBox As RichTextBox

    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal FormPanel As Panel)
        InitializeComponent()
        Me.UserID = UserID
        RW = New FormSet.RightWindow(FormPanel)
        Me.TopLevel = False
        Me.TopMost = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        FormPanel.Controls.Add(Me)
        Me.Show()
    End Sub

    Private Sub 有效宽度曲线_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Any error raised by PutData is reported and execution continues, so the context menu is
        ' still attached.
        Try
            PutData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Dim mCont As New ContextMenuStrip()

        DataGridView1.ContextMenuStrip = mCont
        DataGridView2.ContextMenuStrip = mCont
    End Sub

    Public Sub PutData()
        Dim V As New SystemData.ValidWidth(Me.UserID)
        Call V.NewPf()
        Call V.NewPs()

        Call SystemData.EditDataGridView.Clear(DataGridView1, Nothing)

        If V.Pf.Count > 0 Then
            ' Each row holds a 1-based sequence number, then bi_Li, then P.
            DataGridView1.RowCount = V.Pf.Count
            For I As Integer = 0 To V.Pf.Count - 1
                DataGridView1.Rows(I).Cells(0).Value = I + 1
                DataGridView1.Rows(I).Cells(1).Value = V.Pf.bi_Li(I)
                DataGridView1.Rows(I).Cells(2).Value = V.Pf.P(I)
            Next
        End If

        With V
            If .Ps.Count > 0 Then
                DataGridView2.RowCount = .Ps.Count
                For I As Integer = 0 To .Ps.Count - 1
                    DataGridView2.Rows(I).Cells(0).Value = I + 1
                    DataGridView2.Rows(I).Cells(1).Value = .Ps.bi_Li(I)
                    DataGridView2.Rows(I).Cells(2).Value = .Ps.P(I)
                Next
            End If
        End With
    End Sub

    Private Sub ButtonClose_Click(sender As Object, e As EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub

    Private Sub ButtonDwg_Click(sender As Object, e As EventArgs) Handles ButtonDwg.Click
        Call Drawing()
    End Sub

    Public Sub Drawing()
        ' The sets are loaded again from UserID, not read from the grids.
        Dim V As New SystemData.ValidWidth(UserID)
        Call V.NewPf()
        Call V.NewPs()

        '生成图形实体数据
        '列表
        Dim Lst As New Entity.List()
        '线
        For I As Integer = 0 To 14
            ' Fifteen horizontal lines run from x=0 to x=1 at y = 0, 0.05, ..., 0.7.
            Dim Ln As New Entity.Line()
            Ln.Pt1(0) = 0
            Ln.Pt1(1) = I * 0.05
            Ln.Pt2(0) = 1
            Ln.Pt2(1) = I * 0.05
            ' Parity test: I=4 gives CInt(1.9)=2 and 4-4=0, so even; I=3 gives CInt(1.4)=1 and
            ' 3-2=1, so odd.
            If I - CInt(I / 2 - 0.1) * 2 = 0 Then
                Ln.Layer = "CylindricalAxi01"
            Else
                Ln.Layer = "CylindricalAxi02"
            End If
            Lst.Lines.Add(Ln)
        Next

        For I As Integer = 0 To 20
            ' Twenty-one vertical lines at x = 0 to 1 in steps of 0.05, each spanning y=0 to 0.7,
            ' with layers chosen by the same parity rule.
            Dim Ln As New Entity.Line()
            Ln.Pt1(0) = I * 0.05
            Ln.Pt1(1) = 0
            Ln.Pt2(0) = I * 0.05
            Ln.Pt2(1) = 0.7
            If I - CInt(I / 2 - 0.1) * 2 = 0 Then
                Ln.Layer = "CylindricalAxi03"
            Else
                Ln.Layer = "CylindricalAxi04"
            End If
            Lst.Lines.Add(Ln)
        Next

        'Pf
        With V
            Dim PLn As New Entity.Pline()
            For I As Integer = 0 To .Pf.Count - 1
                Dim Pt As New Entity.Point()
                ' P goes on x and bi_Li on y, the reverse of the grid columns; an empty set still
                ' adds a polyline with no points.
                Pt.Pt(0) = .Pf.P(I)
                Pt.Pt(1) = .Pf.bi_Li(I)
                PLn.Pts.Add(Pt)
            Next
            PLn.Layer = "ValidWidth01"
            Lst.PLines.Add(PLn)
        End With

        'Ps
        With V
            Dim PLn As New Entity.Pline()
            For I As Integer = 0 To .Ps.Count - 1
                Dim Pt As New Entity.Point()
                Pt.Pt(0) = .Ps.P(I)
                Pt.Pt(1) = .Ps.bi_Li(I)
                PLn.Pts.Add(Pt)
            Next
            PLn.Layer = "ValidWidth02"
            Lst.PLines.Add(PLn)
        End With

        '数据
        Dim Dat As New SystemData.Datas(Me.UserID)
        Call Dat.GetData()

        RW.Show()
        Dim DWG As New Entity.Drawing(CType(Nothing, Panel), Dat, True, True)
        Call DWG.DrawingEntity(Lst)
    End Sub
End Class
