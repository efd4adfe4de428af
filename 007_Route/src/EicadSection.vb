Imports System.IO
Imports Maths
Public Class EicadSection
    '线路横断面图形
    Public Shared Function GetData(ByVal FileName As String) As List(Of String)()
        If FileName = "" Or Not File.Exists(FileName) Then Return Nothing
        ' A failing read or conversion closes the file and returns Nothing, as the other readers
        ' do, so the caller reports the file as having no data.
        On Error GoTo ReadFailed

        Dim i As Integer
        Dim LeftBottomFx As Fx = Nothing
        Dim RightBottomFx As Fx = Nothing
        Dim LeftTopFx As Fx = Nothing

        Dim k As Integer, ss As String = ""
        ' Every column array starts with 1001 slots, one per section row, all indexed by the same
        ' counter k, and all grow together when full.
        Dim sx(1000) As String
        Dim LeftBottomW(1000) As String
        Dim LeftBottomH(1000) As String
        Dim LeftTopH(1000) As String
        Dim LeftTopW(1000) As String
        Dim LeftTopD(1000) As String
        Dim RightTopH(1000) As String
        Dim RightTopW(1000) As String
        Dim RightTopD(1000) As String
        Dim RightBottomW(1000) As String
        Dim Slope(1000) As String

        Dim s() As String
        FileOpen(1, FileName, OpenMode.Input)
        Do While Not EOF(1)
            ss = LineInput(1)
            ' Comment lines are skipped only before the first block; the block readers below
            ' consume the rest of the file.
            If Left(ss, 1) = "#" Then Continue Do

            s = Array.ApartString(ss, False)
            ' A first field starting with "!" or "N" selects the four-column form: the point count
            ' is on the next line and each point row gives x and three y values.
            If Left(s(0), 1) = "!" Or (Left(s(0), 1) = "N") Then
                ss = LineInput(1)
                s = Array.ApartString(ss, False)
                Dim Hpoint As Integer = CInt(s(0))
                If Hpoint > 0 Then
                    LeftBottomFx = New Fx : LeftTopFx = New Fx : RightBottomFx = New Fx
                    ' The three tables share the x column and are sized from the point count.
                    ReDim LeftBottomFx.Xi(Hpoint - 1) : ReDim LeftBottomFx.Yi(Hpoint - 1)
                    ReDim RightBottomFx.Xi(Hpoint - 1) : ReDim RightBottomFx.Yi(Hpoint - 1)
                    ReDim LeftTopFx.Xi(Hpoint - 1) : ReDim LeftTopFx.Yi(Hpoint - 1)

                    For i = 0 To Hpoint - 1
                        ss = LineInput(1) : s = Array.ApartString(ss, False)
                        LeftBottomFx.Xi(i) = CDbl(s(0)) : LeftBottomFx.Yi(i) = CDbl(s(1))
                        RightBottomFx.Xi(i) = CDbl(s(0)) : RightBottomFx.Yi(i) = CDbl(s(2))
                        LeftTopFx.Xi(i) = CDbl(s(0)) : LeftTopFx.Yi(i) = CDbl(s(3))
                    Next
                    ' This loop reads to end of file, so the outer loop ends after one block; rows
                    ' with fewer than ten fields are skipped; the slope, the
                    ' eleventh, may be left out.
                    Do While Not EOF(1)
                        ss = LineInput(1) : s = Array.ApartString(ss, False)
                        If s Is Nothing OrElse s.Length < 10 Then Continue Do
                        If k > UBound(sx) Then ReDim Preserve sx(2 * k + 1) : ReDim Preserve LeftTopW(2 * k + 1) : ReDim Preserve LeftTopH(2 * k + 1) : ReDim Preserve LeftTopD(2 * k + 1) : ReDim Preserve LeftBottomW(2 * k + 1) : ReDim Preserve LeftBottomH(2 * k + 1) : _
                            ReDim Preserve RightTopW(2 * k + 1) : ReDim Preserve RightTopH(2 * k + 1) : ReDim Preserve RightTopD(2 * k + 1) : ReDim Preserve RightBottomW(2 * k + 1) : ReDim Preserve Slope(2 * k + 1)

                        sx(k) = s(0) : LeftTopW(k) = s(1) : LeftTopH(k) = s(2) : LeftTopD(k) = s(3) : LeftBottomW(k) = s(4) : LeftBottomH(k) = s(5)
                        RightTopW(k) = s(6) : RightTopH(k) = s(7) : RightTopD(k) = s(8) : RightBottomW(k) = s(9) : If s.Length > 10 Then Slope(k) = s(10)
                        k = k + 1
                    Loop
                End If
            Else
                ' Here the line itself holds the point count and each point row gives only x and
                ' one y, so the right bottom and left top tables keep zeros in Yi.
                Dim Hpoint As Integer = CInt(s(0))
                If Hpoint > 0 Then
                    LeftBottomFx = New Fx : LeftTopFx = New Fx : RightBottomFx = New Fx
                    ReDim LeftBottomFx.Xi(Hpoint - 1) : ReDim LeftBottomFx.Yi(Hpoint - 1)
                    ReDim RightBottomFx.Xi(Hpoint - 1) : ReDim RightBottomFx.Yi(Hpoint - 1)
                    ReDim LeftTopFx.Xi(Hpoint - 1) : ReDim LeftTopFx.Yi(Hpoint - 1)

                    For i = 0 To Hpoint - 1
                        ss = LineInput(1) : s = Array.ApartString(ss, False)
                        LeftBottomFx.Xi(i) = CDbl(s(0)) : LeftBottomFx.Yi(i) = CDbl(s(1))
                    Next
                    Do While Not EOF(1)
                        ss = LineInput(1) : s = Array.ApartString(ss, False)
                        ' Rows with fewer than eight fields are skipped, the slope (ninth) may be left out;
                        ' LeftTopD is filled only in the other form.
                        If s Is Nothing OrElse s.Length < 8 Then Continue Do
                        If k > UBound(sx) Then ReDim Preserve sx(2 * k + 1) : ReDim Preserve LeftTopW(2 * k + 1) : ReDim Preserve LeftTopH(2 * k + 1) : ReDim Preserve LeftTopD(2 * k + 1) : ReDim Preserve LeftBottomW(2 * k + 1) : ReDim Preserve LeftBottomH(2 * k + 1) : _
                            ReDim Preserve RightTopW(2 * k + 1) : ReDim Preserve RightTopH(2 * k + 1) : ReDim Preserve RightTopD(2 * k + 1) : ReDim Preserve RightBottomW(2 * k + 1) : ReDim Preserve Slope(2 * k + 1)

                        sx(k) = s(0) : LeftTopW(k) = s(1) : LeftTopH(k) = s(2) : LeftBottomW(k) = s(3) : LeftBottomH(k) = s(4)
                        RightTopW(k) = s(5) : RightTopH(k) = s(6) : RightBottomW(k) = s(7) : If s.Length > 8 Then Slope(k) = s(8)
                        k = k + 1
                    Loop
                End If
            End If
        Loop

        Dim REC As List(Of String)() = Nothing
        If k > 0 Then
            ReDim Preserve sx(k - 1) : ReDim Preserve LeftTopW(k - 1) : ReDim Preserve LeftTopH(k - 1) : ReDim Preserve LeftTopD(k - 1) : ReDim Preserve LeftBottomW(k - 1) : ReDim Preserve LeftBottomH(k - 1)
            ReDim Preserve RightTopW(k - 1) : ReDim Preserve RightTopH(k - 1) : ReDim Preserve RightTopD(k - 1) : ReDim Preserve RightBottomW(k - 1) : ReDim Preserve Slope(k - 1)
            ReDim REC(k - 1)
            ' Only the first y of each table is used: H from the left bottom, B from the right
            ' bottom, D from the left top; without a table each stays 0.
            Dim H As Double = 0, B As Double = 0, D As Double = 0
            If LeftBottomFx IsNot Nothing Then H = LeftBottomFx.Yi(0)
            If RightBottomFx IsNot Nothing Then B = RightBottomFx.Yi(0)
            If LeftTopFx IsNot Nothing Then D = LeftTopFx.Yi(0)
            For i = 0 To k - 1
                REC(i) = New List(Of String)
                ' Each row holds 21 items in a fixed order: station, the marker "D", then D, B and
                ' H, then widths, heights and slope, with markers "B", "" and "L" at positions 8,
                ' 13 and 20 and H, B, D repeated before the last.
                REC(i).Add(sx(i)) : REC(i).Add("D") : REC(i).Add(D) : REC(i).Add(B) : REC(i).Add(H)
                REC(i).Add(LeftTopW(i)) : REC(i).Add(LeftTopH(i)) : REC(i).Add(LeftBottomW(i)) : REC(i).Add("B")
                REC(i).Add(LeftTopD(i)) : REC(i).Add(LeftBottomH(i)) : REC(i).Add(RightTopW(i)) : REC(i).Add(RightTopD(i)) : REC(i).Add("")
                REC(i).Add(RightTopH(i)) : REC(i).Add(RightBottomW(i)) : REC(i).Add(Slope(i))
                REC(i).Add(H) : REC(i).Add(B) : REC(i).Add(D)
                REC(i).Add("L")
            Next
        End If
        ' The file is closed only after all rows are built, so file number 1 stays taken until the
        ' result is returned.
        FileClose(1)
        Return REC
ReadFailed:
        FileClose(1)
        Return Nothing
    End Function


End Class
