''' <summary>
''' Holds the pad settings of one pier. Input fills the fields from the pier's .Pad file, Write
''' saves them back in the same field order, and Pads keeps the combined A and B rows that GetPads
''' builds after a read.
''' </summary>
Public Class Pad
    Public ConcreteID As SystemData.ConcreteID
    Public PadHeightType As PadHeightTypeID
    ''' <summary>
    ''' Sets the stored layout. At 0 no pad rows are kept in the file, any positive value keeps row
    ''' A, and only exactly 2 also keeps row B.
    ''' </summary>
    Public PadColumnCount As Integer
    Public PadMirror As Boolean             ' for one side left and right (one column data), but two for two column
    Public PadMinHeight As Double
    Public TopDH As Double
    Public PadDataA As List(Of PadData)
    Public PadDataB As List(Of PadData)
    ''' <summary>
    ''' Set only at the end of Input as a new list from GetPads, so adding or removing pads in
    ''' PadDataA or PadDataB afterwards does not change it until GetPads is run again.
    ''' </summary>
    Public Pads As List(Of PadData)
    Private Pier As PierMain
    Public Sub New(ByVal PierMain As PierMain)
        Pier = PierMain
    End Sub
    Public ReadOnly Property FileName As String
        Get
            ' Uses the pier's data folder and file ID with the .Pad extension, so each pier has
            ' its own pad file beside the .SB side wall file.
            Return Pier.GetDataPath + "\" + Pier.FileID + ".Pad"
        End Get
    End Property
    Public Sub Input()
        Dim N As Integer
        Dim I, PadIdx, PadIdy As Integer
        Dim PD As PadData
        Dim pb As Boolean
#If Not c1 Then
        ' When the file is missing, every field keeps its current value and Pads is not rebuilt.
        pb = System.IO.File.Exists(FileName)
        If Not pb Then
            Exit Sub
        End If
        ' From here any failing read is skipped and the next statement runs, so a short or damaged
        ' file leaves some fields partly filled instead of raising an exception.
        On Error Resume Next
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        ' The read order must match Write exactly: column count, mirror flag, then for each stored
        ' row a count followed by six values per pad, then height type, minimum height, TopDH and
        ' concrete ID.
        FileGetObject(1, PadColumnCount)
        FileGetObject(1, PadMirror)
        If PadColumnCount > 0 Then
            FileGetObject(1, N)
            ' A count of zero leaves PadDataA as it was before the read.
            If N > 0 Then
                PadDataA = New List(Of PadData)
                For I = 0 To N - 1
                    PD = New PadData
                    FileGetObject(1, PD.WidthX)
                    FileGetObject(1, PD.LengthZ)
                    FileGetObject(1, PD.HeightY)
                    FileGetObject(1, PD.Zi)
                    FileGetObject(1, PD.SupportType)
                    FileGetObject(1, PD.SupportID)
                    PadDataA.Add(PD)
                Next
            End If
            ' Row B is present in the file only when PadColumnCount is exactly 2, so a value of 1
            ' or 3 reads just row A.
            If PadColumnCount = 2 Then
                FileGetObject(1, N)
                If N > 0 Then
                    PadDataB = New List(Of PadData)
                    For I = 0 To N - 1
                        PD = New PadData
                        FileGetObject(1, PD.WidthX)
                        FileGetObject(1, PD.LengthZ)
                        FileGetObject(1, PD.HeightY)
                        FileGetObject(1, PD.Zi)
                        FileGetObject(1, PD.SupportType)
                        FileGetObject(1, PD.SupportID)
                        PadDataB.Add(PD)
                    Next
                End If
            End If
        End If
        FileGetObject(1, PadHeightType)
        FileGetObject(1, PadMinHeight)
        FileGetObject(1, TopDH)
        FileGetObject(1, ConcreteID)
        ' A stored zero, or a read that left the value at zero, becomes 0.2.
        If PadMinHeight = 0 Then
            PadMinHeight = 0.2
        End If
        FileClose(1)
        ' Runs after the file is closed, once both rows are read.
        Pads = GetPads(PadDataA, PadDataB)
#End If
    End Sub
    Public Sub Write()
#If Not c1 Then
        Dim I, II As Integer
        Dim PD As PadData
        On Error Resume Next
        II = 0
        FileOpen(2, FileName, OpenMode.Binary)
        FilePutObject(2, PadColumnCount)
        FilePutObject(2, PadMirror)
        If PadColumnCount > 0 Then
            If PadDataA IsNot Nothing Then
                FilePutObject(2, PadDataA.Count)
                If PadDataA.Count > 0 Then
                    For I = 0 To PadDataA.Count - 1
                        PD = PadDataA(I)
                        FilePutObject(2, PD.WidthX)
                        FilePutObject(2, PD.LengthZ)
                        FilePutObject(2, PD.HeightY)
                        FilePutObject(2, PD.Zi)
                        FilePutObject(2, PD.SupportType)
                        FilePutObject(2, PD.SupportID)
                    Next
                End If
            Else
                FilePutObject(2, 0)
            End If
            ' Uses the same exactly-2 test as Input, so the two methods agree on when row B is
            ' stored.
            If PadColumnCount = 2 Then
                If PadDataB IsNot Nothing Then
                    FilePutObject(2, PadDataB.Count)
                    If PadDataB.Count > 0 Then
                        For I = 0 To PadDataB.Count - 1
                            PD = PadDataB(I)
                            FilePutObject(2, PD.WidthX)
                            FilePutObject(2, PD.LengthZ)
                            FilePutObject(2, PD.HeightY)
                            FilePutObject(2, PD.Zi)
                            FilePutObject(2, PD.SupportType)
                            FilePutObject(2, PD.SupportID)
                        Next
                    End If
                Else
                    FilePutObject(2, 0)
                End If
            End If
        End If
        ' These four trailing values are written even when PadColumnCount is 0, right after the
        ' mirror flag.
        FilePutObject(2, PadHeightType)
        FilePutObject(2, PadMinHeight)
        FilePutObject(2, TopDH)
        FilePutObject(2, ConcreteID)
        FileClose(2)
#End If
    End Sub
    ''' <summary>
    ''' Concatenates row A and then row B into a new list, each in stored order. A Nothing or empty
    ''' argument is skipped, so two empty inputs give an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetPads(ByVal PadDataA As List(Of PadData), ByVal PadDataB As List(Of PadData))
#If Not c1 Then
        Dim Pa As List(Of PadData)
        Dim I, N, NB As Integer
        Dim pb As Boolean
        GetPads = Nothing
        Pa = New List(Of PadData)
        If PadDataA IsNot Nothing AndAlso PadDataA.Count > 0 Then
            pb = True
            If pb Then
                N = PadDataA.Count - 1
                For I = 0 To N
                    Pa.Add(PadDataA(I))
                Next
            End If
        End If
        If PadDataB Is Nothing OrElse PadDataB.Count <= 0 Then
            pb = False
        Else
            pb = True
        End If
        If pb Then
            NB = PadDataB.Count - 1
            For I = 0 To NB
                Pa.Add(PadDataB(I))
            Next
        End If
        Return Pa
#End If
    End Function
    ''' <summary>
    ''' Collects the Xi of every A pad and then every B pad into a 101-slot buffer. It passes the
    ''' trimmed array through Maths.Array.RejectSame with tolerance 0.001 and then
    ''' Maths.Array.MintoMax, and returns Nothing when both rows are empty.
    ''' </summary>
    Public Function GetPadRowXi() As Double()
#If Not c1 Then
        Dim I, II, N, NB As Integer
        Dim Xi() As Double
        Dim pb As Boolean
        GetPadRowXi = Nothing
        Xi = Nothing
        ReDim Xi(100)
        If PadDataA IsNot Nothing AndAlso PadDataA.Count > 0 Then
            pb = True
            If pb Then
                N = PadDataA.Count - 1
                For I = 0 To N
                    Xi(II) = PadDataA(I).Xi : II += 1
                Next
            End If
        End If
        If PadDataB IsNot Nothing AndAlso PadDataB.Count > 0 Then
            pb = True
        Else
            pb = False
        End If
        If pb Then
            NB = PadDataB.Count - 1
            For I = 0 To NB
                Xi(II) = PadDataB(I).Xi : II += 1
            Next
        End If
        If II > 0 Then
            ' Keeps only the filled slots, so 3 pads keep indices 0 to 2 and the unused zero slots
            ' never reach the helpers.
            ReDim Preserve Xi(II - 1)
            Xi = Maths.Array.RejectSame(Xi, 0.001)
            Maths.Array.MintoMax(Xi)
            Return Xi
        Else
            Return Nothing
        End If
#End If
    End Function
End Class
