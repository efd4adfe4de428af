Public Class DataTopDeck : Inherits BeamSize
    ''' <summary>
    ''' Sections in list order. The interpolation helpers below scan neighbouring pairs by X0, so
    ''' they expect this list sorted by ascending X0 after GetAbsolutX has run.
    ''' </summary>
    Public Datas As List(Of DeckSecData)
    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) & "TopDeckSec.DAT"
        End Get
    End Property
    ''' <summary>
    ''' Flattens each section into one text row of eight columns: Axis, xSTR, a fixed 0 in column 2,
    ''' H, sDX, sDY, R, Hy. Array0 and ArrayB are always returned as Nothing. With no sections,
    ''' ArrayA stays Nothing too.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array0 = Nothing
        ArrayA = Nothing
        ArrayB = Nothing

        If Not (Me.Datas Is Nothing OrElse Me.Datas.Count <= 0) Then
            ReDim ArrayA(Me.Datas.Count - 1)

            Dim Data As DeckSecData
            For I As Integer = 0 To Me.Datas.Count - 1
                ArrayA(I) = New List(Of String)
                Data = Me.Datas(I)
                ArrayA(I).Add(Data.Axis)
                ArrayA(I).Add(Data.xSTR)
                ArrayA(I).Add(0)
                ArrayA(I).Add(Data.H)
                ArrayA(I).Add(Data.sDX)
                ArrayA(I).Add(Data.sDY)
                ArrayA(I).Add(Data.R)
                ArrayA(I).Add(Data.Hy)

            Next
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds Datas from rows in the GetArray layout. Column 2 is skipped, so the placeholder 0
    ''' is never read back. An empty or missing ArrayA leaves Datas as Nothing.
    ''' </summary>
    Friend Overrides Sub GetData(ByVal Array0 As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        Me.Datas = Nothing

        If ArrayA IsNot Nothing Then
            If Not ArrayA.Length <= 0 Then

                Me.Datas = New List(Of DeckSecData)
                Dim Data As DeckSecData
                For I As Integer = 0 To UBound(ArrayA)
                    ' Resets the record so that no field carries over from the previous row.
                    Data = Nothing

                    Data.Axis = ArrayA(I)(0)
                    Data.xSTR = ArrayA(I)(1)
                    Data.H = CDbl(ArrayA(I)(3))
                    Data.sDX = (ArrayA(I)(4))
                    Data.sDY = (ArrayA(I)(5))
                    Data.R = CDbl(ArrayA(I)(6))
                    Data.Hy = CDbl(ArrayA(I)(7))

                    Me.Datas.Add(Data)

                Next


            End If
        End If

    End Sub

    Public Overloads Overrides Sub Input()
        ' A missing file leaves Datas untouched.
        If Not System.IO.File.Exists(Me.FileName) Then Exit Sub

        ' From here any failed read or open closes the file, restores the previous sections and
        ' raises the error to the caller.
        Dim OldDatas As List(Of DeckSecData) = Me.Datas
        On Error GoTo InputFailed
        FileOpen(17, Me.FileName, OpenMode.Binary)
        ' Reading starts at byte 1: first the section count, then the fields of each record. The
        ' field order must match Write exactly.
        Seek(17, 1)
        Dim I As Integer
        Dim N As Integer
        FileGetObject(17, N)
        ' A count of zero or less leaves Datas as it was before the call.
        If N > 0 Then
            Me.Datas = New List(Of DeckSecData)
            Dim Data As DeckSecData
            For I = 0 To N - 1
                Data = Nothing
                FileGetObject(17, Data.Axis)
                FileGetObject(17, Data.xSTR)
                FileGetObject(17, Data.H)
                FileGetObject(17, Data.sDX)
                FileGetObject(17, Data.sDY)
                FileGetObject(17, Data.R)
                FileGetObject(17, Data.Hy)
                ' Called on each record after its stored fields are read, before it is added to
                ' the list.
                Data.GetDX_DY()
                Me.Datas.Add(Data)
            Next
        End If
        FileClose(17)
        Exit Sub
InputFailed:
        Dim InputEx As Exception = Err.GetException()
        FileClose(17)
        Me.Datas = OldDatas
        Throw InputEx

    End Sub

    ''' <summary>
    ''' Fills X0 for every section from its Axis and xSTR through MySize.GetAbsoluteX. X0 is not
    ''' stored by Write, so this must run after Input or GetData before any interpolation helper is
    ''' used.
    ''' </summary>
    Public Sub GetAbsolutX(ByVal MySize As BeamSize)
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Sub
        Dim Data As DeckSecData

        For I As Integer = 0 To Me.Datas.Count - 1
            Data = Me.Datas(I)
            Data.X0 = MySize.GetAbsoluteX(Me.Datas(I).Axis, Me.Datas(I).xSTR)
            ' The changed record is stored back at index I. Only this write-back makes the new X0
            ' reach the list.
            Me.Datas(I) = Data
        Next

    End Sub

    Public Overloads Overrides Sub Write()
        On Error GoTo WriteFailed
        Dim I As Integer
        Dim N As Integer = 0

        FileOpen(17, FileName, OpenMode.Binary)
        ' With no sections only a count of 0 is written.
        If Me.Datas Is Nothing OrElse Me.Datas.Count <= 0 Then
            FilePutObject(17, N)
        Else
            N = Me.Datas.Count
            FilePutObject(17, N)
            If N > 0 Then
                Dim Data As DeckSecData
                For I = 0 To N - 1
                    Data = Me.Datas(I)

                    ' Same field order as Input reads them. X0 is not written.
                    FilePutObject(17, Data.Axis)
                    FilePutObject(17, Data.xSTR)
                    FilePutObject(17, Data.H)
                    FilePutObject(17, Data.sDX)
                    FilePutObject(17, Data.sDY)
                    FilePutObject(17, Data.R)
                    FilePutObject(17, Data.Hy)

                Next

            End If
        End If
        FileClose(17)
        Exit Sub
WriteFailed:
        Dim WriteEx As Exception = Err.GetException()
        FileClose(17)
        Throw WriteEx

    End Sub

#Region " Utilities "


    ''' <summary>
    ''' Returns the section at position Xk. Before the first X0 it returns the first section
    ''' unchanged, and past the last X0 it returns the last one. Between them it interpolates
    ''' linearly between the bracketing pair. A null or empty list returns a default record.
    ''' </summary>
    Public Shared Function GetMidTopDeck(ByVal Datas As List(Of DeckSecData), ByVal Xk As Double) As DeckSecData


        If Datas Is Nothing OrElse Datas.Count = 0 Then Exit Function

        Dim TopDeck As New DeckSecData

        If Xk < Datas(0).X0 Then
            TopDeck = Datas(0)
            Return TopDeck
        End If
        If Xk > Datas(Datas.Count - 1).X0 Then
            TopDeck = Datas(Datas.Count - 1)
            Return TopDeck
        End If
        Dim X1 As Double
        Dim X2 As Double
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If Xk >= X1 And Xk <= X2 Then
                TopDeck = New DeckSecData
                ' The 1.0E-10 keeps the division finite when two sections share the same X0.
                ' Example: X1=10, X2=20, Xk=15 gives k≈0.5, so H between 0.25 and 0.35 becomes
                ' about 0.30.
                Dim k As Double = (Xk - X1) / (X2 - X1 + 1.0E-10)
                ' Only X0, H, the side and mid chamfer sizes, R and Hy are set. Axis, xSTR, sDX
                ' and sDY keep default values in the result.
                TopDeck.X0 = Xk
                TopDeck.H = Datas(I).H + k * (Datas(I + 1).H - Datas(I).H)
                TopDeck.SideDX = Datas(I).SideDX + k * (Datas(I + 1).SideDX - Datas(I).SideDX)
                TopDeck.SideDY = Datas(I).SideDY + k * (Datas(I + 1).SideDY - Datas(I).SideDY)
                TopDeck.MidDX = Datas(I).MidDX + k * (Datas(I + 1).MidDX - Datas(I).MidDX)
                TopDeck.MidDY = Datas(I).MidDY + k * (Datas(I + 1).MidDY - Datas(I).MidDY)
                TopDeck.R = Datas(I).R + k * (Datas(I + 1).R - Datas(I).R)
                TopDeck.Hy = Datas(I).Hy + k * (Datas(I + 1).Hy - Datas(I).Hy)

                Exit For
            End If
        Next

        ' If no pair brackets Xk, for example in an unsorted list, the default record made above
        ' is returned.
        Return TopDeck

    End Function

    ''' <summary>
    ''' Returns each section's X0 in list order. A null or empty list returns Nothing.
    ''' </summary>
    Public Shared Function GetTopDeckSecXi(ByVal Datas As List(Of DeckSecData)) As Double()
        If Datas Is Nothing OrElse Datas.Count = 0 Then Exit Function
        Dim XK(Datas.Count - 1) As Double
        For I As Integer = 0 To Datas.Count - 1

            XK(I) = Datas(I).X0

        Next
        Return XK
    End Function

    ''' <summary>
    ''' Linear thickness at XK. XK is clamped to the range from 0 to the last X0. A position below
    ''' the first X0, or a list with only one section, matches no pair, so the result is 0. Example:
    ''' X0 of 0 and 30 with H of 0.3 and 0.6 at XK=10 gives 0.3+10*0.3/30=0.4.
    ''' </summary>
    Public Shared Function GetDeckThickness(ByVal XK As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        Dim X1, X2, H1, H2, H3 As Double
        If XK < 0.0# Then XK = 0.0#
        If XK > Datas(Datas.Count - 1).X0 Then XK = Datas(Datas.Count - 1).X0
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If XK >= X1 And XK <= X2 Then
                H1 = Datas(I).H
                H2 = Datas(I + 1).H
                H3 = H1 + (XK - X1) * (H2 - H1) / (X2 - X1 + 1.0E-20)
                Exit For

            End If
        Next
        Return H3

    End Function

    ''' <summary>
    ''' Builds the sections covering Xi to Xj. It starts with an interpolated section at Xi, then
    ''' adds the stored sections strictly inside the range, then an interpolated section at Xj. If
    ''' Xi is not less than Xj, only the two end sections are returned.
    ''' </summary>
    Public Shared Function GetRangeDeckDatas(ByVal Xi As Double, ByVal Xj As Double, ByVal Datas As List(Of DeckSecData)) As List(Of DeckSecData)
        If Datas Is Nothing Then Return Nothing
        Dim TopDecks As New List(Of DeckSecData)


        Dim TopDeck As DeckSecData = GetMidTopDeck(Datas, Xi)
        TopDecks.Add(TopDeck)

        For I As Integer = 0 To Datas.Count - 1

            If Datas(I).X0 > Xi And Datas(I).X0 < Xj Then

                TopDecks.Add(Datas(I))

            End If

        Next
        TopDeck = GetMidTopDeck(Datas, Xj)
        TopDecks.Add(TopDeck)

        Return TopDecks

    End Function

    ''' <summary>
    ''' Largest SideDX over the sections from GetRangeDeckDatas. The search starts at 0, so a result
    ''' is never negative. A null list returns 0.
    ''' </summary>
    Public Shared Function GetSideChamferMaxDX(ByVal Xi As Double, ByVal Xj As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return Nothing
        Dim TopDecks As List(Of DeckSecData) = GetRangeDeckDatas(Xi, Xj, Datas)

        Dim DX As Double = 0.0#
        For I As Integer = 0 To TopDecks.Count - 1

            If DX < TopDecks(I).SideDX Then DX = TopDecks(I).SideDX

        Next
        Return DX
    End Function

    ''' <summary>
    ''' Same as GetSideChamferMaxDX, but over MidDX.
    ''' </summary>
    Public Shared Function GetMidChamferMaxDX(ByVal Xi As Double, ByVal Xj As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return Nothing
        Dim TopDecks As List(Of DeckSecData) = GetRangeDeckDatas(Xi, Xj, Datas)

        Dim DX As Double = 0.0#
        For I As Integer = 0 To TopDecks.Count - 1

            If DX < TopDecks(I).MidDX Then DX = TopDecks(I).MidDX

        Next
        Return DX
    End Function

    ''' <summary>
    ''' Takes the chamfer's slant length at each bracketing section as sqrt(SideDX²+SideDY²), then
    ''' interpolates linearly. For example, DX 0.3 and DY 0.4 give 0.5. XK is clamped the same way
    ''' as in GetDeckThickness, with the same result of 0 when no pair matches.
    ''' </summary>
    Public Shared Function GetSideChamferLength(ByVal Xk As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        If Xk < 0.0# Then Xk = 0.0#
        If Xk > Datas(Datas.Count - 1).X0 Then Xk = Datas(Datas.Count - 1).X0
        Dim X1, X2, S1, S2, S3 As Double
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If Xk >= X1 And Xk <= X2 Then

                S1 = (Datas(I).SideDX ^ 2 + Datas(I).SideDY ^ 2) ^ (0.5)
                S2 = (Datas(I + 1).SideDX ^ 2 + Datas(I + 1).SideDY ^ 2) ^ (0.5)
                S3 = S1 + (Xk - X1) * (S2 - S1) / (X2 - X1 + 1.0E-20)
                Exit For

            End If
        Next
        Return S3
    End Function

    ''' <summary>
    ''' Same as GetSideChamferLength, but using MidDX and MidDY.
    ''' </summary>
    Public Shared Function GetMidChamferLength(ByVal Xk As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        If Xk < 0.0# Then Xk = 0.0#
        If Xk > Datas(Datas.Count - 1).X0 Then Xk = Datas(Datas.Count - 1).X0
        Dim X1, X2, S1, S2, S3 As Double
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If Xk >= X1 And Xk <= X2 Then

                S1 = (Datas(I).MidDX ^ 2 + Datas(I).MidDY ^ 2) ^ (0.5)
                S2 = (Datas(I + 1).MidDX ^ 2 + Datas(I + 1).MidDY ^ 2) ^ (0.5)
                S3 = S1 + (Xk - X1) * (S2 - S1) / (X2 - X1 + 1.0E-20)
                Exit For

            End If
        Next
        Return S3
    End Function

    ''' <summary>
    ''' Linear SideDX at Xk, clamped like GetDeckThickness. It returns 0 when no bracketing pair is
    ''' found.
    ''' </summary>
    Public Shared Function GetSideChamferDX(ByVal Xk As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        If Xk < 0.0# Then Xk = 0.0#
        If Xk > Datas(Datas.Count - 1).X0 Then Xk = Datas(Datas.Count - 1).X0
        Dim X1, X2, D1, D2, DX As Double
        DX = 0.0#
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If Xk >= X1 And Xk <= X2 Then

                D1 = Datas(I).SideDX
                D2 = Datas(I + 1).SideDX

                DX = D1 + (Xk - X1) * (D2 - D1) / (X2 - X1 + 1.0E-20)
                Exit For

            End If
        Next
        Return DX
    End Function

    ''' <summary>
    ''' Same as GetSideChamferDX, but for MidDX.
    ''' </summary>
    Public Shared Function GetMidChamferDX(ByVal Xk As Double, ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        If Xk < 0.0# Then Xk = 0.0#
        If Xk > Datas(Datas.Count - 1).X0 Then Xk = Datas(Datas.Count - 1).X0
        Dim X1, X2, D1, D2, DX As Double
        DX = 0.0#
        For I As Integer = 0 To Datas.Count - 2
            X1 = Datas(I).X0
            X2 = Datas(I + 1).X0
            If Xk >= X1 And Xk <= X2 Then

                D1 = Datas(I).MidDX
                D2 = Datas(I + 1).MidDX

                DX = D1 + (Xk - X1) * (D2 - D1) / (X2 - X1 + 1.0E-20)
                Exit For

            End If
        Next
        Return DX
    End Function

    ''' <summary>
    ''' A side chamfer counts as present only when both of its sizes exceed 0.01.
    ''' </summary>
    Public Shared Function TopSideCharmferExists(ByVal Deck As DeckSecData) As Boolean
        Dim Exists As Boolean = False
        If Deck.SideDX > 0.01 And Deck.SideDY > 0.01 Then Exists = True
        Return Exists
    End Function

    ''' <summary>
    ''' A mid chamfer counts as present only when both MidDX and MidDY exceed 0.01.
    ''' </summary>
    Public Shared Function TopMidCharmferExists(ByVal Deck As DeckSecData) As Boolean
        Dim Exists As Boolean = False
        If Deck.MidDX > 0.01 And Deck.MidDY > 0.01 Then Exists = True
        Return Exists
    End Function

    ''' <summary>
    ''' Two sections count as the same when SideDX, MidDX, SideDY, MidDY and H each differ by less
    ''' than 0.001. R, Hy, Axis and X0 are not compared.
    ''' </summary>
    Public Shared Function TheSame(ByVal InSecI As DeckSecData, ByVal InSecJ As DeckSecData) As Boolean
        Dim EqualAry(0 To 1000) As Boolean

        Dim xI As Integer = 0
        EqualAry(xI) = (Math.Abs(InSecI.SideDX - InSecJ.SideDX) < 0.001) : xI += 1
        EqualAry(xI) = (Math.Abs(InSecI.MidDX - InSecJ.MidDX) < 0.001) : xI += 1

        EqualAry(xI) = (Math.Abs(InSecI.SideDY - InSecJ.SideDY) < 0.001) : xI += 1
        EqualAry(xI) = (Math.Abs(InSecI.MidDY - InSecJ.MidDY) < 0.001) : xI += 1
        EqualAry(xI) = (Math.Abs(InSecI.H - InSecJ.H) < 0.001) : xI += 1
        ' Trims the array to the filled entries. Without this, the unused slots, which default to
        ' False, would make every comparison fail.
        ReDim Preserve EqualAry(0 To xI - 1)

        Dim Sum As Boolean = True
        For Each eq As Boolean In EqualAry
            If eq = False Then Sum = False : Exit For
        Next

        Return Sum

    End Function

#End Region

End Class
