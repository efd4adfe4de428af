Imports System.IO
Imports Maths

Public Class EicadSQX
    Friend Shared Function GetData(ByVal FileName As String) As List(Of String)()
        If FileName = "" Or Not File.Exists(FileName) Then Return Nothing

        On Error Resume Next
        ' Starts with room for 10001 rows and grows when full; the ReDim after the loop trims it
        ' to the count read.
        Dim SQX(10000) As List(Of String)
        Dim k As Integer, ss As String = ""

        Dim s() As String
        FileOpen(1, FileName, OpenMode.Input)
        Do While Not EOF(1)
            ss = LineInput(1)
            s = Array.ApartString(ss, False)
            ' Lines with fewer than two fields or a first field starting with "@" are skipped and
            ' take no number.
            If s Is Nothing OrElse UBound(s) < 1 OrElse Left(s(0), 1) = "@" Then Continue Do
            If k > UBound(SQX) Then ReDim Preserve SQX(UBound(SQX) * 2 + 1)
            SQX(k) = New List(Of String)
            SQX(k).Add(k + 1) : SQX(k).Add(s(0)) : SQX(k).Add(s(1))
            ' A missing third field is stored as 0, so every row has four items: running number,
            ' s(0), s(1) and the third value.
            If UBound(s) < 2 Then
                SQX(k).Add(0)
            Else
                SQX(k).Add(s(2))
            End If
            k = k + 1
        Loop

        ' With no rows read the result is Nothing rather than an empty array.
        If k > 0 Then
            ReDim Preserve SQX(k - 1)
        Else
            SQX = Nothing
        End If

        FileClose(1)
        Return SQX
    End Function
End Class
