Imports Xunit

''' <summary>设计资料 (029_SysForm): the settings pages save what the user typed, for SystemData to read back.</summary>
Public Class SysFormTests

    Shared Function NewUserPath() As String
        Dim UP As String = IO.Path.Combine(IO.Path.GetTempPath(), "brm-user-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "System", "Params"))
        IO.Directory.CreateDirectory(IO.Path.Combine(UP, "System", "Data", "Prestresstypes"))
        Return UP
    End Function

    Shared Function Find(Of T As Control)(Parent As Control, Name As String) As T
        Return CType(Parent.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>J10: the CAD style page writes CADStyle.txt through SetDWG, and SetDWG reads the typed value back.</summary>
    <Fact>
    Public Sub CadStylePageSavesArrowSize()
        Dim UP As String = NewUserPath()
        Using Host As New Form
            Host.Show()
            Dim Page As New SysForm.系统变量设置(UP, False, New Panel With {.Parent = Host})
            Find(Of ComboBox)(Page, "ArrowSize").Text = "2.5"
            Find(Of Button)(Page, "ButtonSave").PerformClick()
        End Using
        Dim Back As New SystemData.SetDWG(UP)
        Back.Input()
        Assert.Equal(2.5, Back.ArrowSize, 9)
    End Sub

End Class
