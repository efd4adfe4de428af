Option Explicit On

Imports System.IO
Imports Maths
Public Class EicadDMX
    '线路调能点横断面图形
    Friend Shared Function GetData(ByVal FileName As String) As List(Of String)()
        ' Returns Nothing for an empty name or a missing file, so callers must check the result
        ' before indexing it.
        If FileName = "" Or Not File.Exists(FileName) Then Return Nothing

        On Error Resume Next

        Dim s1() As String
        Dim TopPo(20000) As List(Of String)
        Dim k As Integer, ss As String = ""

        ' File number 1 is fixed here, as in the other readers, so no other reader may run while
        ' this file is open.
        FileOpen(1, FileName, OpenMode.Input)
        Do While Not EOF(1)
            ss = LineInput(1)
            s1 = Array.ApartString(ss, False)
            ' Lines with fewer than two fields, a first field starting with "#", or an empty
            ' second field are skipped and take no number.
            If s1 Is Nothing OrElse UBound(s1) < 1 OrElse (Left(s1(0), 1) = "#" Or s1(1) = "") Then Continue Do
            If k > UBound(TopPo) Then ReDim Preserve TopPo(UBound(TopPo) * 2 + 1)
            TopPo(k) = New List(Of String)
            ' Each row holds a 1-based running number followed by the first two fields as text.
            TopPo(k).Add(k + 1)
            TopPo(k).Add(s1(0))
            TopPo(k).Add(s1(1))
            k = k + 1
        Loop

        ' Trims the slots to the rows read; with none, Nothing is returned instead of an
        ' empty array.
        If k > 0 Then
            ReDim Preserve TopPo(k - 1)
        Else
            TopPo = Nothing
        End If

        FileClose(1)
        Return TopPo
    End Function
End Class
