Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class 承台尺寸
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally guarantees that the base Form cleanup still runs even if disposing the
        ' component container throws, so the window handle and the child controls are always
        ' released.
        Try
            ' Managed components are released only when disposing is True, which is an explicit
            ' Dispose call; on the finalizer path other managed objects may already be finalized,
            ' so they are left alone. The Nothing check covers a form whose container was never
            ' created.
            If disposing AndAlso _components IsNot Nothing Then
                ' Disposing the container also disposes every component that was added to it.
                ' Controls placed on the form are released by the base class instead.
                _components.Dispose()
            End If
        Finally
            ' This runs after the container cleanup whatever its outcome; without it the form's
            ' handle and controls would stay undisposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' This field is Private and not WithEvents, so no Handles clause can bind to it and only code
    ''' in this class, across all its partial parts, can see it. It holds Nothing until it is
    ''' assigned, so any code that reads it must run after it is set.
    ''' </summary>
    Private _pierMain As DataIO.PierMain

End Class
