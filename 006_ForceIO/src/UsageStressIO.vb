Imports System.IO
Imports ElementForce
Imports DataIO

''' <summary>
''' Writes and reads two text tables through the HW_mIO base. The stress methods always use
''' FileName0, and the force methods assign DataID before touching FileName. Rows hold
''' space-separated fields, and the readers below index them with the same column layout the writers
''' produce.
''' </summary>
Public Class UsageStressIO
    Inherits HW_mIO

    ''' <summary>
    ''' Passes the beam size and group ID straight to the base constructor, which holds all
    ''' file-naming state used here.
    ''' </summary>
    Public Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
        MyBase.New(Size, GroupID)
    End Sub

    ''' <summary>
    ''' Extension used for the per-element stress check table, written by WriteUsageEleStress and
    ''' read back by GetEleStress.
    ''' </summary>
    Public Overrides ReadOnly Property Suffix0() As String
        Get
            Return ".EleStress"
        End Get
    End Property

    ''' <summary>
    ''' Extension used for the combined-force table, written by WriteStressForce and read back by
    ''' GetEleForce.
    ''' </summary>
    Public Overrides ReadOnly Property Suffix() As String
        Get
            Return ".ItemF"
        End Get
    End Property

    ''' <summary>
    ''' Emits six lines per element: three for end I (components 0, 1, 2 of MaxFi/MinFi) followed by
    ''' three for end J (MaxFj/MinFj). EleQ and EleM are read with the same index i as EleF, so they
    ''' must hold at least as many entries in the same element order. Each line repeats the
    ''' element's K factors for its end.
    ''' </summary>
    Sub WriteStressForce(ByVal LoadType As String, ByVal EleF As List(Of Force), ByVal EleQ As List(Of Force), ByVal EleM As List(Of Force))
        Dim i As Integer, dnum As Integer
        Dim ccwrite As String
        Dim s0(15), s1(15), s2(15), s3(15), s4(15), s5(15) As String
        Dim Ltemp As String

        ccwrite = ""
        ' Only the first character of LoadType decides the column count below.
        Ltemp = Left(LoadType, 1)
        For i = 0 To EleF.Count - 1
            s0(0) = EleF(i).EleID
            s0(1) = EleF(i).NI & " to " & EleF(i).NJ & "M"
            ' FormatNumber with one decimal rounds before writing, for example 12.34 becomes
            ' "12.3", so values read back carry one decimal at most.
            s0(2) = FormatNumber(EleF(i).MaxFi(0), 1)
            s0(3) = FormatNumber(EleF(i).MinFi(0), 1)
            s0(4) = FormatNumber(EleQ(i).MaxFi(0), 1)
            s0(5) = FormatNumber(EleQ(i).MinFi(0), 1)
            s0(6) = FormatNumber(EleM(i).MaxFi(0), 1)
            s0(7) = FormatNumber(EleM(i).MinFi(0), 1)
            s0(8) = FormatNumber(EleF(i).MaxKi, 1)
            s0(9) = FormatNumber(EleF(i).MinKi, 1)
            s0(10) = FormatNumber(EleQ(i).MaxKi, 1)
            s0(11) = FormatNumber(EleQ(i).MinKi, 1)
            s0(12) = FormatNumber(EleM(i).MaxKi, 1)
            s0(13) = FormatNumber(EleM(i).MinKi, 1)
            s1(0) = EleF(i).EleID
            s1(1) = EleF(i).NI & " to " & EleF(i).NJ & "M"
            s1(2) = FormatNumber(EleF(i).MaxFi(1), 1)
            s1(3) = FormatNumber(EleF(i).MinFi(1), 1)
            s1(4) = FormatNumber(EleQ(i).MaxFi(1), 1)
            s1(5) = FormatNumber(EleQ(i).MinFi(1), 1)
            s1(6) = FormatNumber(EleM(i).MaxFi(1), 1)
            s1(7) = FormatNumber(EleM(i).MinFi(1), 1)
            s1(8) = FormatNumber(EleF(i).MaxKi, 1)
            s1(9) = FormatNumber(EleF(i).MinKi, 1)
            s1(10) = FormatNumber(EleQ(i).MaxKi, 1)
            s1(11) = FormatNumber(EleQ(i).MinKi, 1)
            s1(12) = FormatNumber(EleM(i).MaxKi, 1)
            s1(13) = FormatNumber(EleM(i).MinKi, 1)
            s2(0) = EleF(i).EleID
            s2(1) = EleF(i).NI & " to " & EleF(i).NJ & "M"
            s2(2) = FormatNumber(EleF(i).MaxFi(2), 1)
            s2(3) = FormatNumber(EleF(i).MinFi(2), 1)
            s2(4) = FormatNumber(EleQ(i).MaxFi(2), 1)
            s2(5) = FormatNumber(EleQ(i).MinFi(2), 1)
            s2(6) = FormatNumber(EleM(i).MaxFi(2), 1)
            s2(7) = FormatNumber(EleM(i).MinFi(2), 1)
            s2(8) = FormatNumber(EleF(i).MaxKi, 1)
            s2(9) = FormatNumber(EleF(i).MinKi, 1)
            s2(10) = FormatNumber(EleQ(i).MaxKi, 1)
            s2(11) = FormatNumber(EleQ(i).MinKi, 1)
            s2(12) = FormatNumber(EleM(i).MaxKi, 1)
            s2(13) = FormatNumber(EleM(i).MinKi, 1)
            s3(0) = EleF(i).EleID
            s3(1) = EleF(i).NJ & " to " & EleF(i).NJ & "M"
            s3(2) = FormatNumber(EleF(i).MaxFj(0), 1)
            s3(3) = FormatNumber(EleF(i).MinFj(0), 1)
            s3(4) = FormatNumber(EleQ(i).MaxFj(0), 1)
            s3(5) = FormatNumber(EleQ(i).MinFj(0), 1)
            s3(6) = FormatNumber(EleM(i).MaxFj(0), 1)
            s3(7) = FormatNumber(EleM(i).MinFj(0), 1)
            s3(8) = FormatNumber(EleF(i).MaxKj, 1)
            s3(9) = FormatNumber(EleF(i).MinKj, 1)
            s3(10) = FormatNumber(EleQ(i).MaxKj, 1)
            s3(11) = FormatNumber(EleQ(i).MinKj, 1)
            s3(12) = FormatNumber(EleM(i).MaxKj, 1)
            s3(13) = FormatNumber(EleM(i).MinKj, 1)
            s4(0) = EleF(i).EleID
            s4(1) = EleF(i).NJ & " to " & EleF(i).NJ & "M"
            s4(2) = FormatNumber(EleF(i).MaxFj(1), 1)
            s4(3) = FormatNumber(EleF(i).MinFj(1), 1)
            s4(4) = FormatNumber(EleQ(i).MaxFj(1), 1)
            s4(5) = FormatNumber(EleQ(i).MinFj(1), 1)
            s4(6) = FormatNumber(EleM(i).MaxFj(1), 1)
            s4(7) = FormatNumber(EleM(i).MinFj(1), 1)
            s4(8) = FormatNumber(EleF(i).MaxKj, 1)
            s4(9) = FormatNumber(EleF(i).MinKj, 1)
            s4(10) = FormatNumber(EleQ(i).MaxKj, 1)
            s4(11) = FormatNumber(EleQ(i).MinKj, 1)
            s4(12) = FormatNumber(EleM(i).MaxKj, 1)
            s4(13) = FormatNumber(EleM(i).MinKj, 1)
            s5(0) = EleF(i).EleID
            s5(1) = EleF(i).NJ & " to " & EleF(i).NJ & "M"
            s5(2) = FormatNumber(EleF(i).MaxFj(2), 1)
            s5(3) = FormatNumber(EleF(i).MinFj(2), 1)
            s5(4) = FormatNumber(EleQ(i).MaxFj(2), 1)
            s5(5) = FormatNumber(EleQ(i).MinFj(2), 1)
            s5(6) = FormatNumber(EleM(i).MaxFj(2), 1)
            s5(7) = FormatNumber(EleM(i).MinFj(2), 1)
            s5(8) = FormatNumber(EleF(i).MaxKj, 1)
            s5(9) = FormatNumber(EleF(i).MinKj, 1)
            s5(10) = FormatNumber(EleQ(i).MaxKj, 1)
            s5(11) = FormatNumber(EleQ(i).MinKj, 1)
            s5(12) = FormatNumber(EleM(i).MaxKj, 1)
            s5(13) = FormatNumber(EleM(i).MinKj, 1)

            Dim a1 As String = ""
            Dim b1 As String = ""
            Dim c1 As String = ""
            Dim d1 As String = ""
            Dim e1 As String = ""
            Dim f1 As String = ""

            ' For load types starting with "U" only columns 0 to 7 are written (ID, node label,
            ' max/min of F, Q, M). Other types add the six K columns 8 to 13, which GetEleForce
            ' expects unless the ItemID also starts with "U".
            If Ltemp = "U" Then
                For dnum = 0 To 7
                    a1 = a1 & s0(dnum) & Space
                    b1 = b1 & s1(dnum) & Space
                    c1 = c1 & s2(dnum) & Space
                    d1 = d1 & s3(dnum) & Space
                    e1 = e1 & s4(dnum) & Space
                    f1 = f1 & s5(dnum) & Space
                Next
            Else
                For dnum = 0 To 13
                    a1 = a1 & s0(dnum) & Space
                    b1 = b1 & s1(dnum) & Space
                    c1 = c1 & s2(dnum) & Space
                    d1 = d1 & s3(dnum) & Space
                    e1 = e1 & s4(dnum) & Space
                    f1 = f1 & s5(dnum) & Space
                Next
            End If
            ccwrite = ccwrite & _
            a1 & EnterKey & _
            b1 & EnterKey & _
            c1 & EnterKey & _
            d1 & EnterKey & _
            e1 & EnterKey & _
            f1 & EnterKey
        Next
        ' DataID is assigned before FileName is used, so the target file depends on LoadType
        ' joined with CheckResults. InputItemForceArray sets DataID the same way before reading.
        DataID = LoadType + CheckResults
        File.WriteAllText(FileName, ccwrite)
    End Sub

    Sub WriteUsageEleStress(ByVal bStress As List(Of EleStress))
        If bStress Is Nothing OrElse bStress.Count = 0 Then Return


        ' Slots 0 to 5 hold the section's six stresses and slots 6 to 9 the four element limits,
        ' which are shared by both ends.
        Dim ranger() As String = New String(9) {}
        Dim rangerj() As String = New String(9) {}
        Dim i As Integer
        Dim x As Integer, vstress1 As String, vstress2 As String
        Dim rangerstring As String = ""


        For i = 0 To bStress.Count - 1
            With bStress(i).SecStressI
                ranger(0) = .MaxTopStress
                ranger(1) = .MinTopStress
                ranger(2) = .MaxLowStress
                ranger(3) = .MinLowStress
                ranger(4) = .MaxZLStress
                ranger(5) = .MinZLStress
                ranger(6) = bStress(i).LimitedScc
                ranger(7) = bStress(i).LimitedSct
                ranger(8) = bStress(i).LimitedScp
                ranger(9) = bStress(i).LimitedStp
            End With
            ' The verdict is taken before formatting, from the same raw values that are printed.
            vstress1 = Usage11(ranger)
            With bStress(i).SecStressJ
                rangerj(0) = .MaxTopStress
                rangerj(1) = .MinTopStress
                rangerj(2) = .MaxLowStress
                rangerj(3) = .MinLowStress
                rangerj(4) = .MaxZLStress
                rangerj(5) = .MinZLStress
                rangerj(6) = bStress(i).LimitedScc
                rangerj(7) = bStress(i).LimitedSct
                rangerj(8) = bStress(i).LimitedScp
                rangerj(9) = bStress(i).LimitedStp
            End With
            vstress2 = Usage11(rangerj)
            With bStress(i)
                rangerstring = rangerstring & .EleID & Space & _
                    .NI & " to " & .NJ & "M" & Space
            End With
            ' The third argument forces a leading zero, so 0.5 prints as "0.50" and the reader
            ' gets a plain numeric field.
            For x = 0 To 9
                rangerstring = rangerstring & FormatNumber(ranger(x), 2, True) & Space
            Next
            rangerstring = rangerstring & vstress1 & EnterKey

            With bStress(i)
                rangerstring = rangerstring & .EleID & Space & _
                    .NI & " to " & .NJ & "M" & Space
            End With
            For x = 0 To 9
                rangerstring = rangerstring & FormatNumber(rangerj(x), 2, True) & Space
            Next
            rangerstring = rangerstring & vstress2 & EnterKey
        Next


        ' The whole table is built in memory and written in one call, replacing any previous file.
        File.WriteAllText(FileName0, rangerstring)
    End Sub

    ''' <summary>
    ''' Converts the ten strings to Double implicitly, so a non-numeric entry throws. Slots 0 to 3
    ''' are top/low max and min, 4 and 5 are the ZL max and min, and 6 to 9 are Scc, Sct, Scp, Stp.
    ''' It returns NO if the larger of the top and low maxima exceeds Scc, the smaller of the top
    ''' and low minima falls below Sct, ZL max exceeds Scp, or ZL min falls below Stp, each with
    ''' 0.001 tolerance.
    ''' </summary>
    Private Function Usage11(ByVal maxmium() As String) As String
        Dim jtopmaxi As Double, jtopmini As Double, jlowmaxi As Double, jlowmini As Double
        Dim jtopmaxj As Double, jtopminj As Double, jzlmax As Double, jzlmin As Double
        Dim flowmax As Double, flowmin As Double

        jtopmaxi = maxmium(0)
        jtopmini = maxmium(1)
        jlowmaxi = maxmium(2)
        jlowmini = maxmium(3)
        jtopmaxj = maxmium(4)
        jtopminj = maxmium(5)
        jzlmax = maxmium(6)
        jzlmin = maxmium(7)
        flowmax = maxmium(8)
        flowmin = maxmium(9)

        Usage11 = "OK"

        ' Worked case: with top max 10.2, low max 9.8 and Scc 10.2, 10.2 > 10.201 is false, giving
        ' OK. A top max of 10.202 gives NO.
        If Math.Max(jtopmaxi, jlowmaxi) > jzlmax + 0.001 Or Math.Min(jtopmini, jlowmini) < jzlmin - 0.001 Or jtopmaxj > flowmax + 0.001 Or jtopminj < flowmin - 0.001 Then
            Usage11 = "NO"
        End If


    End Function

    Function InputEleStressFile() As String
        ' Returns the stress table as raw text, without setting DataID, since FileName0 is used.
        Return StageIO.GetString(FileName0)
    End Function

    ''' <summary>
    ''' 读构件组合内力文件
    ''' </summary>
    ''' <param name="LoadType">10001 10002 10003 (WZ1 WZ2 WZ3)地震分项号</param>
    ''' <returns>试验文本内容</returns>
    Function InputItemForceFile(ByVal LoadType As String) As String
        ' DataID must be set before FileName is read, so the file for this LoadType is the one
        ' opened.
        DataID = LoadType
        Return StageIO.GetString(FileName)
    End Function

    ''' <summary>
    ''' 读构件的应力
    ''' </summary>
    Function InputEleStressArray() As List(Of String)()
        ' Each element of the result is used by GetEleStress as the fields of one line.
        Return StageIO.GetArray(FileName0)
    End Function

    ''' <summary>
    ''' 读荷载分类对应的组合后的内力数据
    ''' </summary>
    ''' <param name="LoadType">1 2 3 5 8 荷载分项</param>
    Function InputItemForceArray(ByVal LoadType As String) As List(Of String)()
        ' Same DataID-then-FileName order as InputItemForceFile.
        DataID = LoadType
        Return StageIO.GetArray(FileName)
    End Function

    ''' <summary>
    ''' Rebuilds six parallel lists from the force table. List ii takes column 2+ii (max F, min F,
    ''' max Q, min Q, max M, min M) for every element, so each list holds one Force per element in
    ''' file order.
    ''' </summary>
    Overridable Function GetEleForce(ByVal ItemID As String, ByVal Ele As DataElement) As List(Of Force)()
        Dim SR1() As List(Of String)
        Dim Force0 As Force()
        Dim Es As List(Of Force)()
        Dim k As Integer, Num As Integer, temphead As String
        Dim i As Integer, ii As Integer

        SR1 = InputItemForceArray(ItemID)
        ' A missing table yields Nothing rather than empty lists, so callers must check for
        ' Nothing.
        If SR1 Is Nothing Then Return Nothing

        Num = UBound(SR1, 1) + 1
        ReDim Es(5)
        ReDim Force0(5)
        ' Tables for "U" types carry no K columns, so MaxKi and MaxKj are fixed to 1 instead of
        ' being read.
        temphead = Left(ItemID, 1)
        For i = 0 To 5
            Es(i) = New List(Of Force)
        Next

        ' Rows are consumed in blocks of six. A row count that is not a multiple of six makes the
        ' k+5 access run past the array.
        For k = 0 To UBound(SR1, 1) Step 6
            ' A blank first field skips the whole six-row block.
            If SR1(k)(0) = "" Then Continue For

            For ii = 0 To 5
                Force0(ii) = Nothing
                ' The component arrays are sized to indices 0 to 2, matching the three lines per
                ' end.
                ReDim Force0(ii).Fi(2)
                ReDim Force0(ii).Fj(2)
                ReDim Force0(ii).MaxFj(2)
                ReDim Force0(ii).MinFj(2)
                ReDim Force0(ii).MaxFi(2)
                ReDim Force0(ii).MinFi(2)
                ReDim Force0(ii).MaxFj(2)
                ReDim Force0(ii).MinFj(2)

                Force0(ii).EleID = CInt(SR1(k)(0))
                ' EleID is 1-based against Ele.Eles, so an ID of 0 or above the element count
                ' throws.
                Force0(ii).NI = Ele.Eles(Force0(ii).EleID - 1).NI
                Force0(ii).NJ = Ele.Eles(Force0(ii).EleID - 1).NJ

                Force0(ii).Fi(0) = SR1(k + 0)(2 + ii)
                Force0(ii).Fi(1) = SR1(k + 1)(2 + ii)
                Force0(ii).Fi(2) = SR1(k + 2)(2 + ii)
                Force0(ii).Fj(0) = SR1(k + 3)(2 + ii)
                Force0(ii).Fj(1) = SR1(k + 4)(2 + ii)
                Force0(ii).Fj(2) = SR1(k + 5)(2 + ii)


                If temphead = "U" Then
                    Force0(ii).MaxKi = 1
                    Force0(ii).MaxKj = 1
                Else
                    Force0(ii).MaxKi = SR1(k + 0)(8 + ii)
                    Force0(ii).MaxKj = SR1(k + 3)(8 + ii)
                End If
                Es(ii).Add(Force0(ii))
            Next
        Next
        Return Es
    End Function

    Function GetEleStress(ByVal Ele As DataElement) As List(Of Force)()
        Dim TempEle As List(Of String)()

        Dim Force0 As Force()
        Dim Fs As List(Of Force)()
        Dim k As Integer, Num As Integer
        Dim ii As Integer, i As Integer

        TempEle = InputEleStressArray()

        If TempEle Is Nothing Then Return Nothing

        ReDim Fs(5)
        ReDim Force0(5)
        For k = 0 To 5
            Fs(k) = New List(Of Force)
        Next
        Num = UBound(TempEle, 1) + 1

        For i = 0 To UBound(TempEle, 1) Step 2
            If TempEle(i)(0) = "" Then Continue For

            For ii = 0 To 5
                Force0(ii) = Nothing

                ReDim Force0(ii).Fi(2)
                ReDim Force0(ii).Fj(2)
                Force0(ii).EleID = CInt(TempEle(i)(0))
                Force0(ii).NI = Ele.Eles(Force0(ii).EleID - 1).NI
                Force0(ii).NJ = Ele.Eles(Force0(ii).EleID - 1).NJ
                Force0(ii).Fi(0) = TempEle(i)(2 + ii)
                Force0(ii).Fj(0) = TempEle(i + 1)(2 + ii)
                Force0(ii).MaxKi = CDbl(TempEle(i)(8))
                Force0(ii).MinKi = CDbl(TempEle(i)(9))
                Force0(ii).MaxKj = CDbl(TempEle(i)(10))
                Force0(ii).MinKj = CDbl(TempEle(i)(11))
                ' Each Fs(ii) receives one entry per element, in file order.
                Fs(ii).Add(Force0(ii))
            Next
        Next
        Return Fs
    End Function
End Class
