Public Class DataMidBeam
    Public BeamCount As Integer
    Public Datas As List(Of MidBeamData)
    Sub New(ByVal PierMain As PierMain)
        Me.PierMain = PierMain
    End Sub
    Public PierMain As PierMain
    ReadOnly Property FileIndex As String
        Get
            ' The file name is fixed and does not include FileID, so it changes only with the
            ' data folder.
            Return Me.PierMain.GetDataPath() & "\NzqQDataIndex2.dat"
        End Get
    End Property
    Public Sub Input()
        ' Under this flag nothing is read and Datas and BeamCount keep their values.
        If SystemConst.ReadDefaultValueForCheck Then
            Exit Sub
        End If
        '读入梁数据
        If Not System.IO.File.Exists(FileIndex) Then Exit Sub
        FileOpen(1, FileIndex, OpenMode.Binary)
        Try
        Seek(1, 1) 'Reset to Start of File
        ' The count comes first, then nine values per beam in the same order Write uses;
        ' changing either order breaks existing files.
        FileGetObject(1, BeamCount)
        ' With a count of zero or less, Datas keeps its previous list.
        If BeamCount > 0 Then
            Datas = New List(Of MidBeamData)
            For i As Integer = 0 To BeamCount - 1
                Dim MidBeamData As New MidBeamData
                FileGetObject(1, MidBeamData.Yi)
                FileGetObject(1, MidBeamData.WidthX)
                FileGetObject(1, MidBeamData.Height)
                FileGetObject(1, MidBeamData.TopDz)
                FileGetObject(1, MidBeamData.TopDy)
                FileGetObject(1, MidBeamData.LowDz)
                FileGetObject(1, MidBeamData.LowDy)
                FileGetObject(1, MidBeamData.EndSideDz)
                FileGetObject(1, MidBeamData.EndSideDx)
                Datas.Add(MidBeamData)
            Next
        End If
        Finally
            FileClose(1)
        End Try
    End Sub
    '写断面数据
    Public Sub Write()
        If SystemConst.InputWriteData Then
            ' An empty or missing list writes nothing, so the file on disk is left unchanged.
            If Datas Is Nothing OrElse Datas.Count = 0 Then Exit Sub
            ' BeamCount is synced to the list before writing, so the in-memory count matches
            ' the count stored in the file.
            BeamCount = Datas.Count
            FileOpen(2, FileIndex, OpenMode.Binary)
            Try
            FilePutObject(2, Datas.Count)
            For i As Integer = 0 To Datas.Count - 1
                Dim MidBeamData As MidBeamData = Datas(i)
                FilePutObject(2, MidBeamData.Yi)
                FilePutObject(2, MidBeamData.WidthX)
                FilePutObject(2, MidBeamData.Height)
                FilePutObject(2, MidBeamData.TopDz)
                FilePutObject(2, MidBeamData.TopDy)
                FilePutObject(2, MidBeamData.LowDz)
                FilePutObject(2, MidBeamData.LowDy)
                FilePutObject(2, MidBeamData.EndSideDz)
                FilePutObject(2, MidBeamData.EndSideDx)
            Next
            Finally
                FileClose(2)
            End Try
        End If
    End Sub
End Class
