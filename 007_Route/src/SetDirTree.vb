Imports System.Windows.Forms

''' <summary>
''' Supplies the route-specific paths and tree captions that the FormSet.SetDirTree base uses to
''' build the project tree and the scheme tree.
''' </summary>
Public Class SetDirTree
    Inherits FormSet.SetDirTree

    ''' <summary>
    ''' All five arguments pass unchanged to the base constructor.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal RailWay As Boolean, ByVal PanelA As Panel, ByVal ItemComboBox As ComboBox, ByVal RouteComboBox As ComboBox)
        MyBase.New(UserID, RailWay, PanelA, ItemComboBox, RouteComboBox)
    End Sub

    Public Overrides ReadOnly Property DirPath() As String
        Get
            ' The project directory path depends on the user and on whether the tool is in
            ' road or railway mode.
            Return DataIO.RouteMain.GetItemPath(UserID, RailWay)
        End Get
    End Property

    Public Overrides ReadOnly Property FilePath(ByVal BeamDir As String) As String
        Get
            ' The path is built from the base-class UserID, MyDir and RailWay values.
            Return DataIO.RouteMain.GetRoutePath(UserID, MyDir, RailWay)
        End Get
    End Property

    Public Overrides ReadOnly Property DirTreeText() As String
        Get
            ' Caption of the project tree.
            Return "工程树"
        End Get
    End Property

    Public Overrides ReadOnly Property FileTreeText() As String
        Get
            ' Caption of the scheme tree.
            Return "方案树"
        End Get
    End Property


End Class
