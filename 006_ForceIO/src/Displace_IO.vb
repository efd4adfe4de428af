Imports StageIO
Imports ElementForce
Imports Section
Imports System.IO
Imports System.Math
Imports SysCS = System.Convert
''' <summary>
''' Writes and reads nodal displacement envelopes in one text file per load case, using the
''' naming and parsing of ForceResultFile with the suffix ".dis". Each public method sets DataID
''' to the load case before FileName is used, which selects the file. WriteDisGroup writes one
''' row per node with seven space-separated columns: node ID, then max and min for X, Y and
''' rotation. GetDis parses those rows back into three lists, one per direction.
''' </summary>
Public Class Displace_IO
    Inherits ForceResultFile


    Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
        MyBase.New(Size, GroupID)
    End Sub

    Public Overrides ReadOnly Property Suffix() As String
        Get
            Suffix = ".dis"
        End Get
    End Property


    ''' <summary>
    ''' The three lists must be index-aligned and at least as long as DisX; node IDs come from
    ''' DisX only. Values are multiplied by 1000, X and Y to 3 decimals and rotation to 4, so
    ''' 0.0004 becomes "0.400".
    ''' </summary>
    Sub WriteDisGroup(ByVal LoadType As String, ByVal DisX As List(Of NodeDis), DisY As List(Of NodeDis), DisA As List(Of NodeDis))
        Dim ID As Integer, Jj As Integer
        Dim Strs(6) As String
        Dim Ostr As String, Txt As String = ""

        For ID = 0 To DisX.Count - 1
            Strs(0) = DisX(ID).NodeID
            Strs(1) = FormatNumber(DisX(ID).MaxDis(0) * 1000, 3, TriState.True)
            Strs(2) = FormatNumber(DisX(ID).MinDis(0) * 1000, 3, TriState.True)
            Strs(3) = FormatNumber(DisY(ID).MaxDis(1) * 1000, 3, TriState.True)
            Strs(4) = FormatNumber(DisY(ID).MinDis(1) * 1000, 3, TriState.True)
            Strs(5) = FormatNumber(DisA(ID).MaxDis(2) * 1000, 4, TriState.True)
            Strs(6) = FormatNumber(DisA(ID).MinDis(2) * 1000, 4, TriState.True)
            Ostr = ""
            For Jj = 0 To 6
                Ostr = Ostr & Strs(Jj) & Space
            Next
            Txt &= Ostr & EnterKey
        Next
        ' DataID is set before FileName is read so the file matches the load case, and
        ' WriteAllText replaces any earlier content.
        DataID = LoadType
        File.WriteAllText(FileName, Txt)
    End Sub

    Function InputDisFile(ByVal LoadType As String) As String
        DataID = LoadType
        InputDisFile = StageIO.GetString(FileName)
    End Function

    Function InputDisGroup(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        InputDisGroup = StageIO.GetArray(FileName)
    End Function

    Function GetDis(ByVal ItemID As String) As List(Of NodeDis)()
        Dim Data() As List(Of String)
        Dim ID As Integer, Ni As Integer, Jj As Integer
        Dim Dis() As NodeDis, Disp() As List(Of NodeDis)

        ' Values are read back as written, already multiplied by 1000; a missing file gives
        ' Nothing instead of empty lists.
        Data = InputDisGroup(ItemID)
        If Data Is Nothing Then Return Nothing
        Ni = UBound(Data) + 1
        ReDim Disp(2)
        ReDim Dis(2)
        For ID = 0 To 2
            Disp(ID) = New List(Of NodeDis)
        Next
        For ID = 0 To UBound(Data)
            ' Rows with an empty first field, such as a trailing blank line, are skipped.
            If Data(ID)(0) = "" Then Continue For
            For Jj = 0 To 2
                Dis(Jj) = New NodeDis
                ' Each NodeDis gets three-slot arrays, but only the slot for its own direction
                ' is filled; the other slots stay 0.
                ReDim Dis(Jj).MaxDis(2)
                ReDim Dis(Jj).MinDis(2)
            Next
            Dis(0).NodeID = CType(Data(ID)(0), Integer)
            Dis(1).NodeID = CType(Data(ID)(0), Integer)
            Dis(2).NodeID = CType(Data(ID)(0), Integer)

            Dis(0).MaxDis(0) = CType(Data(ID)(1), Double)
            Dis(0).MinDis(0) = CType(Data(ID)(2), Double)

            Dis(1).MaxDis(1) = CType(Data(ID)(3), Double)
            Dis(1).MinDis(1) = CType(Data(ID)(4), Double)

            Dis(2).MaxDis(2) = CType(Data(ID)(5), Double)
            Dis(2).MinDis(2) = CType(Data(ID)(6), Double)

            Disp(0).Add(Dis(0))
            Disp(1).Add(Dis(1))
            Disp(2).Add(Dis(2))
        Next
        Return Disp
    End Function


End Class
