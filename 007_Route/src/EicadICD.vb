Option Explicit On

Imports Maths
Imports System.IO

Public Class EicadICD
    Friend Shared Sub GetData(ByVal FileName As String, ByRef REC As List(Of String), ByRef TopPoint As System.Collections.Generic.List(Of String)())
        ' Both outputs start as Nothing so an early exit leaves no data from an earlier call.
        REC = Nothing : TopPoint = Nothing
        If FileName = "" Or Not File.Exists(FileName) Then Exit Sub

        On Error Resume Next
        ' Room for 10001 elements to start, grown when full; the ReDim after the loop trims the
        ' array to the count read.
        REC = New List(Of String) : TopPoint = New Collections.Generic.List(Of String)(10000) {}

        Dim Tx As Double, s() As String
        Dim aa As String = "", R As Double, Clockwise As Boolean, L As Double, H As Double

        FileOpen(1, FileName, OpenMode.Input)
        'ICD,Ver, ,
        aa = LineInput(1) : REC.Add(aa)
        ' The first line goes into REC unchanged, then the second line adds s(1), s(0) and the
        ' converted angle, in that order.
        aa = LineInput(1) : s = Array.ApartString(aa, False)
        ' 2*Atan(1) is π/2 and 4*Atan(1) is π, so s(2) in radians becomes degrees measured from a
        ' quarter turn: 0.5236 gives (1.5708 − 0.5236) × 57.2958 ≈ 60.
        R = s(2) : R = (2 * Math.Atan(1) - R) * 180 / (4 * Math.Atan(1))
        REC.Add(s(1)) : REC.Add(s(0)) : REC.Add(R)

        Dim t As Integer = 0
        Do While Not EOF(1)
            aa = LineInput(1)
            s = Array.ApartString(aa, False)
            ' Resetting Tx means blank or one-field lines, and lines whose type matches no case,
            ' fail the 0.1 test below.
            Tx = 0
            Err.Clear()
            If s IsNot Nothing AndAlso s.Length > 1 Then ParseElement(s, L, H, Tx, Clockwise)
            If Err.Number <> 0 Then Tx = 0
            ' Only elements with Tx above 0.1 become rows: running number, L, H, Tx, then 1 for
            ' clockwise or 0.
            If Tx > 0.1 Then
                If t > UBound(TopPoint) Then ReDim Preserve TopPoint(UBound(TopPoint) * 2 + 1)
                TopPoint(t) = New List(Of String)
                TopPoint(t).Add(t + 1)
                TopPoint(t).Add(L)
                TopPoint(t).Add(H)
                TopPoint(t).Add(Tx)
                If Clockwise Then
                    TopPoint(t).Add(1)
                Else
                    TopPoint(t).Add(0)
                End If
                t = t + 1
            End If
        Loop

        If t > 0 Then
            ReDim Preserve TopPoint(t - 1)
        Else
            TopPoint = Nothing
        End If

        FileClose(1)
    End Sub

    Private Shared Sub ParseElement(ByVal s() As String, ByRef L As Double, ByRef H As Double, ByRef Tx As Double, ByRef Clockwise As Boolean)
        '  s,L,H,R,Clockwise
        Dim j As Int16, Index As Short = CShort(s(0))
        Dim R As Double
        Dim Radius As Double
        Select Case Index
            Case 1
                L = 999999
                H = 999999
                ' Type 1 takes only a length from s(1), and j = −1 makes the final check set
                ' Clockwise to True for it despite the assignment here.
                Tx = CDbl(s(1)) '直线
                Clockwise = False
                j = -1
            Case 2
                L = CDbl(s(1))
                H = L    '圆弧
                Tx = CDbl(s(2))
                j = CShort(s(3))
            Case 3
                R = CDbl(s(1))
                Radius = CDbl(s(2))
                L = 999999
                H = Radius
                ' With R = 300 and Radius = 1000, Tx = 90000 / 1000 = 90.
                Tx = R ^ 2 / Radius
                j = CShort(s(3))
            Case 4
                R = CDbl(s(1))
                Radius = CDbl(s(2))
                L = Radius
                H = 999999
                Tx = R ^ 2 / Radius
                j = CShort(s(3))
            Case 5
                R = CDbl(s(1))
                L = CDbl(s(2))
                H = CDbl(s(3))
                ' With R = 200, L = 500 and H = 400, Tx = 40000/400 − 40000/500 = 100 − 80 = 20.
                Tx = R ^ 2 / H - R ^ 2 / L '横缓
                j = CShort(s(4))
            Case 6
                R = CDbl(s(1))
                L = CDbl(s(2))
                H = CDbl(s(3))
                Tx = R ^ 2 / L - R ^ 2 / H  '横卵缓
                j = CShort(s(4))
        End Select
        ' FormatNumber rounds to four decimals and the text is converted back to Double.
        Tx = FormatNumber(Tx, 4)
        Clockwise = False
        If j < 0 Then Clockwise = True
    End Sub
End Class
