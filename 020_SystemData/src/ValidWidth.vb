Public Class ValidWidth
    Public Pf As GraphTable
    Public Ps As GraphTable
    Private Values1() As Double
    Private Values2() As Double
    Private Values3() As Double
    Private Values4() As Double
    Private Values5() As Double
    Private Values6() As Double
    Public UserID As String
    ''' <summary>
    ''' Only the user ID is stored here; the tables stay empty until Input, NewPf or NewPs fills
    ''' them.
    ''' </summary>
    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub

    Sub NewPs()
       
        Ps = GetTablePs()
    End Sub
    Sub NewPf()
        
        Pf = GetTablePf()
    End Sub
    ''' <summary>
    ''' Each user gets a separate file, named by the user ID with Left.Dat appended, and Input and
    ''' Write both use it.
    ''' </summary>
    Public ReadOnly Property DataIndex As String
        Get
            Return UserID & "Left.Dat"
        End Get
    End Property

    ''' <summary>
    ''' Errors are ignored from here on, so a read that fails partway leaves later values at zero or
    ''' unset, and the zero-count checks at the end then load the defaults.
    ''' </summary>
    Sub Input()
        On Error Resume Next
        FileOpen(2, DataIndex, OpenMode.Binary)
        ' Reading starts at the first byte: Pf's count and its ratio/coefficient pairs come first,
        ' then the same for Ps.
        Seek(2, 1)
        Pf = New GraphTable()
        FileGetObject(2, Pf.Count)
        If (Pf.Count > 0) Then
            ReDim Pf.bi_Li(Pf.Count - 1)
            ReDim Pf.P(Pf.Count - 1)
            For I = 0 To Pf.Count - 1
                FileGetObject(2, Pf.bi_Li(I))
                FileGetObject(2, Pf.P(I))
            Next
        End If

        Ps = New GraphTable()
        FileGetObject(2, Ps.Count)
        If (Ps.Count > 0) Then
            ReDim Ps.bi_Li(Ps.Count - 1)
            ReDim Ps.P(Ps.Count - 1)
            For I = 0 To Ps.Count - 1
                FileGetObject(2, Ps.bi_Li(I))
                FileGetObject(2, Ps.P(I))
            Next
        End If
        FileClose(2)

        ' A zero count, as from an empty file, swaps in the built-in table so lookups have points
        ' to work with.
        If Pf.Count = 0 Then
            NewPf()
        End If
        If Ps.Count = 0 Then
            NewPs()
        End If
    End Sub
    ''' <summary>
    ''' This writes the same layout Input reads, so the order of counts and pairs here must match it
    ''' exactly.
    ''' </summary>
    Sub Write()
        On Error Resume Next
        FileOpen(3, DataIndex, OpenMode.Binary)
        FilePutObject(3, Pf.Count)
        If (Pf.Count > 0) Then
            For I = 0 To Pf.Count - 1
                FilePutObject(3, Pf.bi_Li(I))
                FilePutObject(3, Pf.P(I))
            Next
        End If

        FilePutObject(3, Ps.Count)
        If (Ps.Count > 0) Then

            For I = 0 To Ps.Count - 1
                FilePutObject(3, Ps.bi_Li(I))
                FilePutObject(3, Ps.P(I))
            Next
        End If
        FileClose(3)
    End Sub
    ''' <summary>
    ''' The default Pf table has 21 points, with ratios rising from 0.05 to 0.7 while coefficients
    ''' fall from 1 to 0.247. Count must equal the array length, because Write loops on Count and
    ''' GetMidValue on UBound.
    ''' </summary>
    Function GetTablePf() As GraphTable
        GetTablePf = New GraphTable()
        With GetTablePf
            .Count = 21
            ReDim .bi_Li(20)
            ReDim .P(20)
            .bi_Li(0) = 0.05 : .P(0) = 1
            .bi_Li(1) = 0.08 : .P(1) = 0.95
            .bi_Li(2) = 0.108 : .P(2) = 0.9
            .bi_Li(3) = 0.137 : .P(3) = 0.85
            .bi_Li(4) = 0.165 : .P(4) = 0.8
            .bi_Li(5) = 0.19 : .P(5) = 0.75
            .bi_Li(6) = 0.215 : .P(6) = 0.7
            .bi_Li(7) = 0.24 : .P(7) = 0.65
            .bi_Li(8) = 0.267 : .P(8) = 0.6
            .bi_Li(9) = 0.299 : .P(9) = 0.55

            .bi_Li(10) = 0.339 : .P(10) = 0.5
            .bi_Li(11) = 0.378 : .P(11) = 0.45

            .bi_Li(12) = 0.4 : .P(12) = 0.425
            .bi_Li(13) = 0.423 : .P(13) = 0.4
            .bi_Li(14) = 0.45 : .P(14) = 0.37
            .bi_Li(15) = 0.473 : .P(15) = 0.35
            .bi_Li(16) = 0.5 : .P(16) = 0.333
            .bi_Li(17) = 0.55 : .P(17) = 0.308
            .bi_Li(18) = 0.6 : .P(18) = 0.288
            .bi_Li(19) = 0.65 : .P(19) = 0.268
            .bi_Li(20) = 0.7 : .P(20) = 0.247

        End With
    End Function
    ''' <summary>
    ''' The default Ps table has 25 points over the same 0.05 to 0.7 range and falls faster than Pf:
    ''' at ratio 0.3 it gives 0.331, while Pf gives about 0.549.
    ''' </summary>
    Function GetTablePs() As GraphTable
        GetTablePs = New GraphTable()
        With GetTablePs
            .Count = 25
            ReDim .bi_Li(24)
            ReDim .P(24)
            .bi_Li(0) = 0.05 : .P(0) = 1.0
            .bi_Li(1) = 0.052 : .P(1) = 0.95
            .bi_Li(2) = 0.058 : .P(2) = 0.9
            .bi_Li(3) = 0.066 : .P(3) = 0.85
            .bi_Li(4) = 0.076 : .P(4) = 0.8
            .bi_Li(5) = 0.088 : .P(5) = 0.75
            .bi_Li(6) = 0.102 : .P(6) = 0.7
            .bi_Li(7) = 0.119 : .P(7) = 0.65
            .bi_Li(8) = 0.137 : .P(8) = 0.6
            .bi_Li(9) = 0.155 : .P(9) = 0.55

            .bi_Li(10) = 0.178 : .P(10) = 0.5
            .bi_Li(11) = 0.205 : .P(11) = 0.45
            .bi_Li(12) = 0.243 : .P(12) = 0.4
            .bi_Li(13) = 0.282 : .P(13) = 0.35
            .bi_Li(14) = 0.3 : .P(14) = 0.331
            .bi_Li(15) = 0.336 : .P(15) = 0.3
            .bi_Li(16) = 0.35 : .P(16) = 0.29
            .bi_Li(17) = 0.4 : .P(17) = 0.254
            .bi_Li(18) = 0.406 : .P(18) = 0.25
            .bi_Li(19) = 0.45 : .P(19) = 0.226
            .bi_Li(20) = 0.5 : .P(20) = 0.202
            .bi_Li(21) = 0.55 : .P(21) = 0.185
            .bi_Li(22) = 0.6 : .P(22) = 0.171
            .bi_Li(23) = 0.65 : .P(23) = 0.159
            .bi_Li(24) = 0.7 : .P(24) = 0.148
        End With

    End Function
End Class
''' <summary>
''' This point list is read by linear interpolation; bi_Li holds the ratios in ascending order and P
''' holds the coefficient at the same index.
''' </summary>
Public Structure GraphTable

    Dim Count As Integer
    Dim bi_Li() As Double
    Dim P() As Double

    ''' <summary>
    ''' Inputs at or below the first ratio return P(0), and inputs at or above the last return the
    ''' final P, so results are clamped to the table ends.
    ''' </summary>
    Public Function GetMidValue(ByVal BiLi As Double) As Double
        If BiLi <= bi_Li(0) Then
            GetMidValue = P(0)
            Exit Function
        End If

        If BiLi >= bi_Li(UBound(bi_Li)) Then
            GetMidValue = P(UBound(bi_Li))
            Exit Function
        End If

        ' The loop finds the first segment containing BiLi and interpolates; for Pf with BiLi
        ' 0.065, segment 0.05 to 0.08 gives 1 + (-0.05 / 0.03) × 0.015 = 0.975.
        Dim Li1, Li2 As Double
        For I = 0 To UBound(bi_Li) - 1
            Li1 = bi_Li(I)
            Li2 = bi_Li(I + 1)
            If BiLi >= Li1 And BiLi <= Li2 Then
                ' The added 1E-20 keeps the division finite when two neighbouring ratios are
                ' equal.
                GetMidValue = P(I) + ((P(I + 1) - P(I)) / (Li2 - Li1 + 1E-20)) * (BiLi - Li1)
                Exit For
            End If
        Next


    End Function

End Structure
