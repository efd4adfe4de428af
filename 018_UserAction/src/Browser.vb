''' <summary>
''' Shows a web page, such as the passport page UpdateUserMsg builds from the server address.
''' </summary>
Public Class Browser
    Inherits System.Windows.Forms.Form
    Friend WithEvents WebBrowser1 As New WebBrowser

    Public Sub New(ByVal url As String)
        WebBrowser1.Dock = DockStyle.Fill
        Me.ClientSize = New Size(800, 600)
        Me.Controls.Add(WebBrowser1)
        WebBrowser1.Navigate(url)
    End Sub
End Class
