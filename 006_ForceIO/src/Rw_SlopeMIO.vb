Imports System.IO

''' <summary>
''' Writes slope element results as text lines whose fields are each followed by Space. Item
''' files give one line per element end and force component, with products by factor; the sum
''' file gives one line per element end.
''' </summary>
Public Class Rw_SlopeMIO
    Inherits ForceResultFile
    Public Overrides ReadOnly Property Suffix() As String
        Get
            Return "Qmd"
        End Get
    End Property

    Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
        MyBase.New(Size, GroupID)
    End Sub

    ''' <summary>
    ''' Builds the whole text in memory and writes it in one call. Each element gets four lines
    ''' in fixed order: i end with index 1, i end with index 2, j end with index 1, j end with
    ''' index 2. Each line holds the ID, the node pair, max, min, max factor, min factor and the
    ''' two products. Nothing is written when OutResult is False, and an empty list overwrites
    ''' the file with empty text.
    ''' </summary>
    Friend Overrides Sub WriteItemFile(ByVal EleF As List(Of ElementForce.Force), ByVal LoadType As String)
        If Not OutResult Then Exit Sub
        ' Each array holds the eight fields of one line, at indices 0 to 7, matching the join
        ' loop below.
        Dim PLateI(7), MLateI(7), PLateJ(7), MLateJ(7), TextField, FieldI, FieldMI, FieldJ, FieldMJ As String
        Dim PK, mk As Double, I, J As Integer
        TextField = ""
        For I = 0 To EleF.Count - 1
            PLateI(0) = EleF(I).EleID
            ' With NI 3 and NJ 4 this gives 3 - 4 followed by a double-quote character.
            PLateI(1) = EleF(I).NI & " - " & EleF(I).NJ & ControlChars.Quote
            ' One decimal place; FormatNumber also applies digit grouping from the regional
            ' settings.
            PLateI(2) = FormatNumber(EleF(I).MaxFi(1), 1)
            PLateI(3) = FormatNumber(EleF(I).MinFi(1), 1)
            PLateI(4) = FormatNumber(EleF(I).MaxKi, 1)
            PLateI(5) = FormatNumber(EleF(I).MinKi, 1)
            ' Products use the unrounded values and the default digit count, so they can
            ' differ from the printed fields. For example, 12.46 times 1.26 prints 15.70,
            ' while the printed 12.5 and 1.3 multiply to 16.25.
            PK = EleF(I).MaxFi(1) * EleF(I).MaxKi
            mk = EleF(I).MinFi(1) * EleF(I).MinKi
            PLateI(6) = FormatNumber(PK)
            PLateI(7) = FormatNumber(mk)

            MLateI(0) = EleF(I).EleID
            MLateI(1) = EleF(I).NI & " - " & EleF(I).NJ & ControlChars.Quote
            MLateI(2) = FormatNumber(EleF(I).MaxFi(2), 1)
            MLateI(3) = FormatNumber(EleF(I).MinFi(2), 1)
            MLateI(4) = FormatNumber(EleF(I).MaxKi, 1)
            MLateI(5) = FormatNumber(EleF(I).MinKi, 1)
            ' Both components at the i end share the same MaxKi and MinKi factors; the j end
            ' uses MaxKj and MinKj instead.
            PK = EleF(I).MaxFi(2) * EleF(I).MaxKi
            mk = EleF(I).MinFi(2) * EleF(I).MinKi
            MLateI(6) = FormatNumber(PK)
            MLateI(7) = FormatNumber(mk)

            PLateJ(0) = EleF(I).EleID
            PLateJ(1) = EleF(I).NI & " - " & EleF(I).NJ & ControlChars.Quote
            PLateJ(2) = FormatNumber(EleF(I).MaxFj(1), 1)
            PLateJ(3) = FormatNumber(EleF(I).MinFj(1), 1)
            PLateJ(4) = FormatNumber(EleF(I).MaxKj, 1)
            PLateJ(5) = FormatNumber(EleF(I).MinKj, 1)
            PK = EleF(I).MaxFj(1) * EleF(I).MaxKj
            mk = EleF(I).MinFj(1) * EleF(I).MinKj
            PLateJ(6) = FormatNumber(PK)
            PLateJ(7) = FormatNumber(mk)

            MLateJ(0) = EleF(I).EleID
            MLateJ(1) = EleF(I).NI & " - " & EleF(I).NJ & ControlChars.Quote
            MLateJ(2) = FormatNumber(EleF(I).MaxFj(2), 1)
            MLateJ(3) = FormatNumber(EleF(I).MinFj(2), 1)
            MLateJ(4) = FormatNumber(EleF(I).MaxKj, 1)
            MLateJ(5) = FormatNumber(EleF(I).MinKj, 1)
            PK = EleF(I).MaxFj(2) * EleF(I).MaxKj
            mk = EleF(I).MinFj(2) * EleF(I).MinKj
            MLateJ(6) = FormatNumber(PK)
            MLateJ(7) = FormatNumber(mk)

            ' Cleared for each element so one element's lines never carry into the next.
            FieldI = "" : FieldMI = "" : FieldJ = "" : FieldMJ = ""
            For J = 0 To 7
                ' Space follows every field, including the last, so each line ends with a
                ' separator before EnterKey.
                FieldI += PLateI(J) & Space
                FieldMI += MLateI(J) & Space
                FieldJ += PLateJ(J) & Space
                FieldMJ += MLateJ(J) & Space
            Next
            TextField += FieldI & EnterKey & FieldMI & EnterKey & FieldJ & EnterKey & FieldMJ & EnterKey
        Next
        ' DataID takes the load case after the text is built and before FileName is read for
        ' the write.
        DataID = LoadType
        File.WriteAllText(FileName, TextField)
    End Sub

    ''' <summary>
    ''' Writes two lines per element, i end then j end. Fields are ID, node pair, max of index
    ''' 1, max of index 2, min of index 1, min of index 2, max factor and min factor, with no
    ''' products. DataID is not assigned here, so FileName is read with whatever DataID
    ''' currently holds.
    ''' </summary>
    Friend Overrides Sub WriteSumFile(ByVal EleF As List(Of ElementForce.Force))
        If Not OutResult Then Exit Sub
        Dim PLateI(7), PLateJ(7), TextField, FieldI, FieldJ As String
        Dim N1(), N2() As Double, i, j As Integer
        TextField = ""

        For i = 0 To EleF.Count - 1
            N1 = EleF(i).Fi : N2 = EleF(i).Fj
            ReDim Preserve N1(2) : ReDim Preserve N2(2)

            PLateI(0) = EleF(i).EleID
            PLateI(1) = EleF(i).NI & " - " & EleF(i).NJ & ControlChars.Quote
            ' Maximums come before minimums here, unlike the item file's max, min pairs per
            ' component.
            PLateI(2) = FormatNumber(EleF(i).MaxFi(1), 1)
            PLateI(3) = FormatNumber(EleF(i).MaxFi(2), 1)
            PLateI(4) = FormatNumber(EleF(i).MinFi(1), 1)
            PLateI(5) = FormatNumber(EleF(i).MinFi(2), 1)
            PLateI(6) = FormatNumber(EleF(i).MaxKi, 1)
            PLateI(7) = FormatNumber(EleF(i).MinKi, 1)

            PLateJ(0) = EleF(i).EleID
            PLateJ(1) = EleF(i).NI & " - " & EleF(i).NJ & ControlChars.Quote
            PLateJ(2) = FormatNumber(EleF(i).MaxFj(1), 1)
            PLateJ(3) = FormatNumber(EleF(i).MaxFj(2), 1)
            PLateJ(4) = FormatNumber(EleF(i).MinFj(1), 1)
            PLateJ(5) = FormatNumber(EleF(i).MinFj(2), 1)
            PLateJ(6) = FormatNumber(EleF(i).MaxKj, 1)
            PLateJ(7) = FormatNumber(EleF(i).MinKj, 1)

            FieldI = "" : FieldJ = ""
            For j = 0 To 7
                FieldI += PLateI(j) & Space
                FieldJ += PLateJ(j) & Space
            Next
            TextField += FieldI & EnterKey & FieldJ & EnterKey

        Next

        ' Writes all lines in one call, replacing any existing content of the file.
        File.WriteAllText(FileName, TextField)
    End Sub

End Class
