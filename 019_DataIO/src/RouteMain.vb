Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' Holds one route's header (Prefix, Type, NameA, NameB) together with the user, folder and file
''' identifiers that locate its data file, and formats chainages using Prefix.
''' </summary>
Public Class RouteMain
    Public Arr0 As List(Of String)
    Public ArrA As List(Of String)()
    Public ArrB As List(Of String)()
    Public NameA As String
    Public NameB As String
    Public Prefix As String
    Public Type As Integer
    Public UserID As String
    Public FileDir As String    '文件目录
    Public FileID As String     '文件名称
    Public RailWay As Boolean   '铁路
    ''' <summary>
    ''' Route kept in a database instead of the binary route file (Datas.Write then writes nothing); off.
    ''' </summary>
    Public DBFormat As Boolean

    '****************************************************************************************************************************************
    Public Sub New(ByVal UserID As String, ByVal FileDir As String, ByVal FileID As String, ByVal RailWay As Boolean)
        ' The constructor only stores the identifiers; call Input afterwards to load the header
        ' fields from disk.
        Me.UserID = UserID
        Me.FileDir = FileDir
        Me.FileID = FileID
        Me.RailWay = RailWay
    End Sub

    '****************************************************************************************************************************************
    '获取文件目录
    Public Shared Sub GetFileDir(ByVal UserID As String, ByVal RailWay As Boolean, ByVal ShowFirstItem As Boolean, ByRef ComboBoxDir As ComboBox)
        ' An empty UserID returns before touching the ComboBox, so its previous items stay.
        If UserID = "" Then Exit Sub

        ' GetItemPath creates the user's road or railway folder if it is missing, so the listing
        ' runs on an existing directory.
        Dim Dir As String = GetItemPath(UserID, RailWay)
        Dim ArrDirName() As String = Method.GetDirName(Dir)

        Method.AddComboboxDir(ArrDirName, ShowFirstItem, ComboBoxDir)
    End Sub

    Public Shared Sub GetFileID(ByVal UserID As String, ByVal RailWay As Boolean, ByVal ItemDir As String, ByVal ShowFirstItem As Boolean, ByRef ComboBoxID As ComboBox)
        If UserID = "" Then Exit Sub

        ' GetRoutePath returns Nothing when ItemDir is empty, and that value is handed on to the
        ' listing unchanged.
        Dim Dir As String = GetRoutePath(UserID, ItemDir, RailWay)
        Dim ArrFileName() As String = Method.GetDirName(Dir)

        Method.AddComboboxDir(ArrFileName, ShowFirstItem, ComboBoxID)
    End Sub

    '****************************************************************************************************************************************
    Public Sub Input()
        ' A read error is passed on to the caller after the file is closed.
        If File.Exists(FileName) = False Then Exit Sub

        FileOpen(20, FileName, OpenMode.Binary)

        Try
        ' Position 1 is the first byte of a Binary-mode file.
        Seek(20, 1)

        ' The fields are read in the same order and types as Write stores them; changing one order
        ' without the other misaligns every later field.
        FileGetObject(20, Prefix)

        FileGetObject(20, Type)

        FileGetObject(20, NameA)

        FileGetObject(20, NameB)

        Finally
            FileClose(20)
        End Try
    End Sub

    '****************************************************************************************************************************************
    Public Sub Write()
        ' Input uses file number 20 and Write uses 31, so the two numbers do not clash.
        FileOpen(31, FileName, OpenMode.Binary)

        Try
        FilePutObject(31, Prefix)

        FilePutObject(31, Type)

        FilePutObject(31, NameA)

        FilePutObject(31, NameB)

        Finally
            FileClose(31)
        End Try
    End Sub

    '****************************************************************************************************************************************
    '获取线路文件路径
    Public Shared Function GetItemPath(ByVal UserID As String, ByVal RailWay As Boolean) As String
        Dim Dir As String

        If UserID = "" Then Return Nothing

        Dir = UserID & FileSp1

        ' The road path uses FileSp1, and railway work overrides it with FileSp5, which keeps the
        ' two kinds of project in separate folders.
        If RailWay = True Then Dir = UserID & FileSp5

        If Directory.Exists(Dir) = False Then My.Computer.FileSystem.CreateDirectory(Dir)

        Return Dir
    End Function

    '获取方案文件路径
    Public Shared Function GetRoutePath(ByVal UserID As String, ByVal ItemDir As String, ByVal RailWay As Boolean) As String
        Dim Dir As String

        ' If either argument is empty, the function returns Nothing without creating a folder.
        If UserID = "" Or ItemDir = "" Then Return Nothing

        Dir = GetItemPath(UserID, RailWay) & FileSp7 & ItemDir

        If Directory.Exists(Dir) = False Then My.Computer.FileSystem.CreateDirectory(Dir)

        Return Dir
    End Function

    Public Shared Function GetDataPath(ByVal UserID As String, ByVal FileDir As String, ByVal FileID As String, ByVal RailWay As Boolean) As String
        If UserID = "" Or FileDir = "" Or FileID = "" Then Return Nothing

        Return GetRoutePath(UserID, FileDir, RailWay) & FileSp2 & FileID
    End Function

    Public Function GetDataPath() As String
        ' Unlike the shared overload, this one does not check for empty parts before building the
        ' path.
        Return GetRoutePath(UserID, FileDir, RailWay) & FileSp2 & FileID
    End Function

    Public Overridable ReadOnly Property FileName() As String
        Get
            ' This uses the shared overload, which returns Nothing when UserID, FileDir or FileID
            ' is empty.
            Return GetDataPath(UserID, FileDir, FileID, RailWay) & FileSp6
        End Get
    End Property

    '****************************************************************************************************************************************
    Public Function GetMileX(ByVal BreakMile() As String) As Double()
        If BreakMile Is Nothing Then Return Nothing

        Dim C As Boolean = False

        Dim Mile0 As String = ""
        Dim Mile As Double

        Dim N As Integer = UBound(BreakMile)
        Dim Mile_(N) As Double

        For I As Integer = 0 To N
            C = False
            Dim M As String = BreakMile(I)
            ' A leading "+" is stripped before parsing, and the flag C it sets is not read later.
            If Left(BreakMile(I), 1) = "+" Then
                M = Right(BreakMile(I), Len(BreakMile(I)) - 1)
                C = True
            End If

            Dim BreakMile1 As String
            BreakMile1 = StringToMile(M)

            ' Mile stays 0 and StringToMile("") returns 0, so each entry is just the parsed
            ' chainage of its string.
            Mile_(I) = Mile + BreakMile1 - StringToMile(Mile0)
        Next

        Return Mile_
    End Function

    Public Shared Function GetMileX(ByVal BreakMile As String) As Double
        Dim Mile0 As String = ""
        Dim A As String = Left(BreakMile, 1)

        Dim BreakMile1 As String = ""
        If Len(BreakMile) >= 2 Then BreakMile1 = Mid(BreakMile, 2, 1)

        '原始里程
        Dim BreakMile0 As String
        ' The result equals StringToMile(BreakMile), because Mile0 is empty and adds 0.
        BreakMile0 = StringToMile(BreakMile)

        Dim Mile_ As Double
        Mile_ += BreakMile0 - StringToMile(Mile0)

        Return Mile_
    End Function

    Public Function GetMileK(ByVal TrueMile() As Double) As String()
        If TrueMile Is Nothing Then Return Nothing

        Dim Mile0 As String = ""  '分段始里程
        Dim Mile As Double        '分段始位置

        Dim N As Integer = UBound(TrueMile)
        Dim Mile_(N) As String
        If N = 0 Then
            Mile_(0) = GetMileK(TrueMile(0))
            Return Mile_
        End If

        For I As Integer = 0 To N
            ' With Mile at 0 and Mile0 empty, M is TrueMile(I) itself, rounded to 4 decimals on
            ' the next line.
            Dim M As Double = StringToMile(Mile0) + TrueMile(I) - Mile
            M = FormatNumber(M, 4)

            Mile_(I) = GetMileK(M)
        Next

        Return Mile_
    End Function

    Public Function GetMileKM(ByVal MileK As String) As Integer
        Dim C As Char
        Dim I, N As Integer
        Dim Str As String = ""

        '判断里程标识
        For I = 1 To Len(MileK)
            C = Mid(MileK, I, 1)
            If C = "K" Then Exit For
            If Asc(C) >= 48 And Asc(C) <= 57 Then Str = Str & C
        Next

        If Str = "" Then Return 0
        Return Str
    End Function

    Public Function GetMileK(ByVal Mile As Object) As String
        On Error Resume Next

        Dim MileStr As String

        '判断里程标识
        MileStr = CStr(Mile)
        Dim ml As String = ""
        If Left(MileStr, 1) = "+" Then
            MileStr = Right(MileStr, Len(MileStr) - 1)
            ml = "+"
        End If

        Dim mKm As String
        Dim mM As String

        ' The original value is parsed; the "+" does not matter here because StringToMile keeps
        ' only digits and dots.
        Dim Mile0 As Double = StringToMile(Mile)
        Dim Mile1 As Double = Math.Abs(Mile0)
        ' The tiny additions keep a value that lies a hair below a whole kilometre or millimetre
        ' from truncating one unit low. For example, 12345.678 gives mKm 12 and mM 345.678.
        mKm = Int(0.001 * Mile1 + 0.000000001)
        mM = 0.001 * Int(1000 * (Mile1 + 0.000001 - 1000 * Int(Mile1 / 1000)))

        ' II is the 1-based position of the decimal point in mM, or Len+1 when there is none. The
        ' metre part is then left-padded to three digits: "45.6" becomes "045.6", and "5" becomes
        ' "005".
        Dim II As Short = Len(mM) + 1
        For J As Short = 1 To Len(mM)
            If Mid(mM, J, 1) = "." Then
                II = J
                Exit For
            End If
        Next
        If II = 2 Then mM = "00" + mM
        If II = 3 Then mM = "0" + mM

        ' For 12345.678 with an empty Prefix, the result is "12K+345.678".
        Dim M As String = Prefix & mKm & "K+" & mM

        Return ml & M
    End Function

    Public Shared Function StringToMile(ByVal Mile As String) As Double
        If Len(Mile) = 0 Then Return 0

        Dim StrMile As String = Mile
        Dim C As Char
        Dim I, N, J As Integer
        Dim A As Double
        Dim M As String

        Dim Str As String = ""

        '判断里程标识
        N = Len(Mile)
        For I = 1 To N
            C = Mid(StrMile, I, 1)
            ' And binds tighter than Or, so the test keeps characters 0 to 9 or "." (code 46). In
            ' "K12+345.678", this drops K and "+" and leaves "12345.678", which is 12345.678
            ' metres.
            If Asc(C) >= 48 And Asc(C) <= 57 Or Asc(C) = 46 Then Str = Str & C
        Next

        A = Val(Str)
        ' The value is rounded to 3 decimals, which is millimetre precision.
        A = FormatNumber(A, 3)  '将里程格式化为米数

        Return A
    End Function
End Class
