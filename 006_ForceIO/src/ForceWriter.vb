Imports System.IO
Imports DataIO
Imports ElementForce
''' <summary>
''' Turns a list of element force records into two plain-text reports: a per-load-case item file and
''' a summary file. Each method builds the whole text in memory, one line per element end and case,
''' with fields joined by Space and lines ended by EnterKey. It then writes the text in a single
''' call, which replaces any earlier file at that path. WriteItemFile sets DataID to the load type
''' before it reads FileName, while WriteSumFile uses FileName0 and leaves DataID unchanged.
''' </summary>
Public Class ForceWriter
    Inherits ForceResultFile
    Sub New(Size As BeamSize, GroupID As String)
        MyBase.New(Size, GroupID)
    End Sub

    ''' <summary>
    ''' Writes four lines per element: component 1 at end i, component 2 at end i, then the same two
    ''' components at end j. Each line holds the ID, node label, max and min force, max and min
    ''' factor, and the two force-times-factor products. An empty list writes an empty file.
    ''' </summary>
    Friend Overrides Sub WriteItemFile(EleF As List(Of Force), LoadType As String)
        Dim i As Integer
        Dim MaxMS As Double
        Dim MinMs As Double

        Dim Fi_Max(7) As String
        Dim Fi_Min(7) As String
        Dim Fj_Max(7) As String
        Dim Fj_Min(7) As String

        Dim Fi_MaxS As String
        Dim Fi_MinS As String
        Dim Fj_MaxS As String
        Dim Fj_MinS As String
        Dim TempE As String = ""
        For i = 0 To EleF.Count - 1
            Fi_Max(0) = EleF(i).EleID
            Fi_Max(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fi_Max(2) = FormatNumber((EleF(i).MaxFi(1)), 1)
            Fi_Max(3) = FormatNumber((EleF(i).MinFi(1)), 1)
            Fi_Max(4) = FormatNumber((EleF(i).MaxKi), 1)
            Fi_Max(5) = FormatNumber((EleF(i).MinKi), 1)

            ' Each product pairs the max force with the max factor and the min force with the min
            ' factor, so MaxFi(1)=12.5 and MaxKi=2 give 25.
            MaxMS = EleF(i).MaxFi(1) * EleF(i).MaxKi
            MinMs = EleF(i).MinFi(1) * EleF(i).MinKi
            ' A digit count of -1 uses the regional default number of decimals, while the raw
            ' forces and factors above are fixed at one decimal.
            Fi_Max(6) = FormatNumber(MaxMS, -1)
            Fi_Max(7) = FormatNumber(MinMs, -1)

            Fi_Min(0) = EleF(i).EleID
            Fi_Min(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fi_Min(2) = FormatNumber((EleF(i).MaxFi(2)), 1)
            Fi_Min(3) = FormatNumber((EleF(i).MinFi(2)), 1)
            Fi_Min(4) = FormatNumber((EleF(i).MaxKi), 1)
            Fi_Min(5) = FormatNumber((EleF(i).MinKi), 1)

            MaxMS = EleF(i).MaxFi(2) * EleF(i).MaxKi
            MinMs = EleF(i).MinFi(2) * EleF(i).MinKi
            Fi_Min(6) = FormatNumber(MaxMS, -1)
            Fi_Min(7) = FormatNumber(MinMs, -1)

            Fj_Max(0) = EleF(i).EleID
            Fj_Max(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fj_Max(2) = FormatNumber((EleF(i).MaxFj(1)), 1)
            Fj_Max(3) = FormatNumber((EleF(i).MinFj(1)), 1)
            Fj_Max(4) = FormatNumber((EleF(i).MaxKj), 1)
            Fj_Max(5) = FormatNumber((EleF(i).MinKj), 1)

            MaxMS = EleF(i).MaxFj(1) * EleF(i).MaxKj
            MinMs = EleF(i).MinFj(1) * EleF(i).MinKj
            Fj_Max(6) = FormatNumber(MaxMS, -1)
            Fj_Max(7) = FormatNumber(MinMs, -1)

            Fj_Min(0) = EleF(i).EleID
            Fj_Min(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fj_Min(2) = FormatNumber((EleF(i).MaxFj(2)), 1)
            Fj_Min(3) = FormatNumber((EleF(i).MinFj(2)), 1)
            Fj_Min(4) = FormatNumber((EleF(i).MaxKj), 1)
            Fj_Min(5) = FormatNumber((EleF(i).MinKj), 1)


            MaxMS = EleF(i).MaxFj(2) * EleF(i).MaxKj
            MinMs = EleF(i).MinFj(2) * EleF(i).MinKj
            Fj_Min(6) = FormatNumber(MaxMS, -1)
            Fj_Min(7) = FormatNumber(MinMs, -1)


            Dim j As Integer
            Fi_MaxS = ""
            Fi_MinS = ""
            Fj_MaxS = ""
            Fj_MinS = ""
            ' The separator is appended after every field, including the last, so every line ends
            ' with a trailing separator.
            For j = 0 To 7
                Fi_MaxS = Fi_MaxS & Fi_Max(j) & Space
                Fi_MinS = Fi_MinS & Fi_Min(j) & Space
                Fj_MaxS = Fj_MaxS & Fj_Max(j) & Space
                Fj_MinS = Fj_MinS & Fj_Min(j) & Space
            Next
            TempE = TempE & Fi_MaxS & EnterKey & Fi_MinS & EnterKey & Fj_MaxS & EnterKey & Fj_MinS & EnterKey

        Next
        ' DataID is set here, after the loop and just before FileName is read for the write.
        DataID = LoadType
        File.WriteAllText(FileName, TempE)

    End Sub
    ''' <summary>
    ''' Writes two lines per element, one for end i and one for end j, to FileName0. Each line lists
    ''' max components 1 and 2, min components 1 and 2, both factors and a limit value.
    ''' </summary>
    Friend Overrides Sub WriteSumFile(EleF As List(Of Force))
        Dim i As Integer
        Dim Fi(), Fj() As Double

        Dim Fi_Tag(8) As String
        Dim Fj_Tag(8) As String

        Dim TempE As String = ""


        For i = 0 To EleF.Count - 1
            Fi = EleF(i).Fi
            Fj = EleF(i).Fj

            ReDim Preserve Fi(2)
            ReDim Preserve Fj(2)

            Fi_Tag(0) = EleF(i).EleID
            Fi_Tag(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fi_Tag(2) = FormatNumber((EleF(i).MaxFi(1)), 1)
            Fi_Tag(3) = FormatNumber((EleF(i).MaxFi(2)), 1)
            Fi_Tag(4) = FormatNumber((EleF(i).MinFi(1)), 1)
            Fi_Tag(5) = FormatNumber((EleF(i).MinFi(2)), 1)
            Fi_Tag(6) = FormatNumber((EleF(i).MaxKi), 1)
            Fi_Tag(7) = FormatNumber((EleF(i).MinKi), 1)
            ' Only component 1 forces and the end's max and min factors are passed to
            ' EvaluateLimit, so component 2 has no part in the limit column.
            Fi_Tag(8) = EvaluateLimit(EleF(i).MaxFi(1), EleF(i).MinFi(1), EleF(i).MaxKi, EleF(i).MinKi)


            Fj_Tag(0) = EleF(i).EleID
            Fj_Tag(1) = EleF(i).NI & " " & " " & " " & EleF(i).NJ & ") = "
            Fj_Tag(2) = FormatNumber((EleF(i).MaxFj(1)), 1)
            Fj_Tag(3) = FormatNumber((EleF(i).MaxFj(2)), 1)
            Fj_Tag(4) = FormatNumber((EleF(i).MinFj(1)), 1)
            Fj_Tag(5) = FormatNumber((EleF(i).MinFj(2)), 1)
            Fj_Tag(6) = FormatNumber((EleF(i).MaxKj), 1)
            Fj_Tag(7) = FormatNumber((EleF(i).MinKj), 1)
            Fj_Tag(8) = EvaluateLimit(EleF(i).MaxFj(1), EleF(i).MinFj(1), EleF(i).MaxKj, EleF(i).MinKj)

            Dim Fi_S, Fj_S As String
            Dim j As Integer
            Fi_S = ""
            Fj_S = ""
            ' There are nine fields here, against eight in the item file, because both components
            ' share one line and the limit value is added.
            For j = 0 To 8
                Fi_S = Fi_S & Fi_Tag(j) & Space
                Fj_S = Fj_S & Fj_Tag(j) & Space
            Next
            TempE = TempE & Fi_S & EnterKey & Fj_S & EnterKey
        Next


        File.WriteAllText(FileName0, TempE)

    End Sub

End Class
