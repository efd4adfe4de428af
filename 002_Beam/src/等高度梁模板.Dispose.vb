Imports Entity
Imports DataIO
Imports Maths
Imports FormSet
Imports BeamData

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 等高度梁模板
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base Form still disposes its own controls and handle even
        ' if disposing the component container throws. Without the Finally, an error there would
        ' skip the base cleanup.
        Try
            ' disposing is True only on an explicit Dispose call, not from a finalizer, so managed
            ' objects such as the container are touched only then. The Nothing check covers a form
            ' that never received a container.
            If disposing AndAlso _components IsNot Nothing Then
                ' One call releases every component registered in the container, rather than each
                ' being disposed separately.
                _components.Dispose()
            End If
        Finally
            ' Always runs and passes the same flag on, so the base Form decides what to release on
            ' the same terms as the branch above.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _components As System.ComponentModel.IContainer

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

    ''' <summary>
    ''' In a class body, Dim declares a Private field, so msg has the same reach as CurrentBeamSize.
    ''' </summary>
    Dim msg As FormSet.ShowMsg
    ''' <summary>
    ''' A Boolean field defaults to False, so any code path that never sets FromSave behaves as
    ''' False.
    ''' </summary>
    Friend FromSave As Boolean

End Class
