Imports System.IO
Imports BeamData
Imports DataIO
Imports FormSet
''' <summary>
''' Holds the girder size and the message sink shared by the automatic data steps.
''' </summary>
Public Class AutoData
    Public MySize As BeamSize
    Public msg As ShowMsg
    Public Sub New(ByVal MySize As BeamSize, ByVal msg As ShowMsg)
        Me.MySize = MySize
        Me.msg = msg
    End Sub
    Public Sub Start(ByVal GetBar As Boolean)


    End Sub

    ''' <summary>
    ''' Makes sure one numbered subfolder exists under the force input path for each stage, from 1
    ''' to StageCount, plus a folder named 999. Folders that already exist are left as they are.
    ''' </summary>
    Private Sub SetDistURL(ByVal DataM As DataMain)
        Dim sPath As String = BeamMain.GetForceInputPath(MySize.UserID, MySize.BeamDir, MySize.BeamID, MySize.RailWay)
        Dim i As Integer
        Dim Exise As Boolean
        For i = 1 To DataM.StageCount
            Exise = Directory.Exists(sPath & "\" & i)
            If Not Exise Then My.Computer.FileSystem.CreateDirectory(sPath & "\" & i)
        Next

        Exise = Directory.Exists(sPath & "\" & 999)
        If Not Exise Then My.Computer.FileSystem.CreateDirectory(sPath & "\" & 999)

    End Sub

End Class
