Public Class DataBeam
    Private PierMain As PierMain
    Sub New(ByVal PierMain As PierMain)
        Me.PierMain = PierMain
    End Sub
    ''' <summary>
    ''' Built from the data folder, "\tsb", the pier's FileID and ".dat", so each FileID gets
    ''' its own file; Input and Write both use this path, so the field order they use must stay
    ''' identical.
    ''' </summary>
    ReadOnly Property FileName As String
        Get
            Return PierMain.GetDataPath() & "\tsb" & PierMain.FileID & ".dat"
        End Get
    End Property
    Public ConcreteID As SystemData.ConcreteID
    Public Ex As Double
    Public Ez As Double
    Public SecCount As Integer
    Public InputSec As List(Of TopBeamSecton) '输入：标准断面
    ''' <summary>
    ''' Pairs each section with the next one, giving at most SecCount - 1 segments; a pair is
    ''' kept only when Y0 falls by more than 0.001 from section i to i + 1, unless
    ''' InputAllClosePlane keeps every pair. Example: Y0 values 5, 5, 4 give one segment, from
    ''' the second to the third section, because 5 - 5 is skipped and 5 - 4 = 1 is kept.
    ''' </summary>
    Public Function GetPlaneSection() As List(Of PlaneSetion) '根据输入节点 和标准断面数据 计算 每个分离断面
        If Not SystemConst.InputAllClosePlane Then
            ' Missing or empty input returns Nothing rather than an empty list, so callers
            ' must handle both results.
            If InputSec Is Nothing OrElse InputSec.Count = 0 Then Return Nothing
        End If
        Dim Result As New List(Of PlaneSetion)
        ' The bound comes from SecCount, not InputSec.Count, so SecCount must not exceed the
        ' list length.
        For i As Integer = 0 To SecCount - 2
            If SystemConst.InputAllClosePlane OrElse (InputSec(i).Y0 - InputSec(i + 1).Y0) > 0.001 Then
                Dim PlaneSetion As New PlaneSetion
                PlaneSetion.SecI = InputSec(i)
                PlaneSetion.SecJ = InputSec(i + 1)
                Result.Add(PlaneSetion)
            End If
        Next
        Return Result
    End Function
    Public Sub Input()
        ' Under this flag nothing is read and all fields keep their current values.
        If SystemConst.ReadDefaultValueForCheck Then
            Exit Sub
        End If
        '读入梁数据
        If Not System.IO.File.Exists(FileName) Then Exit Sub
        FileOpen(1, FileName, OpenMode.Binary)
        Try
        ' VB file positions start at 1, so this is the first byte.
        Seek(1, 1) 'Reset to Start of File
        FileGetObject(1, SecCount)
        ' A count of zero leaves InputSec as it was, but ConcreteID, Ex and Ez are still read
        ' after it.
        If SecCount > 0 Then
            InputSec = New List(Of TopBeamSecton)
            For i As Integer = 0 To SecCount - 1
                Dim Sort As New TopBeamSecton
                FileGetObject(1, Sort.X0)
                FileGetObject(1, Sort.Y0)
                FileGetObject(1, Sort.Z0)
                FileGetObject(1, Sort.Width0)
                FileGetObject(1, Sort.Height0)
                FileGetObject(1, Sort.Dx0)
                FileGetObject(1, Sort.Dz0)
                FileGetObject(1, Sort.Slope0)
                InputSec.Add(Sort)
            Next
        End If
        FileGetObject(1, ConcreteID)
        FileGetObject(1, Ex)
        FileGetObject(1, Ez)
        Finally
            FileClose(1)
        End Try
    End Sub
    Public Sub Write()
        If SystemConst.InputWriteData Then
            ' Nothing is written when there are no sections, so an existing file keeps its old
            ' contents.
            If InputSec Is Nothing OrElse InputSec.Count = 0 Then Exit Sub
            FileOpen(2, FileName, OpenMode.Binary)
            FilePutObject(2, InputSec.Count)
            For i As Integer = 0 To SecCount - 1
                Dim Sort As TopBeamSecton = InputSec(i)
                FilePutObject(2, Sort.X0)
                FilePutObject(2, Sort.Y0)
                FilePutObject(2, Sort.Z0)
                FilePutObject(2, Sort.Width0)
                FilePutObject(2, Sort.Height0)
                FilePutObject(2, Sort.Dx0)
                FilePutObject(2, Sort.Dz0)
                FilePutObject(2, Sort.Slope0)
            Next

            FilePutObject(2, ConcreteID)
            FilePutObject(2, Ex)
            FilePutObject(2, Ez)
            FileClose(2)
        End If
    End Sub
End Class
