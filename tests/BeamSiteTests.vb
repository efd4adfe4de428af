''' <summary>上部, page 3, 力筋定位图 (箱梁定位): the beam's siting as the user saves and reopens it.</summary>
Public Class BeamSiteTests

    ''' <summary>保存 writes the siting file (DataIO.BeamSite); reopening the page reads the start pier and road side back.</summary>
    <Fact>
    Public Sub SiteSavedAndReadBackOnReopening()
        Using Host As New Form
            BeamTests.OpenModule(Host, BeamTests.NewUserPath())
            BeamTests.ShowTab(Host, "TabPage3")
            SysFormTests.Find(Of Button)(Host, "力筋定位图").PerformClick()
            SysFormTests.Find(Of ComboBox)(Host, "ComboBoxBeam").SelectedIndex = 1
            SysFormTests.Find(Of TextBox)(Host, "TStartPierID").Text = "P3"
            SysFormTests.Find(Of Button)(Host, "ButtonSV").PerformClick()
            SysFormTests.Find(Of Button)(Host, "ButtonClose").PerformClick()
            SysFormTests.Find(Of Button)(Host, "力筋定位图").PerformClick()
            Assert.Equal({"P3", "线路右侧"}, {SysFormTests.Find(Of TextBox)(Host, "TStartPierID").Text, SysFormTests.Find(Of ComboBox)(Host, "ComboBoxBeam").Text})
        End Using
    End Sub

    ''' <summary>A beam sited as 箱梁定位 first offers it (线路左侧, no route picked) passes the siting check that the plan view runs.</summary>
    <Fact>
    Public Sub DefaultSitePassesCheck()
        Dim Size As New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False) With {.DataID = "0", .BeamLength = "30", .LeftGap = 0.05, .RightGap = 0.05}
        Size.GetData()
        Dim Site As New DataIO.BeamSite(Size)
        Site.Input()
        Using BeamPageTests.ModalCloser()
            Assert.True(Site.GetData(Size, Site.RouteData, Nothing))
        End Using
    End Sub

End Class
