Imports Maths
Public Class WeiDiZDM
    ''' <summary>
    ''' Reads a distance marker table. The first line is skipped, and the first field of the second
    ''' line gives the row count n. When n is 0, the file is closed and Nothing is returned.
    ''' </summary>
    Friend Shared Function GetZDM(fString As String) As List(Of String)()
        If fString = "" Or Not IO.File.Exists(fString) Then Return Nothing

        On Error Resume Next
        Dim s As String = ""
        FileOpen(1, fString, OpenMode.Input)

        s = LineInput(1)
        s = LineInput(1)


        Dim arr() As String
        arr = Maths.Array.ApartString(s, False)
        Dim n As Integer = arr(0)
        If n.Equals(0) Then
            FileClose(1)
            Return Nothing
        End If

        Dim NList As List(Of String)() = New List(Of String)(n - 1) {}
        Dim Nm1 As Integer
        ' Up to n more lines are read, stopping at end of file, and lines with fewer than three
        ' fields are dropped. Kept rows are numbered in sequence, not by line position: if the
        ' second of three lines is short, the rows are numbered 1 and 2. Each row is that number
        ' followed by the first three fields.
        For I As Integer = 0 To CInt(n - 1)

            If EOF(1) Then Exit For
            s = LineInput(1)
            arr = Maths.Array.ApartString(s, False)
            If arr IsNot Nothing Then
                If arr.Length >= 3 Then
                    NList(Nm1) = New List(Of String)
                    NList(Nm1).Add(CStr(Nm1 + 1))
                    NList(Nm1).Add(arr(0))
                    NList(Nm1).Add(arr(1))
                    NList(Nm1).Add(arr(2))
                    Nm1 = Nm1 + 1
                End If
            End If
        Next
        FileClose(1)

        If Nm1 > 0 Then
            ReDim Preserve NList(Nm1 - 1)
        Else
            NList = Nothing
        End If


        Return NList
    End Function


End Class
