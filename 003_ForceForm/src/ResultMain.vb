''' <summary>
''' The result page (tab 5) of the beam module: keeps its info panel and list, the button, drawing
''' and message panels, and the beam chosen last.
''' </summary>
Public Class ResultMain
    Dim _InfoPanel As Panel
    Dim _InfoCombo As ComboBox
    Dim _BtnPanel As FormSet.SetButtonPanel
    Dim _DrawPanel As Panel
    Dim _MsgPanel As Panel
    Dim _MsgPanel2 As Panel

    Public Sub New(ByVal InfoPanel As Panel, ByVal InfoCombo As ComboBox, ByVal BtnPanel As FormSet.SetButtonPanel,
                   ByVal DrawPanel As Panel, ByVal MsgPanel As Panel, ByVal MsgPanel2 As Panel)
        _InfoPanel = InfoPanel
        _InfoCombo = InfoCombo
        _BtnPanel = BtnPanel
        _DrawPanel = DrawPanel
        _MsgPanel = MsgPanel
        _MsgPanel2 = MsgPanel2
    End Sub

    Public Property Size As DataIO.BeamSize
End Class
