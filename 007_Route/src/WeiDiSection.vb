Imports Maths
Imports FormSet.FormMethod
''' <summary>
''' Reads one survey file of left and right cross-section rows and resamples both sides onto a
''' common set of stations. GetSection is the entry point, because TestPoint works on the split rows
''' that GetSection builds.
''' </summary>
Public Class WeiDiSection
    Dim _FileName As String

    Public Sub New(FileName As String)
        Me._FileName = FileName
    End Sub
    ''' <summary>
    ''' _LeftData is the block flag. It keeps its value from line to line, so each data row goes to
    ''' whichever side the last marker line chose. It starts False on a new instance, so rows before
    ''' any marker go to the right side.
    ''' </summary>
    Dim _LeftData As Boolean
    Public Property LeftData As Boolean
        Set(value As Boolean)
            _LeftData = value
        End Set
        Get
            Return _LeftData
        End Get
    End Property

    ''' <summary>
    ''' 获取线路设备，返回起止点所构成的左边和右边的点
    ''' </summary>
    Friend Function GetSection() As List(Of String)()
        If Me._FileName = "" Or Not IO.File.Exists(Me._FileName) Then Return Nothing

        ' With On Error Resume Next, a statement that fails is skipped and execution goes on with
        ' the next statement. This covers a bad line or a missing field.
        On Error Resume Next
        Dim s As String = ""
        FileOpen(1, Me._FileName, OpenMode.Input)
        ' Each side starts with room for 1001 rows, at indices 0 to 1000, and grows when full. After
        ' the loop, both arrays are trimmed to the rows actually stored, or set to Nothing when empty.
        Dim Lefts As List(Of String)() = New List(Of String)(1000) {}
        Dim Ris As List(Of String)() = New List(Of String)(1000) {}

        Dim arr() As String
        Dim mychar As Char

        Dim Nm1 As Integer
        Dim Nm2 As Integer

        While Not EOF(1)
            s = LineInput(1)
            arr = Maths.Array.ApartString(s, False)
            mychar = Right(arr(0), 1)

            If arr IsNot Nothing Then

                ' A marker line has fewer than six fields and is recognised by the last character
                ' of its first field. An apostrophe or 1 switches to the left block, and 2 or 3
                ' switches to the right block. The marker line itself is not stored.
                If arr.Length < 6 And (mychar = "'" Or mychar = "1") Then
                    LeftData = True

                ElseIf arr.Length < 6 And (mychar = "2" Or mychar = "3") Then
                    LeftData = False
                Else
                    ' A data row needs at least six fields, and only the first six are kept: the
                    ' station, then five section values. Shorter lines are dropped.
                    If arr.Length >= 6 Then
                        If LeftData Then
                            If Nm1 > UBound(Lefts) Then ReDim Preserve Lefts(UBound(Lefts) * 2 + 1)
                            Lefts(Nm1) = New List(Of String)
                            For I As Integer = 0 To 5
                                Lefts(Nm1).Add(arr(I))
                            Next
                            Nm1 = Nm1 + 1

                        Else
                            If Nm2 > UBound(Ris) Then ReDim Preserve Ris(UBound(Ris) * 2 + 1)
                            Ris(Nm2) = New List(Of String)
                            For I As Integer = 0 To 5
                                Ris(Nm2).Add(arr(I))
                            Next
                            Nm2 = Nm2 + 1
                        End If
                    End If
                End If
            End If
        End While

        FileClose(1)

        If Nm1 > 0 Then
            ReDim Preserve Lefts(Nm1 - 1)
        Else
            Lefts = Nothing
        End If

        If Nm2 > 0 Then
            ReDim Preserve Ris(Nm2 - 1)
        Else
            Ris = Nothing
        End If

        ' When only left rows were read, the left rows stand in for the right side too, so both
        ' output sides carry the same values.
        If Lefts IsNot Nothing Then
            If Ris Is Nothing Then
                Ris = Lefts
            End If
        End If
        Dim xp As List(Of String)() = TestPoint(Lefts, Ris)
        Return xp
    End Function
    ''' <summary>
    ''' Builds five Fx series per side, with X the station in field 0 and Y the field at I+1. It
    ''' then evaluates every series with GetMidY at each merged station.
    ''' </summary>
    Private Function TestPoint(Lefts As List(Of String)(), Ris As List(Of String)()) As List(Of String)()
        Dim FndLeft As Fx()
        Dim FndRi As Fx()

        Dim FLeft(4) As Fx
        Dim FRis(4) As Fx

        ' There is one slot per input row of both sides, filled left first and then right. For
        ' example, 3 left rows and 4 right rows give 3 + 4 = 7 slots.
        Dim myBDX(If(Lefts Is Nothing, 0, Lefts.Length) + If(Ris Is Nothing, 0, Ris.Length) - 1) As Double


        Dim Nm1 As Integer

        If Lefts IsNot Nothing Then
            For I As Integer = 0 To 4
                FLeft(I) = New Fx
                ReDim FLeft(I).Xi(UBound(Lefts))
                ReDim FLeft(I).Yi(UBound(Lefts))
            Next
            For J As Integer = 0 To UBound(Lefts)
                For I As Integer = 0 To 4
                    FLeft(I).Xi(J) = CDbl(Lefts(J)(0))
                    FLeft(I).Yi(J) = CDbl(Lefts(J)(I + 1))
                Next
                myBDX(Nm1) = CDbl(Lefts(J)(0))
                Nm1 = Nm1 + 1
            Next
        End If

        If Ris IsNot Nothing Then
            For I As Integer = 0 To 4
                FRis(I) = New Fx
                ReDim FRis(I).Xi(UBound(Ris))
                ReDim FRis(I).Yi(UBound(Ris))
            Next
            For J As Integer = 0 To UBound(Ris)
                For I As Integer = 0 To 4
                    FRis(I).Xi(J) = CDbl(Ris(J)(0))
                    FRis(I).Yi(J) = CDbl(Ris(J)(I + 1))
                Next
                myBDX(Nm1) = CDbl(Ris(J)(0))
                Nm1 = Nm1 + 1
            Next
        End If

        ReDim Preserve myBDX(Nm1 - 1)
        ' Stations from both sides go through RejectSame with tolerance 0.1 and then MintoMax.
        ' Each output row stands for one station of the resulting array.
        myBDX = Maths.Array.RejectSame(myBDX, 0.1)


        Maths.Array.MintoMax(myBDX)

        ReDim FndLeft(4)
        ReDim FndRi(4)
        For I As Integer = 0 To 4
            FndLeft(I) = New Fx
            FndRi(I) = New Fx
            ReDim FndLeft(I).Xi(UBound(myBDX))
            ReDim FndLeft(I).Yi(UBound(myBDX))
            ReDim FndRi(I).Xi(UBound(myBDX))
            ReDim FndRi(I).Yi(UBound(myBDX))
            If Lefts IsNot Nothing Then
                For J As Integer = 0 To UBound(myBDX)
                    FndLeft(I).Xi(J) = myBDX(J)
                    FndLeft(I).Yi(J) = FLeft(I).GetMidY(myBDX(J))
                Next
            End If

            If Ris IsNot Nothing Then
                For J As Integer = 0 To UBound(myBDX)
                    FndRi(I).Xi(J) = myBDX(J)
                    FndRi(I).Yi(J) = FRis(I).GetMidY(myBDX(J))
                Next
            End If
        Next

        Dim L(UBound(myBDX)) As List(Of String)

        For I As Integer = 0 To UBound(myBDX)
            L(I) = New List(Of String)
            L(I).Add(myBDX(I))
            L(I).Add(App.RTIP)
            L(I).Add(App.RTOP)
            L(I).Add(App.RSIP)
            L(I).Add(App.RSOP)
            L(I).Add(FndLeft(3).Yi(I))
            L(I).Add(App.SCSR)
            L(I).Add(FndLeft(1).Yi(I))
            L(I).Add(FndLeft(4).Yi(I))
            L(I).Add(App.HVL)
            L(I).Add(FndLeft(0).Yi(I))
            L(I).Add(FndRi(0).Yi(I))
            L(I).Add(App.HL)
            L(I).Add(FndRi(4).Yi(I))
            L(I).Add(FndRi(1).Yi(I))
            L(I).Add(App.RSCS)
            L(I).Add(FndRi(3).Yi(I))
            L(I).Add(App.DIS)
            L(I).Add(App.RBIP)
            L(I).Add(App.RBOP)
            L(I).Add("")
        Next

        Return L
    End Function

End Class
''' <summary>
''' Fixed cells of the section rows that WeiDiSection.GetSection writes. Their values
''' are gone, so every cell is 0.
''' </summary>
Friend NotInheritable Class App
    Friend Const RTIP As Double = 0
    Friend Const RTOP As Double = 0
    Friend Const RSIP As Double = 0
    Friend Const RSOP As Double = 0
    Friend Const SCSR As Double = 0
    Friend Const HVL As Double = 0
    Friend Const HL As Double = 0
    Friend Const RSCS As Double = 0
    Friend Const DIS As Double = 0
    Friend Const RBIP As Double = 0
    Friend Const RBOP As Double = 0
End Class
