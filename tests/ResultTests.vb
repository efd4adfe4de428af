''' <summary>上部 tab 5 (003_ForceForm.ResultMain): the chosen beam's analysis results, listed and shown.</summary>
Public Class ResultTests

    ''' <summary>A stage result in the beam's 结果文件夹 is listed on tab 5 and shown in the right panel when clicked.</summary>
    <Fact>
    Public Sub ResultPageShowsStageDisplacement()
        Using Host As New Form With {.Tag = BeamTests.NewUserPath()}
            Dim Right As Panel = BeamTests.OpenModule(Host, CStr(Host.Tag))
            Dim Size As New DataIO.BeamSize(CStr(Host.Tag), SysFormTests.Find(Of ComboBox)(Host, "ComboBox1").Text, SysFormTests.Find(Of ComboBox)(Host, "ComboBox2").Text, False)
            ' Stage 1's dead-load displacements, written by the program's own writer (node 1 lifted 1.2345 mm).
            Dim Stage As New ForceIO.StageIO(Size, "1")
            IO.Directory.CreateDirectory(Stage.FilePath)
            Dim Node As New ElementForce.NodeDis With {.NodeID = 1, .Dis = {0, 0.0012345, 0}}
            Stage.WriteDeadSumLoad(New ElementForce.ForceDead With {.LoadType = "Self", .NodesDis = New List(Of ElementForce.NodeDis) From {Node}})
            BeamTests.ShowTab(Host, "TabPage5")
            BeamTests.ClickNode(Host, "SelfDisp.txt", MouseButtons.Left)
            Assert.Contains("1.235", Right.Controls.OfType(Of RichTextBox)().Single().Text)
        End Using
    End Sub
End Class
