Imports System.IO

''' <summary>
''' Writes and reads back support reaction files, one per load case, selected by setting DataID
''' before FileName is used.
''' </summary>
Public Class SupportR_IO
    Inherits ForceResultFile

    Public Overrides ReadOnly Property Suffix() As String
        Get
            Return "RCN"
        End Get
    End Property

    Sub New(ByVal Size As DataIO.BeamSize, ByVal GroupID As String)
        MyBase.New(Size, GroupID)
    End Sub

    ''' <summary>
    ''' Writes one line per node: ID, then max and min of index 0 from DisX, index 1 from DisY
    ''' and index 2 from DisA, each to two decimals. DisY and DisA are read at DisX's index, so
    ''' they need at least as many entries in the same node order. Only DisX is checked for
    ''' Nothing.
    ''' </summary>
    Sub WriteSupportRGroup(ByVal LoadType As String, ByVal DisX As List(Of ElementForce.SupportR), _
                                                        ByVal DisY As List(Of ElementForce.SupportR), _
                                                        ByVal DisA As List(Of ElementForce.SupportR))
        If Not OutResult Then Exit Sub
        If DisX Is Nothing Then Exit Sub
        Dim TextField(6) As String, I, J As Integer, FieldText As String, FieldALL As String = ""
        For I = 0 To DisX.Count - 1
            TextField(0) = DisX(I).NodeID
            TextField(1) = FormatNumber(DisX(I).MaxForce(0), 2)
            TextField(2) = FormatNumber(DisX(I).MinForce(0), 2)
            TextField(3) = FormatNumber(DisY(I).MaxForce(1), 2)
            TextField(4) = FormatNumber(DisY(I).MinForce(1), 2)
            TextField(5) = FormatNumber(DisA(I).MaxForce(2), 2)
            TextField(6) = FormatNumber(DisA(I).MinForce(2), 2)

            FieldText = ""
            For J = 0 To 6
                FieldText += TextField(J) & Space
            Next

            FieldALL += FieldText & EnterKey
        Next

        ' The load case goes into DataID before FileName is read for the write.
        DataID = LoadType
        File.WriteAllText(FileName, FieldALL)
    End Sub

    ''' <summary>
    ''' Sets DataID to the load case, then returns what StageIO.GetString gives for that
    ''' FileName.
    ''' </summary>
    Function InputSupportRFile(ByVal LoadType As String) As String
        DataID = LoadType
        Return StageIO.GetString(FileName)
    End Function

    ''' <summary>
    ''' Sets DataID to the load case, then returns StageIO.GetArray's result for that FileName
    ''' as an array of string lists.
    ''' </summary>
    Function InputSupportRGroup(ByVal LoadType As String) As List(Of String)()
        DataID = LoadType
        Return StageIO.GetArray(FileName)
    End Function

End Class
