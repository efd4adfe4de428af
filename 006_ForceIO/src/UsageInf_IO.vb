Imports Maths
Imports ElementForce
''' <summary>
''' Input Output Influence Line Data 
''' </summary>
Public Class UsageInf_IO : Inherits StageIO
    ''' <summary>Influence lines belong to the usage stage, 999.</summary>
    Public Sub New(ByVal Size As DataIO.BeamSize)
        MyBase.New(Size, "999")
    End Sub

    ''' <summary>
    ''' Write Influence Line Data for Element Force
    ''' </summary>
    Public Sub WriteInfForce(ByVal infF() As InfF)
        ' A Nothing argument writes no files, and an empty array gives NInf = 0, so the loops
        ' below do not run.
        If infF Is Nothing Then Exit Sub

        Dim DMax As Double
        Dim I, J, K As Integer
        Dim mxI, mxJ, Kmax As Integer
        Dim eKMax, eInfI, eInfJ As String
        ' NInf is the element count, because UBound is the last index: UBound 4 gives 5 elements,
        ' and each element gets one i-end file and one j-end file.
        Dim NInf As Integer = UBound(infF) + 1
        'Viết dữ liệu
        'Tạo ra chuỗi số liệu ghi File
        For mxI = 0 To NInf - 1
            eInfI = ""
            ' The row count comes from the x-array of curve 0. Curves 1 and 2 need at least as
            ' many Yi entries, because every row reads Yi(J) from all three.
            mxJ = UBound(infF(mxI).INFi(0).Xi) + 1
            For J = 0 To mxJ - 1
                ' FormatNumber rounds to 3 decimals and returns text, which is converted back into
                ' the Double DMax. For example, x = 2.34567 is written as 2.346.
                DMax = FormatNumber(infF(mxI).INFi(0).Xi(J), 3, TriState.True)
                eInfI = eInfI & DMax & Space
                For K = 0 To 2
                    ' Each row holds x and then the three ordinates, each divided by 1000 and
                    ' rounded to 7 decimals: 12345.678 becomes 12.345678. The readers below parse
                    ' these values without multiplying back.
                    DMax = FormatNumber(infF(mxI).INFi(K).Yi(J) / 1000, 7, TriState.True)
                    eInfI = eInfI & DMax & Space
                Next
                eInfI = eInfI & EnterKey
            Next

            ' InputInfForceI and InputInfForceIFile set this same DataID and Suffix pair, so
            ' writer and reader reach the same FileName. Changing either string here needs the
            ' matching change there.
            DataID = "InfForceI" & infF(mxI).EleID
            Suffix = "IF"
            ' WriteAllText replaces any existing file, so only the most recent write for each
            ' element is kept.
            IO.File.WriteAllText(FileName, eInfI)
        Next

        ' The second pass repeats the same row layout for the j end, using INFj and the
        ' "InfForceJ"/"JF" pair that InputInfForceJ reads back.
        For mxI = 0 To NInf - 1
            eInfJ = ""

            mxJ = UBound(infF(mxI).INFj(0).Xi) + 1
            For J = 0 To mxJ - 1
                DMax = FormatNumber(infF(mxI).INFj(0).Xi(J), 3, TriState.True)
                eInfJ = eInfJ & DMax & Space
                For K = 0 To 2
                    DMax = FormatNumber(infF(mxI).INFj(K).Yi(J) / 1000, 7, TriState.True)
                    eInfJ = eInfJ & DMax & Space
                Next
                eInfJ = eInfJ & EnterKey
            Next

            DataID = "InfForceJ" & infF(mxI).EleID
            Suffix = "JF"
            IO.File.WriteAllText(FileName, eInfJ)
        Next

    End Sub

    ''' <summary>
    ''' Write Influence Line Data for Nodal Displaccement
    ''' </summary>
    Public Sub WriteInfDisplacemant(ByVal infD() As NodeDis)
        If infD Is Nothing Then Exit Sub
        Dim DMax As Double
        Dim I, J, K As Integer
        Dim mxI, mxJ, Kmax As Integer
        Dim eKMax, eInfI, eInfJ As String

        Dim NInf As Integer = UBound(infD) + 1

        'Viết dữ liệu
        For mxI = 0 To NInf - 1
            ' Rows have the same layout as the element force rows, but the ordinates are not
            ' divided by 1000 and are rounded to 9 decimals.
            mxJ = UBound(infD(mxI).INF(0).Xi) + 1
            eInfI = ""
            For J = 0 To mxJ - 1
                DMax = FormatNumber(infD(mxI).INF(0).Xi(J), 3, TriState.True)
                eInfI = eInfI & DMax & Space
                For K = 0 To 2
                    DMax = FormatNumber(infD(mxI).INF(K).Yi(J), 9, TriState.True)
                    eInfI = eInfI & DMax & Space
                Next
                eInfI = eInfI & EnterKey
            Next
            ' InputInfDis and InputInfDisFile rebuild this "InfDis"/"ID" pair to find the file
            ' again.
            DataID = "InfDis" & infD(mxI).NodeID
            Suffix = "ID"
            IO.File.WriteAllText(FileName, eInfI)
        Next
    End Sub

    ''' <summary>
    ''' Write Influence Line Data for support reaction
    ''' </summary>
    Public Sub WriteInfSupport(ByVal InfS As List(Of SupportR))
        If InfS Is Nothing Then Exit Sub

        Dim DMax As Double
        Dim I, J, K As Integer
        Dim mxI, mxJ As Integer
        Dim eKMax, eInfI, eInfJ As String
        'Tạo ra chuỗi số liệu ghi File
        Dim mSubfix() As String = New String(2) {"FX", "FY", "MZ"}
        'Viết dữ liệu
        For mxI = 0 To InfS.Count - 1
            ' Each component K writes its own Xi(J), but the row count is taken only from
            ' INF(0).Xi.
            mxJ = UBound(InfS(mxI).INF(0).Xi) + 1

            For K = 0 To 2
                ' Only components with Enabled(K) set produce a file, so a support can have one,
                ' two or three files.
                If InfS(mxI).Enabled(K) = True Then
                    eInfI = ""
                    For J = 0 To mxJ - 1
                        Dim X, Y As Double
                        ' Each line has two columns: x rounded to 3 decimals, and the ordinate
                        ' divided by 1000 and rounded to 9 decimals.
                        X = FormatNumber(InfS(mxI).INF(K).Xi(J), 3, TriState.True) : Y = FormatNumber(InfS(mxI).INF(K).Yi(J) / 1000, 9, TriState.True)
                        eInfI = eInfI & X & Space & Y & EnterKey
                    Next
                    DataID = "RID" & InfS(mxI).NodeID
                    ' The suffix carries the component code, so a node with FX and MZ enabled gets
                    ' suffixes "RIDFXRID" and "RIDMZRID" under the same DataID. The support
                    ' readers take a complete file name instead of rebuilding this pair.
                    Suffix = "RID" & mSubfix(K) & "RID"
                    IO.File.WriteAllText(FileName, eInfI)
                End If
            Next
        Next


    End Sub

    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfForceIFile(ByVal EleID As String) As String
        DataID = "InfForceI" & EleID
        Suffix = "IF"
        ' This returns the file's text from GetString, while the functions without the File suffix
        ' return GetArray rows.
        Return GetString(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfForceJFile(ByVal EleID As String) As String
        DataID = "InfForceJ" & EleID
        Suffix = "JF"
        Return GetString(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfDisFile(ByVal NodeID As String) As String
        DataID = "InfDis" & NodeID
        Suffix = "ID"
        Return GetString(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfSupportFile(ByVal FileName As String) As String
        ' The FileName parameter shadows the inherited FileName, so the caller must pass the full
        ' name and DataID and Suffix play no part.
        Return GetString(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfForceI(ByVal EleID As String) As List(Of String)()
        DataID = "InfForceI" & EleID
        Suffix = "IF"
        ' GetInfForce indexes this result as one List per line, with field 0 as x and fields 1 to
        ' 3 as the three ordinates.
        Return GetArray(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfForceJ(ByVal EleID As String) As List(Of String)()
        DataID = "InfForceJ" & EleID
        Suffix = "JF"
        Return GetArray(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfDis(ByVal NodeID As String) As List(Of String)()
        DataID = "InfDis" & NodeID
        Suffix = "ID"
        Return GetArray(FileName)
    End Function
    ''' <summary>
    ''' Input Influence Line Data
    ''' </summary>
    Public Function InputInfSupport(ByVal FileName As String) As List(Of String)()
        Return GetArray(FileName)
    End Function


    ''' <summary>
    ''' Get Influence Line Data for Element Force from data file
    ''' </summary>
    Public Function GetInfForce(ByVal Ele As DataElement, ByVal EleID As Integer) As InfF
        ' Under On Error Resume Next, any failing statement, such as Double.Parse on a non-numeric
        ' field or an out-of-range Eles index, is skipped and execution carries on.
        On Error Resume Next
        Dim DNI As List(Of String)()
        Dim DNJ As List(Of String)()
        Dim InfF_ As New InfF()


        InfF_.EleID = EleID

        ' EleID is 1-based while Ele.Eles is 0-based, so element 3 reads Eles(2).
        InfF_.NI = Ele.Eles(InfF_.EleID - 1).NI
        InfF_.NJ = Ele.Eles(InfF_.EleID - 1).NJ
        ReDim InfF_.INFi(2)
        ReDim InfF_.INFj(2)

        ' The Integer EleID is converted to String to build the same names the writer used.
        DNI = InputInfForceI(EleID)
        DNJ = InputInfForceJ(EleID)

        On Error Resume Next
        Dim mxI As Integer
        For mxI = 0 To 2
            InfF_.INFi(mxI) = New Maths.Fx()
            InfF_.INFj(mxI) = New Maths.Fx()
            ' The buffers hold 10001 points (indexes 0 to 10000) and are trimmed once the real
            ' count is known.
            ReDim InfF_.INFi(mxI).Xi(10000)
            ReDim InfF_.INFi(mxI).Yi(10000)
            ReDim InfF_.INFj(mxI).Xi(10000)
            ReDim InfF_.INFj(mxI).Yi(10000)
        Next

        'Đọc thông tin điểm i
        Dim M As Integer = 0
        If Not DNI Is Nothing Then
            For mxI = 0 To UBound(DNI)
                ' Lines whose first field is empty, such as a trailing blank line, are skipped
                ' without advancing M, which keeps the stored points contiguous.
                If Not DNI(mxI)(0) = "" Then
                    ' The single x column is copied into all three curves, matching the writer,
                    ' which takes x from curve 0 only.
                    InfF_.INFi(0).Xi(M) = Double.Parse(DNI(mxI)(0))
                    InfF_.INFi(0).Yi(M) = Double.Parse(DNI(mxI)(1))
                    InfF_.INFi(1).Xi(M) = Double.Parse(DNI(mxI)(0))
                    InfF_.INFi(1).Yi(M) = Double.Parse(DNI(mxI)(2))
                    InfF_.INFi(2).Xi(M) = Double.Parse(DNI(mxI)(0))
                    InfF_.INFi(2).Yi(M) = Double.Parse(DNI(mxI)(3))
                    M += 1
                End If
            Next
        End If
        ' ReDim Preserve cuts each buffer to the M points read: 41 rows give Xi(0 To 40). With no
        ' i-end rows, the whole result becomes Nothing.
        If M > 0 Then
            For mxI = 0 To 2
                ReDim Preserve InfF_.INFi(mxI).Xi(M - 1)
                ReDim Preserve InfF_.INFi(mxI).Yi(M - 1)
            Next
        Else
            InfF_ = Nothing
        End If

        'Đọc thông tin điểm j
        M = 0
        ' The j end is read under the same rules, with M reset to 0.
        If Not DNJ Is Nothing Then
            For mxI = 0 To UBound(DNJ)
                If Not DNJ(mxI)(0) = "" Then
                    InfF_.INFj(0).Xi(M) = Double.Parse(DNJ(mxI)(0))
                    InfF_.INFj(0).Yi(M) = Double.Parse(DNJ(mxI)(1))
                    InfF_.INFj(1).Xi(M) = Double.Parse(DNJ(mxI)(0))
                    InfF_.INFj(1).Yi(M) = Double.Parse(DNJ(mxI)(2))
                    InfF_.INFj(2).Xi(M) = Double.Parse(DNJ(mxI)(0))
                    InfF_.INFj(2).Yi(M) = Double.Parse(DNJ(mxI)(3))
                    M += 1
                End If
            Next
        End If
        If M > 0 Then
            For mxI = 0 To 2
                ReDim Preserve InfF_.INFj(mxI).Xi(M - 1)
                ReDim Preserve InfF_.INFj(mxI).Yi(M - 1)
            Next
        Else
            ' No j-end rows also makes the result Nothing.
            InfF_ = Nothing
        End If

        Return InfF_
    End Function

    ''' <summary>
    ''' Get Influence Line Data for Node Displacement from data file
    ''' </summary>
    Public Function GetNodeDisInf(ByVal NodeID As Integer) As NodeDis
        ' When InputInfDis gives Nothing, the function returns before allocating anything.
        Dim DNI() As List(Of String) = InputInfDis(NodeID)
        If DNI Is Nothing Then Return Nothing
        ' NM starts at the Integer default of 0 and counts the points parsed.
        Dim mxI, NM As Integer

        Dim NDis As New NodeDis()
        NDis.NodeID = NodeID
        ReDim NDis.INF(2)

        On Error Resume Next
        Dim mxJ As Integer
        For mxJ = 0 To 2
            NDis.INF(mxJ) = New Maths.Fx()
            ReDim NDis.INF(mxJ).Xi(10000)
            ReDim NDis.INF(mxJ).Yi(10000)
        Next

        'Đọc thông tin
        For mxI = 0 To UBound(DNI)
            ' Blank-first-field lines are skipped so that NM indexes only real points.
            If Not DNI(mxI)(0) = "" Then
                NDis.INF(0).Xi(NM) = Double.Parse(DNI(mxI)(0))
                NDis.INF(0).Yi(NM) = Double.Parse(DNI(mxI)(1))
                NDis.INF(1).Xi(NM) = Double.Parse(DNI(mxI)(0))
                NDis.INF(1).Yi(NM) = Double.Parse(DNI(mxI)(2))
                NDis.INF(2).Xi(NM) = Double.Parse(DNI(mxI)(0))
                NDis.INF(2).Yi(NM) = Double.Parse(DNI(mxI)(3))
                NM += 1
            End If
        Next
        ' The three curves are trimmed to NM points. A file with no usable rows yields Nothing.
        If NM > 0 Then
            For mxJ = 0 To 2
                ReDim Preserve NDis.INF(mxJ).Xi(NM - 1)
                ReDim Preserve NDis.INF(mxJ).Yi(NM - 1)
            Next
        Else
            NDis = Nothing
        End If
        Return NDis
    End Function

    ''' <summary>
    ''' Get Influence Line Data for Support Reaction from data file
    ''' </summary>
    Public Function GetInfSupportR(ByVal FileName As String) As SupportR
        ' Each support file holds a single component, so the result carries one curve, and NodeID
        ' and Enabled are left unset.
        Dim DNI() As List(Of String) = InputInfSupport(FileName)
        If DNI Is Nothing Then Return Nothing
        Dim mxI, NM As Integer

        Dim NDis As New SupportR()

        ReDim NDis.INF(0)

        On Error Resume Next
        NDis.INF(0) = New Maths.Fx()
        ReDim NDis.INF(0).Xi(10000)
        ReDim NDis.INF(0).Yi(10000)

        'Đọc thông tin
        For mxI = 0 To UBound(DNI)
            If Not DNI(mxI)(0) = "" Then
                NDis.INF(0).Xi(NM) = Double.Parse(DNI(mxI)(0))
                ' Column 1 is the ordinate exactly as written, which is already divided by 1000.
                NDis.INF(0).Yi(NM) = Double.Parse(DNI(mxI)(1))
                NM += 1
            End If
        Next
        ' The single curve is trimmed to the NM points read, or the result is Nothing when none
        ' were found.
        If NM > 0 Then

            ReDim Preserve NDis.INF(0).Xi(NM - 1)
            ReDim Preserve NDis.INF(0).Yi(NM - 1)

        Else
            NDis = Nothing
        End If
        Return NDis
    End Function

End Class
