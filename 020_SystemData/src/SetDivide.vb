Imports System.IO
Imports System.IO.File
Imports System.Environment

''' <summary>
''' Eight division step values, saved per user as consecutive Doubles in a binary file. The file
''' holds no names or tags, so Input and Write must keep the same field order.
''' </summary>
Public Class SetDivide
    Public PierHDivide As Double
    Public PileLDivide As Double
    Public BaseCoverH As Double
    Public AltitudeDivide As Double
    Public BeamBottomDivide As Double
    Public SolidDivide As Double
    Public PlaneCurveDivide As Double
    Public PrestressDivide As Double

    Private UserID As String

    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub

    ''' <summary>
    ''' Built from DataPath for this user plus a fixed relative file under Params.
    ''' </summary>
    Public ReadOnly Property FileName As String
        Get
            Return DataPath(UserID) & "Params\DivideParams.txt"
        End Get
    End Property

    ''' <summary>
    ''' If the file is missing, the fields keep their current values (zero on a new instance).
    ''' Partition then swaps those zeros for defaults.
    ''' </summary>
    Public Sub Input()
        ' Read errors are skipped, so a short or damaged file leaves the remaining fields at their
        ' prior values instead of throwing.
        On Error Resume Next

        If System.IO.File.Exists(FileName) Then
            FileOpen(21, FileName, OpenMode.Binary)
            ' In VB file I/O position 1 is the first byte, so reading starts at the first stored
            ' value.
            Seek(21, 1)
            FileGetObject(21, PierHDivide)
            FileGetObject(21, PileLDivide)
            FileGetObject(21, BaseCoverH)
            FileGetObject(21, AltitudeDivide)
            FileGetObject(21, BeamBottomDivide)
            FileGetObject(21, SolidDivide)
            FileGetObject(21, PlaneCurveDivide)
            FileGetObject(21, PrestressDivide)
            FileClose(21)
        End If

        Partition()
    End Sub
    ''' <summary>
    ''' Fills in unset values: a zero step becomes a fixed default, e.g. PierHDivide 0 becomes 0.5.
    ''' Negative values pass through unchanged.
    ''' </summary>
    Private Sub Partition()
        If PierHDivide = 0 Then PierHDivide = 0.5
        If PileLDivide = 0 Then PileLDivide = 1
        ' BaseCoverH uses a threshold instead of zero, so 0.05 read from the file becomes 0.5
        ' while 0.1 is kept.
        If BaseCoverH < 0.1 Then BaseCoverH = 0.5
        If AltitudeDivide = 0 Then AltitudeDivide = 0.001
        If BeamBottomDivide = 0 Then BeamBottomDivide = 0.5
        If SolidDivide = 0 Then SolidDivide = 0.1
        If PlaneCurveDivide = 0 Then PlaneCurveDivide = 0.5
        If PrestressDivide = 0 Then PrestressDivide = 0.5
    End Sub

    ''' <summary>
    ''' Writes the eight fields in the order Input reads them.
    ''' </summary>
    Public Sub Write()
        FileOpen(11, FileName, OpenMode.Binary)
        Try
            FilePutObject(11, PierHDivide)
            FilePutObject(11, PileLDivide)
            FilePutObject(11, BaseCoverH)
            FilePutObject(11, AltitudeDivide)
            FilePutObject(11, BeamBottomDivide)
            FilePutObject(11, SolidDivide)
            FilePutObject(11, PlaneCurveDivide)
            FilePutObject(11, PrestressDivide)
        Finally
            FileClose(11)
        End Try
    End Sub
End Class
