''' <summary>上部 drawing pages: settings the user picks reach the page as picked.</summary>
Public Class BeamDrawingPageTests

    ''' <summary>Raises a control's protected event method, as the mouse does.</summary>
    Shared Sub Raise(Target As Control, Method As String, Args As EventArgs)
        GetType(Control).GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    ''' <summary>力筋图: the 上/下/塔 list writes back the items checked, and on reopening shows only those its box names.</summary>
    <Fact>
    Public Sub PrestressPartListWritesCheckedItems()
        Using Host As New Form
            Dim Page As New Beam.绘预应力图(New DataIO.BeamSize(BeamTests.NewUserPath(), "G1", "B1", False), SysFormTests.Pane(Host), SysFormTests.Pane(Host))
            Dim Box = SysFormTests.Find(Of TextBox)(Page, "TextBoxS1")
            Dim List = SysFormTests.Find(Of CheckedListBox)(Page, "CheckedListBox1")
            Dim Click As New MouseEventArgs(MouseButtons.Left, 1, 2, 2, 0)
            Raise(Box, "OnMouseClick", Click)
            List.SetItemChecked(2, True)
            Raise(List, "OnMouseLeave", EventArgs.Empty)
            Dim Picked As String = Box.Text
            Box.Text = "下"
            Raise(Box, "OnMouseClick", Click)
            Raise(List, "OnMouseLeave", EventArgs.Empty)
            Assert.Equal({"塔", "下"}, {Picked, Box.Text})
        End Using
    End Sub

End Class
