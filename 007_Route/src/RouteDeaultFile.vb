Imports System.Collections.Generic
Imports DataIO

''' <summary>
''' Holds the user's default route choice. It is saved to and read from a binary .dat file in the
''' application folder, named after Http.HttpTool.keyname.
''' </summary>
Public Class RouteDeaultFile
    Public UserID As String    '用户信息
    Public RouteType As String
    Public RouteID As String
    Public cFile As String
    Public RailWay As String   '是否是地铁设计

    Public Sub New(ByVal UserID As String, ByVal RouteType As String, ByVal RouteID As String, ByVal RailWay As Boolean)
        Me.UserID = UserID
        Me.RouteType = RouteType
        Me.RouteID = RouteID
        ' The Boolean is stored in a String field, so it is written and read back as its text
        ' form.
        Me.RailWay = RailWay
        cFile = My.Application.Info.DirectoryPath & "\" & Http.HttpTool.keyname & ".dat"
    End Sub

    ''' <summary>
    ''' This constructor is used before Input: the route fields stay Nothing until the file is read.
    ''' </summary>
    Public Sub New(ByVal UserID As String)
        Me.UserID = UserID
        cFile = My.Application.Info.DirectoryPath & "\" & Http.HttpTool.keyname & ".dat"
    End Sub

    Public Sub Write()
        On Error Resume Next
        ' The file is deleted first, so the binary write starts empty and no trailing bytes from
        ' older, longer content are left.
        If IO.File.Exists(cFile) Then IO.File.Delete(cFile)
        FileOpen(11, cFile, OpenMode.Binary)
        ' The write order RouteType, RouteID, RailWay must match the read order in Input.
        FilePutObject(11, RouteType)
        FilePutObject(11, RouteID)
        FilePutObject(11, RailWay)
        FileClose(11)
    End Sub

    ''' <summary>
    ''' In DEBUG builds this returns at once, so the fields keep whatever the caller set.
    ''' </summary>
    Public Sub Input()
#If DEBUG Then
        '屏蔽错误调试强制从客户端输入默认线路
        Exit Sub
#End If
        On Error Resume Next
        If IO.File.Exists(cFile) = True Then
            FileOpen(21, cFile, OpenMode.Binary)
            ' Binary file positions count from 1, so this rewinds to the first byte.
            Seek(21, 1)
            FileGetObject(21, RouteType)
            FileGetObject(21, RouteID)
            FileGetObject(21, RailWay)
            FileClose(21)
        End If
    End Sub
End Class

Public Class EicadCross

    Private m_RouteMain As RouteMain

    Public Sub New(ByVal RouteMain As RouteMain)
        m_RouteMain = RouteMain
    End Sub

    '断面Simpfst文件信息
    Friend Function svD_Read(ByVal vD_ExeFile As String) As List(Of String)()
        ' Returns Nothing for an empty path or a missing file. Otherwise it returns one list of
        ' seven strings per data row: row ID, left offset, right offset, left start ID, right
        ' start ID, "X" and "0".
        If vD_ExeFile = "" Or Not IO.File.Exists(vD_ExeFile) Then Return Nothing

        On Error Resume Next

        Dim sec As New DataIO.RouteSection(m_RouteMain)
        sec.Input()
        On Error GoTo ReadFailed

        ' Starts with room for 10001 rows, indexes 0 to 10000, and grows when full.
        Dim TempDatActData(10000) As List(Of String)
        Dim DatActITEM As Integer
        Dim Temp_ItemLine() As String                   '一行记录
        Dim Temp_DatActHead As String                   '文件头，记录是高程还是行程
        Dim TempDatActHead As Boolean                   '是否按行程样式记录
        Dim TempNumBerDouble As Double
        Dim TempNumBerInteger As Integer

        Dim TempLong As Integer
        Dim TempLeftLength As Double
        Dim TempRightLength As Double
        Dim TempLeftStartID As Integer
        Dim TempRightStartID As Integer
        Dim LineReStr As String
        FileOpen(1, vD_ExeFile, OpenMode.Input)
        LineReStr = LineInput(1)
        Temp_ItemLine = Maths.Array.ApartString(LineReStr, False)
        TempLong = CInt(Temp_ItemLine(0))               '0为行标 1为左 2为右 3为左纵坡 4为右纵坡 5 为类型 ,END 结束
        Temp_DatActHead = Temp_ItemLine(5)
        TempDatActHead = False
        ' A type such as "D3.5" gives 3.5 and switches on separator-based offsets. Any other type
        ' leaves TempNumBerDouble at 0, so both offsets become 0.
        If Microsoft.VisualBasic.Left(Temp_DatActHead, 1) = "D" Then
            TempNumBerDouble = CDbl(Microsoft.VisualBasic.Right(Temp_DatActHead, Len(Temp_DatActHead) - 1))
            TempDatActHead = True
        End If
        Do While EOF(1) = False
            LineReStr = LineInput(1)
            Temp_ItemLine = Maths.Array.ApartString(LineReStr, False)
            ' Lines with fewer than three fields are skipped and produce no row.
            If Not Nothing Is Temp_ItemLine AndAlso Temp_ItemLine.Length >= 3 Then
                TempNumBerInteger = CInt(Temp_ItemLine(0)) '行标
                If TempDatActHead = True Then
                    TempLeftLength = -sec.GetLeftCenterSeparatorWidth(TempNumBerInteger) - TempNumBerDouble
                    ' Both sides use the left separator width, so the offsets are mirror images.
                    ' For example, width 1.5 with D3.5 gives -5 and 5.
                    TempRightLength = sec.GetLeftCenterSeparatorWidth(TempNumBerInteger) + TempNumBerDouble
                Else
                    TempLeftLength = -TempNumBerDouble
                    TempRightLength = TempNumBerDouble
                End If
                ' A header count of 1 means field 1 is the start ID for both sides; otherwise
                ' field 2 holds the right side's ID.
                If TempLong = 1 Then
                    TempLeftStartID = CInt(Temp_ItemLine(1))
                    TempRightStartID = CInt(Temp_ItemLine(1))
                Else
                    TempLeftStartID = CInt(Temp_ItemLine(1))
                    TempRightStartID = CInt(Temp_ItemLine(2))
                End If
                If DatActITEM > UBound(TempDatActData) Then ReDim Preserve TempDatActData(UBound(TempDatActData) * 2 + 1)
                TempDatActData(DatActITEM) = New List(Of String)
                TempDatActData(DatActITEM).Add(CStr(TempNumBerInteger)) '是直接的编号，不在乘10
                TempDatActData(DatActITEM).Add(CStr(TempLeftLength))
                TempDatActData(DatActITEM).Add(CStr(TempRightLength))
                TempDatActData(DatActITEM).Add(CStr(TempLeftStartID))
                TempDatActData(DatActITEM).Add(CStr(TempRightStartID))
                TempDatActData(DatActITEM).Add("X")
                TempDatActData(DatActITEM).Add("0")
                DatActITEM = DatActITEM + 1
            End If
        Loop
        ' The array is trimmed to the rows actually read; a file with no data rows returns
        ' Nothing.
        If DatActITEM > 0 Then
            ReDim Preserve TempDatActData(DatActITEM - 1)
        Else
            TempDatActData = Nothing
        End If
        FileClose(1)
        Return TempDatActData
ReadFailed:
        FileClose(1)
        Return Nothing
    End Function

End Class
