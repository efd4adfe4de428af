Imports System.IO
Imports ElementForce
Imports DataIO

''' <summary>
''' Each element is written as fixed rows of space-separated fields and parsed back by column
''' position, so the column order in the write methods and in the read methods must change together.
''' </summary>
Public Class ElementForceReport
    Inherits ForceResultFile

    ''' <summary>
    ''' Passes the size and group straight to the base constructor; the class adds no state of its
    ''' own.
    ''' </summary>
    Sub New(Size As BeamSize, GroupID As String)

        MyBase.New(Size, GroupID)


    End Sub


    Public Overrides ReadOnly Property Suffix0 As String
        Get
            Return "_Ra.QIO"
        End Get
    End Property

    Public Overrides ReadOnly Property Suffix As String
        Get
            Return "_Mo.QIO"
        End Get
    End Property

    ''' <summary>
    ''' Builds four lines per element: end i then end j, each for force components 1 and 2. Every
    ''' line has ten columns: ID, NI-NJ, max force, min force, Y0, FAIc, max coefficient, min
    ''' coefficient and the two moments. The whole text is gathered in Y and written once, replacing
    ''' any existing file.
    ''' </summary>
    Friend Overrides Sub WriteItemFile(EleF As List(Of Force), LoadType As String)

        Dim T, i As Integer

        Dim M1i, M1j, M2i, M2j As Double

        ' The four ten-field arrays are reused for every element; each field is overwritten before
        ' it is used, so nothing carries over between elements.
        Dim Y1, y2, y3, y4 As String()
        ReDim Y1(9)
        ReDim y2(9)
        ReDim y3(9)
        ReDim y4(9)


        Dim f1, f2, f3, f4 As String
        Dim Y As String = ""

        For i = 0 To EleF.Count - 1
            'The first double line.
            Y1(0) = EleF(i).EleID
            Y1(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            Y1(2) = FormatNumber(EleF(i).MaxFi(1), 1)
            Y1(3) = FormatNumber(EleF(i).MinFi(1), 1)
            Y1(4) = FormatNumber(EleF(i).Y0, 1)
            Y1(5) = FormatNumber(EleF(i).FAIc, 1)
            Y1(6) = FormatNumber(EleF(i).MaxKi, 1)
            Y1(7) = FormatNumber(EleF(i).MinKi, 1)
            ' The moment is force times coefficient times FAIc times Y0; for example MaxFi(1)=10,
            ' MaxKi=1.2, FAIc=1.5 and Y0=2 give 36.
            M1i = EleF(i).MaxFi(1) * EleF(i).MaxKi * EleF(i).FAIc * EleF(i).Y0
            M1j = EleF(i).MinFi(1) * EleF(i).MinKi * EleF(i).FAIc * EleF(i).Y0
            ' A digit count of -1 makes FormatNumber use the regional default number of decimals,
            ' unlike the one decimal used in the other columns.
            Y1(8) = FormatNumber(M1i, -1)
            Y1(9) = FormatNumber(M1j, -1)
            'The second line
            y2(0) = EleF(i).EleID
            y2(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            y2(2) = FormatNumber(EleF(i).MaxFi(2), 1)
            y2(3) = FormatNumber(EleF(i).MinFi(2), 1)
            y2(4) = FormatNumber(EleF(i).Y0, 1)
            y2(5) = FormatNumber(EleF(i).FAIc, 1)
            y2(6) = FormatNumber(EleF(i).MaxKi, 1)
            y2(7) = FormatNumber(EleF(i).MinKi, 1)
            M2i = EleF(i).MaxFi(2) * EleF(i).MaxKi * EleF(i).FAIc * EleF(i).Y0
            M2j = EleF(i).MinFi(2) * EleF(i).MinKi * EleF(i).FAIc * EleF(i).Y0
            y2(8) = FormatNumber(M2i, -1)
            y2(9) = FormatNumber(M2j, -1)
            'The third line
            y3(0) = EleF(i).EleID
            y3(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            y3(2) = FormatNumber(EleF(i).MaxFj(1), 1)
            y3(3) = FormatNumber(EleF(i).MinFj(1), 1)
            y3(4) = FormatNumber(EleF(i).Y0, 1)
            y3(5) = FormatNumber(EleF(i).FAIc, 1)
            y3(6) = FormatNumber(EleF(i).MaxKj, 1)
            y3(7) = FormatNumber(EleF(i).MinKj, 1)
            ' M1i and M1j are reused here for the j end, paired with the j-end coefficients MaxKj
            ' and MinKj.
            M1i = EleF(i).MaxFj(1) * EleF(i).MaxKj * EleF(i).FAIc * EleF(i).Y0
            M1j = EleF(i).MinFj(1) * EleF(i).MinKj * EleF(i).FAIc * EleF(i).Y0
            y3(8) = FormatNumber(M1i, -1)
            y3(9) = FormatNumber(M1j, -1)
            'The fourth line
            y4(0) = EleF(i).EleID
            y4(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            y4(2) = FormatNumber(EleF(i).MaxFj(2), 1)
            y4(3) = FormatNumber(EleF(i).MinFj(2), 1)
            y4(4) = FormatNumber(EleF(i).Y0, 1)
            y4(5) = FormatNumber(EleF(i).FAIc, 1)
            y4(6) = FormatNumber(EleF(i).MaxKj, 1)
            y4(7) = FormatNumber(EleF(i).MinKj, 1)
            M2i = EleF(i).MaxFj(2) * EleF(i).MaxKj * EleF(i).FAIc * EleF(i).Y0
            M2j = EleF(i).MinFj(2) * EleF(i).MinKj * EleF(i).FAIc * EleF(i).Y0
            y4(8) = FormatNumber(M2i, -1)
            y4(9) = FormatNumber(M2j, -1)
            f1 = ""
            f2 = ""
            f3 = ""
            f4 = ""
            ' Every field, the last one included, is followed by Space, so each line ends with a
            ' separator before EnterKey.
            For T = 0 To 9
                f1 &= Y1(T) & Space
                f2 &= y2(T) & Space
                f3 &= y3(T) & Space
                f4 &= y4(T) & Space

            Next
            ' Lines stay in the order i/1, i/2, j/1, j/2, which GetEleItemForce relies on when it
            ' reads four rows per element.
            Y &= f1 & EnterKey & f2 & EnterKey & f3 & EnterKey & f4 & EnterKey


        Next

        DataID = LoadType
        Call File.WriteAllText(FileName, Y)

    End Sub

    ''' <summary>
    ''' Writes two lines per element, one for end i and one for end j. Each line has eleven fields:
    ''' ID, NI-NJ, max forces 1 and 2, min forces 1 and 2, both coefficients, two entries of Fi or
    ''' Fj, and the EvaluateLimit result for component 1.
    ''' </summary>
    Friend Overrides Sub WriteSumFile(EleF As List(Of Force))

        Dim M1i(), M1j() As Double
        Dim T, i As Integer
        Dim Y1(10), y2(10) As String



        Dim f1, f2 As String
        Dim Y As String = ""

        For i = 0 To EleF.Count - 1
            'The first double line.
            M1i = EleF(i).Fi
            M1j = EleF(i).Fj
            ReDim Preserve M1i(2)
            ReDim Preserve M1j(2)


            Y1(0) = EleF(i).EleID
            Y1(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            ' Passing True asks FormatNumber for a leading zero, so 0.5 is written as 0.5 rather
            ' than .5.
            Y1(2) = FormatNumber(EleF(i).MaxFi(1), 1, True)
            Y1(3) = FormatNumber(EleF(i).MaxFi(2), 1, True)
            Y1(4) = FormatNumber(EleF(i).MinFi(1), 1, True)
            Y1(5) = FormatNumber(EleF(i).MinFi(2), 1, True)
            Y1(6) = FormatNumber(EleF(i).MaxKi, 1, True)
            Y1(7) = FormatNumber(EleF(i).MinKi, 1, True)
            Y1(8) = FormatNumber(M1i(0), 1)
            Y1(9) = FormatNumber(M1i(1), 1)
            Y1(10) = EvaluateLimit(EleF(i).MaxFi(1), EleF(i).MinFi(1), EleF(i).MaxKi, EleF(i).MinKi)


            'The second line
            y2(0) = EleF(i).EleID
            y2(1) = CStr(EleF(i).NI) & "-" & CStr(EleF(i).NJ) & ""
            y2(2) = FormatNumber(EleF(i).MaxFj(1), 1, True)
            y2(3) = FormatNumber(EleF(i).MaxFj(2), 1, True)
            y2(4) = FormatNumber(EleF(i).MinFj(1), 1, True)
            y2(5) = FormatNumber(EleF(i).MinFj(2), 1, True)
            y2(6) = FormatNumber(EleF(i).MaxKj, 1, True)
            y2(7) = FormatNumber(EleF(i).MinKj, 1, True)
            y2(8) = FormatNumber(M1j(0), 1, True)
            y2(9) = FormatNumber(M1j(1), 1, True)
            y2(10) = EvaluateLimit(EleF(i).MaxFj(1), EleF(i).MinFj(1), EleF(i).MaxKj, EleF(i).MinKj)

            f1 = ""
            f2 = ""

            For T = 0 To 10
                f1 &= Y1(T) & Space
                f2 &= y2(T) & Space

            Next

            Y &= f1 & EnterKey & f2 & EnterKey


        Next

        ' The summary goes to FileName0 rather than FileName and replaces any previous content.
        Call File.WriteAllText(FileName0, Y)

    End Sub

    ''' <summary>
    ''' Parses the per-load-case file for ItemID back into Force records and returns Nothing when
    ''' InputArray gives no rows. Only the forces, Y0, FAIc and the coefficients are read; the
    ''' moment columns are ignored.
    ''' </summary>
    Public Overrides Function GetEleItemForce(ItemID As String, Ele As DataElement) As List(Of Force)

        Dim Tem As List(Of String)()
        Tem = InputArray(ItemID)

        If (Tem Is Nothing) Then Return Nothing

        Dim Rows = UBound(Tem) + 1
        Dim EleF As List(Of Force) = Nothing
        EleF = New List(Of Force)()

        ' Steps four rows at a time to match WriteItemFile, so the rows must come in complete
        ' groups of four.
        For i = 0 To UBound(Tem) Step 4
            ' A group whose first row has an empty ID field is skipped without shifting the
            ' four-row alignment.
            If (Tem(i)(0) = "") Then
                Continue For
            End If
            Dim f As Force = New Force()
            ' The arrays get three slots so that component indexes 1 and 2 are valid; slot 0 stays
            ' zero.
            ReDim f.MaxFi(2)
            ReDim f.MinFi(2)
            ReDim f.MaxFj(2)
            ReDim f.MinFj(2)

            f.EleID = Tem(i)(0)
            ' Eles is indexed by ID minus one, so element IDs must be 1-based positions in
            ' Ele.Eles; the text ID is converted implicitly.
            f.NI = Ele.Eles(f.EleID - 1).NI
            f.NJ = Ele.Eles(f.EleID - 1).NJ
            ' Text fields are converted to Double implicitly, so a non-numeric field throws
            ' InvalidCastException.
            f.MaxFi(1) = Tem(i)(2)
            f.MinFi(1) = Tem(i)(3)
            f.Y0 = Tem(i)(4)
            f.FAIc = Tem(i)(5)
            f.MaxKi = Tem(i)(6)
            f.MinKi = Tem(i)(7)


            f.MaxFi(2) = Tem(i + 1)(2)
            f.MinFi(2) = Tem(i + 1)(3)
            ' Coefficients are read again from each later row; the writer puts the same values on
            ' both rows of an end, so the result does not change.
            f.MaxKi = Tem(i + 1)(6)
            f.MinKi = Tem(i + 1)(7)

            f.MaxFj(1) = Tem(i + 2)(2)
            f.MinFj(1) = Tem(i + 2)(3)
            f.MaxKj = Tem(i + 2)(6)
            f.MinKj = Tem(i + 2)(7)

            f.MaxFj(2) = Tem(i + 3)(2)
            f.MinFj(2) = Tem(i + 3)(3)
            f.MaxKj = Tem(i + 3)(6)
            f.MinKj = Tem(i + 3)(7)

            EleF.Add(f)

        Next

        Return EleF
    End Function

    ''' <summary>
    ''' Reads the summary through InputArray0 two rows per element, end i then end j, including
    ''' slots 0 and 1 of Fi and Fj; the limit column is not read back.
    ''' </summary>
    Public Overrides Function GetEleSumForce(Ele As DataElement) As List(Of Force)

        Dim Tem As List(Of String)()
        Tem = InputArray0()

        If (Tem Is Nothing) Then Return Nothing

        Dim Rows = UBound(Tem) + 1


        Dim EleF As List(Of Force) = Nothing
        EleF = New List(Of Force)()

        For i = 0 To UBound(Tem) Step 2
            If (Tem(i)(0) = "") Then
                Continue For
            End If
            Dim f As Force = New Force()
            ReDim f.MaxFi(2)
            ReDim f.MinFi(2)
            ' Fi and Fj are sized here as well because this file, unlike the per-load-case one,
            ' carries their values.
            ReDim f.Fi(2)
            ReDim f.MaxFj(2)
            ReDim f.MinFj(2)
            ReDim f.Fj(2)

            f.EleID = Tem(i)(0)
            f.NI = Ele.Eles(f.EleID - 1).NI
            f.NJ = Ele.Eles(f.EleID - 1).NJ
            f.MaxFi(1) = Tem(i)(2)
            f.MaxFi(2) = Tem(i)(3)

            f.MinFi(1) = Tem(i)(4)
            f.MinFi(2) = Tem(i)(5)
            f.MaxKi = Tem(i)(6)
            f.MinKi = Tem(i)(7)
            f.Fi(0) = Tem(i)(8)
            f.Fi(1) = Tem(i)(9)

            f.MaxFj(1) = Tem(i + 1)(2)
            f.MaxFj(2) = Tem(i + 1)(3)
            f.MinFj(1) = Tem(i + 1)(4)
            f.MinFj(2) = Tem(i + 1)(5)
            f.MaxKj = Tem(i + 1)(6)
            f.MinKj = Tem(i + 1)(7)
            f.Fj(0) = Tem(i + 1)(8)
            f.Fj(1) = Tem(i + 1)(9)
            EleF.Add(f)

        Next
        Return EleF
    End Function


End Class
