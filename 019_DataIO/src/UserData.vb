''' <summary>
''' Holds the user's last choices of route, beam span, pier, unit system and drawing border, and
''' stores them in a per-user binary file; Input and Write must handle the fields in the same
''' order.
''' </summary>
Public Class UserData
    '车站数据文件（*.ini）
    '参数名称            说明                       取值范围        缺省值                       切换界面后是否缺省
    'ItemRailWay        记录工点位于铁路内外        True，False     True还是False                无需改变
    'ItemDir            记录桩号正方向              无              切换界面后自动更新（无需赋值）
    'RouteID            记录选择的工点里程数        无              无                           是   
    'BeamRailWay        记录梁间隔                  True，False     True还是False                无需变换
    'BeamDir            记录桩号正方向              无              切换界面后自动更新（无需赋值）
    'BeamID             上次选择的梁间隔里程数      无              无
    'PierRailWay        记录桥墩间隔桩号位于铁路内外 True,False     True还是False                无需变换
    'PierDirPier        记录桩号正方向              无              切换界面后自动更新（无需赋值）
    'PierID             上次选择的桥墩间隔里程数    无              无
    'SystemUnit         单位制0：公制，1：英制      公制0，英制1    公制0                        无需变换
    'SystemBorderID     系统图框ID                  无              “Systemdefault”              无需变换

    Public ItemRailWay As Boolean   '工程线里程
    Public ItemDir As String        '工程线里程
    Public RouteID As String        '工程线里程
    Public BeamRailWay As Boolean   '梁跨
    Public BeamDir As String        '梁跨
    Public BeamID As String         '梁跨里程
    Public PierRailWay As Boolean   '桥墩
    Public PierDir As String        '桥墩
    Public PierID As String         '桥墩里程
    Public SystemUnit As Integer
    Public SystemBorderID As String
    Private UserID As String
    Sub New(ByVal UserID As String)
        Me.UserID = UserID
    End Sub
    Public ReadOnly Property FileName() As String
        Get
            ' The path is the user ID with the file name appended and no folder, so "A1" gives
            ' "A1currentIni.dat", resolved against the process's current directory.
            FileName = UserID & "currentIni.dat"
        End Get
    End Property
    Public Sub Input()
        ' When the file is missing, every field keeps its current value, so defaults must be
        ' set before Input is called.
        If Not System.IO.File.Exists(FileName) Then Exit Sub
        ' Any failing read after this line is skipped, so a short or damaged file leaves the
        ' later fields unchanged and the file is still closed.
        On Error Resume Next
        FileOpen(2, FileName, OpenMode.Binary)
        ' Reading starts at byte 1, the first position in VB file numbering, which is where
        ' Write starts storing.
        Seek(2, 1)
        ' Each read must match the type and position of the value Write stored; moving one
        ' field in either list shifts every value after it.
        FileGetObject(2, ItemRailWay)   '工程线里程
        FileGetObject(2, ItemDir)       '工程线里程
        FileGetObject(2, RouteID)       '工程线里程
        FileGetObject(2, BeamRailWay)   '梁跨
        FileGetObject(2, BeamDir)       '梁跨
        FileGetObject(2, BeamID)        '梁跨里程
        FileGetObject(2, PierRailWay)   '桥墩
        FileGetObject(2, PierDir)       '桥墩
        FileGetObject(2, PierID)        '桥墩里程
        FileGetObject(2, SystemUnit)
        FileGetObject(2, SystemBorderID)
        FileClose(2)
    End Sub
    Public Sub Write()
        FileOpen(3, FileName, OpenMode.Binary)
        Seek(3, 1)
        ' FilePutObject stores each value together with its type, so FileGetObject can restore
        ' it into the matching field.
        FilePutObject(3, ItemRailWay)   '工程线里程
        FilePutObject(3, ItemDir)       '工程线里程
        FilePutObject(3, RouteID)       '工程线里程
        FilePutObject(3, BeamRailWay)   '梁跨
        FilePutObject(3, BeamDir)       '梁跨
        FilePutObject(3, BeamID)        '梁跨里程
        FilePutObject(3, PierRailWay)   '桥墩
        FilePutObject(3, PierDir)       '桥墩
        FilePutObject(3, PierID)        '桥墩里程
        FilePutObject(3, SystemUnit)
        FilePutObject(3, SystemBorderID)
        FileClose(3)
    End Sub
End Class
