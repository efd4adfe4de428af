''' <summary>
''' 防撞侧墙
''' </summary>
''' <remarks></remarks>
Public Class SideBlock
    ''' <summary>
    ''' Stored as the last value in the .SB file. Input and Write always store both sides whatever
    ''' this flag holds.
    ''' </summary>
    Public SideBlolckMirror As Boolean      'False  左右相等   True  左右不相等
    ''' <summary>
    ''' Input always builds this with LeftSide True and RightTopSide with LeftSide False, since the
    ''' flag itself is not kept in the file.
    ''' </summary>
    Public LeftTopSide As DataSideBlock
    Public RightTopSide As DataSideBlock
    Private Pier As PierMain
    Public Sub New(ByVal PierMain As PierMain)
        Pier = PierMain
    End Sub
    Public ReadOnly Property FileName As String
        Get
            ' Same folder and file ID as the pad file, with the .SB extension.
            Return Pier.GetDataPath + "\" + Pier.FileID + ".SB"
        End Get
    End Property
    Public Sub Input()
#If Not c1 Then
        Dim pb As Boolean
        ' A missing file leaves both side objects as they were, which may be Nothing.
        pb = System.IO.File.Exists(FileName)
        If Not pb Then
            Exit Sub
        End If
        ' Any failing read from here on is skipped, so a short file leaves the remaining values at
        ' zero in the new objects.
        On Error Resume Next
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        LeftTopSide = New DataSideBlock
        With LeftTopSide
            ' Each side is eight Doubles in this order, starting with SideZ rather than LengthX.
            ' Write uses the same order, so a change must be made in both methods.
            FileGetObject(1, .SideZ)
            FileGetObject(1, .LengthX)
            FileGetObject(1, .Height)
            FileGetObject(1, .WidthTop)
            FileGetObject(1, .WidthBottom)
            FileGetObject(1, .SideDZ)
            FileGetObject(1, .CornerChamferDY)
            FileGetObject(1, .CornerChamferDZ)
            .LeftSide = True
        End With
        RightTopSide = New DataSideBlock
        With RightTopSide
            FileGetObject(1, .SideZ)
            FileGetObject(1, .LengthX)
            FileGetObject(1, .Height)
            FileGetObject(1, .WidthTop)
            FileGetObject(1, .WidthBottom)
            FileGetObject(1, .SideDZ)
            FileGetObject(1, .CornerChamferDY)
            FileGetObject(1, .CornerChamferDZ)
            .LeftSide = False
        End With
        FileGetObject(1, SideBlolckMirror)
        FileClose(1)
#End If
    End Sub
    ''' <summary>
    ''' 把数据写入文件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Write()
#If Not c1 Then
        Dim II As Integer = 0
        ' Unlike Input, there is no On Error Resume Next here, so a failure while opening or
        ' writing reaches the caller as an exception.
        FileOpen(2, FileName, OpenMode.Binary)
        Try
        With LeftTopSide
            FilePutObject(2, .SideZ)
            FilePutObject(2, .LengthX)
            FilePutObject(2, .Height)
            FilePutObject(2, .WidthTop)
            FilePutObject(2, .WidthBottom)
            FilePutObject(2, .SideDZ)
            FilePutObject(2, .CornerChamferDY)
            FilePutObject(2, .CornerChamferDZ)
        End With
        With RightTopSide
            FilePutObject(2, .SideZ)
            FilePutObject(2, .LengthX)
            FilePutObject(2, .Height)
            FilePutObject(2, .WidthTop)
            FilePutObject(2, .WidthBottom)
            FilePutObject(2, .SideDZ)
            FilePutObject(2, .CornerChamferDY)
            FilePutObject(2, .CornerChamferDZ)
        End With
        ' Written after both sides, matching the last read in Input.
        FilePutObject(2, SideBlolckMirror)
        Finally
        FileClose(2)
        End Try
#End If
    End Sub
End Class
