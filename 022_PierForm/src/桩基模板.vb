Imports FormSet

Public Class 桩基模板

    ''' <summary>
    ''' Only builds the controls declared in the designer partial class.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

    End Sub

End Class
