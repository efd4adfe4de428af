''' <summary>
''' Keeps the abutment's size stations, turns them into height segments, and reads or writes them in
''' a binary size file.
''' </summary>
Public Class AbutmentPlane

    Public ConcreteID As SystemData.ConcreteID
    ''' <summary>
    ''' Record count from the last file read or write; GetDatas does not change it.
    ''' </summary>
    Public DataCount As Integer
    Public Datas As List(Of RegionU)

    Public Sub New(ByVal PierMain As PierMain)
        Me.PierMain = PierMain
    End Sub

    Public PierMain As PierMain
    ''' <summary>
    ''' 截面类型
    ''' </summary>
    Public Enum AbutmentType
        重力式桥台 = 0
        耳墙式 = 1
        无台帽 = 2
        无台身 = 3
        多柱式 = 4
    End Enum
    ''' <summary>
    ''' 部件类型号
    ''' </summary>
    Public ReadOnly Property TypeID As Short
        Get
            ' Always 0 for this class.
            Return 0
        End Get
    End Property
    ''' <summary>
    ''' 截面尺寸分段文件,无数据时可以为空
    ''' </summary>
    Public Overridable ReadOnly Property SizeFileID As String
        Get
            ' Recomputed from PierMain.GetDataPath on every access.
            Return PierMain.GetDataPath & "\OF\OFSec.Ȧ"
        End Get
    End Property
    ''' <summary>
    ''' 分段配筋文件,无数据时可以为空
    ''' </summary>
    Public Overridable ReadOnly Property BarFileID As String
        Get
            Return PierMain.GetDataPath & "\OF\OFBar.Ȧ"
        End Get
    End Property
    ''' <summary>
    ''' 获取数据
    ''' </summary>
    Public Function GetDatas() As List(Of RegionU)
        Dim RtnValue As List(Of RegionU)
        Dim Cnt As Integer
        Dim DataU As RegionU
        Dim DataD As RegionU
        If Me.Datas Is Nothing Then
            Return Nothing
        End If
        RtnValue = New List(Of RegionU)
        For Cnt = 0 To Me.Datas.Count - 2
            DataU = Me.Datas(Cnt)
            If DataU.Zn - Me.Datas(Cnt + 1).Zn > 0.001 Then
                DataD = New RegionU
                DataD.Zi = Me.Datas(Cnt).Zn
                DataD.MidWidthI = Me.Datas(Cnt).MidWidthN
                DataD.LeftWallWidthI0 = Me.Datas(Cnt).LeftWallWidthN0
                DataD.LeftWallWidthI1 = Me.Datas(Cnt).LeftWallWidthN1
                DataD.RightWallWidthI0 = Me.Datas(Cnt).RightWallWidthN0
                DataD.RightWallWidthI1 = Me.Datas(Cnt).RightWallWidthN1
                DataD.Zj = Me.Datas(Cnt + 1).Zn
                DataD.MidWidthJ = Me.Datas(Cnt + 1).MidWidthN
                DataD.LeftWallWidthJ0 = Me.Datas(Cnt + 1).LeftWallWidthN0
                DataD.LeftWallWidthJ1 = Me.Datas(Cnt + 1).LeftWallWidthN1
                DataD.RightWallWidthJ0 = Me.Datas(Cnt + 1).RightWallWidthN0
                DataD.RightWallWidthJ1 = Me.Datas(Cnt + 1).RightWallWidthN1
                RtnValue.Add(DataD)
            End If
        Next
        Return RtnValue
    End Function

    ''' <summary>
    ''' 输入尺寸数据
    ''' </summary>
    Public Sub InputSize()

        ' Reads the layout WriteSize produces: the record count, six values per record in the same
        ' order, then ConcreteID. A missing file leaves Datas and DataCount unchanged.
        Dim Cnt As Integer
        Dim Data As RegionU

        If Not IO.File.Exists(SizeFileID) Then
            Exit Sub
        End If

        ' A read error is raised to the caller. Datas and DataCount are only replaced once every
        ' record has been read.
        Dim NewDatas As New List(Of RegionU)
        Dim NewCount As Integer

        FileOpen(1, SizeFileID, OpenMode.Binary)
        Try
            ' Binary file positions are 1-based, so reading starts at the first byte.
            Seek(1, 1)

            FileGetObject(1, NewCount)

            If NewCount > 0 Then
                For Cnt = 0 To NewCount - 1
                    Data = New RegionU
                    FileGetObject(1, Data.Zn)
                    FileGetObject(1, Data.MidWidthN)
                    FileGetObject(1, Data.LeftWallWidthN0)
                    FileGetObject(1, Data.LeftWallWidthN1)
                    FileGetObject(1, Data.RightWallWidthN0)
                    FileGetObject(1, Data.RightWallWidthN1)
                    NewDatas.Add(Data)
                Next
            End If
            FileGetObject(1, ConcreteID)
        Finally
            FileClose(1)
        End Try
        Me.Datas = NewDatas
        DataCount = NewCount
    End Sub

    Public Sub WriteSize()
        ' Writes only the Zn and N-width fields of each record, plus ConcreteID; the Zi/Zj segment
        ' fields are not stored. Nothing is written when Datas is Nothing.
        Dim Cnt As Integer
        Dim Data As RegionU

        If Me.Datas Is Nothing Then Exit Sub
        FileOpen(2, SizeFileID, OpenMode.Binary)
        DataCount = Me.Datas.Count
        FilePutObject(2, Me.Datas.Count)
        If Me.Datas.Count > 0 Then
            For Cnt = 0 To Me.Datas.Count - 1
                Data = Me.Datas(Cnt)
                FilePutObject(2, Data.Zn)
                FilePutObject(2, Data.MidWidthN)
                FilePutObject(2, Data.LeftWallWidthN0)
                FilePutObject(2, Data.LeftWallWidthN1)
                FilePutObject(2, Data.RightWallWidthN0)
                FilePutObject(2, Data.RightWallWidthN1)
            Next
        End If
        FilePutObject(2, ConcreteID)
        FileClose(2)
    End Sub

End Class
