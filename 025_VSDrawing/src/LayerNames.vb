''' <summary>
''' Layer names that GetColor and GetPenWideth tell apart: centre lines, the wide ms_RDP layer,
''' frame, text underline, name text and hatch. Any other layer draws blue with the first pen.
''' </summary>
Partial Public Class Main
    Private Const ms_Center As String = "Center"
    Private Const ms_RDP As String = "RDP"
    Private Const ms_Ramka As String = "Ramka"
    Private Const ms_TEXT_Line As String = "TEXT_Line"
    Private Const ms_TEXT_Name As String = "TEXT_Name"
    Private Const ms_Hatch As String = "Hatch"
End Class
