''' <summary>
''' Holds one girder's vent and drain hole settings. Only WindHoleSite, WindHoleYSTR, WindHoleSpace,
''' WindHoleDiameter and WaterHoleDiameter are stored, always in that order, by Write, Input,
''' GetArray and GetData. WindHoleY1 and WindHoleY2 are never stored; Input rebuilds them from
''' WindHoleYSTR.
''' </summary>
Public Class Holes
    '底部通风孔
    Public WindHoleSite As String
    Public WindHoleYSTR As String
    Public WindHoleSpace As Double
    Public WindHoleDiameter As Double
    Public WindHoleY1 As Double
    Public WindHoleY2 As Double
    '通水孔
    Public WaterHoleDiameter As Double
    Friend UserID As String
    Friend BeamDir As String
    Friend BeamID As String
    Friend RailWay As Boolean

    ''' <summary>
    ''' The four values are kept only to build FileName through BeamMain.GetDataPath, so they must
    ''' be set before Input or Write is called.
    ''' </summary>
    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean)
        MyBase.New()
        Me.UserID = UserID
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
    End Sub

    Sub New()
        MyBase.New()
    End Sub
    
    Public ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(Me.UserID, Me.BeamDir, Me.BeamID, Me.RailWay) & DataFileID.OtrFileID
        End Get
    End Property
    ''' <summary>
    ''' The Double fields become strings through implicit conversion, giving five items in the
    ''' stored order. WindHoleY1 and WindHoleY2 are left out.
    ''' </summary>
    Public Function GetArray() As List(Of String)
        Dim Arr As New List(Of String)
        Arr.Add(WindHoleSite)
        Arr.Add(WindHoleYSTR)
        Arr.Add(WindHoleSpace)
        Arr.Add(WindHoleDiameter)
        Arr.Add(WaterHoleDiameter)
        Return Arr
    End Function
    ''' <summary>
    ''' Array must hold at least five items. Items 2 to 4 are converted from string to Double
    ''' implicitly. WindHoleY1 and WindHoleY2 are not recomputed here.
    ''' </summary>
    Public Sub GetData(ByVal Array As List(Of String))
        WindHoleSite = Array(0)
        WindHoleYSTR = Array(1)
        WindHoleSpace = Array(2)
        WindHoleDiameter = Array(3)
        WaterHoleDiameter = Array(4)
    End Sub

    Public Sub Input()
        ' When DataIOModeIO is off, every field keeps its current value and the defaults below are
        ' not applied.
        If DataIOModeIO = False Then Return
        ' After a failed read, execution continues with the next statement, so any field not yet
        ' read keeps its previous value.
        On Error Resume Next
        If IO.File.Exists(FileName) = True Then
            FileOpen(21, FileName, OpenMode.Binary)
            ' Reading starts at the first byte, and the read order has to match the put order in
            ' Write.
            Seek(21, 1)
            FileGetObject(21, WindHoleSite)
            FileGetObject(21, WindHoleYSTR)
            FileGetObject(21, WindHoleSpace)
            FileGetObject(21, WindHoleDiameter)
            FileGetObject(21, WaterHoleDiameter)
            FileClose(21)
        End If
        ' In Visual Basic, a Nothing string also equals "", so fields left unset by a missing file
        ' get these defaults as well.
        If WindHoleSite = "" Then
            WindHoleSite = "隔断"
        End If
        If WindHoleYSTR = "" Then
            WindHoleYSTR = "中心线"
        End If
        Dim MyArray() As Double
        MyArray = Maths.Array.ApartDouble(WindHoleYSTR, False)
        ' The array is forced to exactly two elements. With one parsed value, WindHoleY2 becomes
        ' 0; with three or more, the extra values are dropped.
        ReDim Preserve MyArray(1)
        WindHoleY1 = MyArray(0)
        WindHoleY2 = MyArray(1)
        ' For example, a WindHoleYSTR that yields only "0.5" gives WindHoleY1 = 0.5 and WindHoleY2
        ' = 0, so the site is overwritten with the centre-line value.
        If WindHoleY2 = 0 Then
            WindHoleSite = "中心线"
        End If

    End Sub
    Public Sub Write()
        If DataIOModeIO = False Then Return
        On Error Resume Next
        ' File number 11 is used here, while Input uses 21.
        FileOpen(11, FileName, OpenMode.Binary)
        FilePutObject(11, WindHoleSite)
        FilePutObject(11, WindHoleYSTR)
        FilePutObject(11, WindHoleSpace)
        FilePutObject(11, WindHoleDiameter)
        FilePutObject(11, WaterHoleDiameter)
        FileClose(11)
    End Sub
End Class
''' <summary>
''' Holds three mesh grids, each paired with its own file: FileName0 for SideData, FileName1 for
''' PierTopData and FileName2 for MidSpanData. The files sit in the model folder and are named from
''' _FileID plus an indexed ModelGridFileID suffix.
''' </summary>
Public Class ModelGrid
    Public SideData As DataIO.DataGrid

    '墩顶网格数据
    Public PierTopData As DataIO.DataGrid

    '中间网格数据
    Public MidSpanData As DataIO.DataGrid

    Friend UserID As String
    Friend BeamDir As String
    Friend BeamID As String
    Friend FileID As String
    Friend RailWay As Boolean

    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal RailWay As Boolean, ByVal FileID As String)
        MyBase.New()
        Me.UserID = UserID
        Me.BeamDir = BeamDir
        Me.BeamID = BeamID
        Me.RailWay = RailWay
        Me.FileID = FileID
    End Sub
    Sub New()
        MyBase.New()
    End Sub
    Public ReadOnly Property FileName0() As String
        Get
            Return BeamMain.GetModelPath(Me.UserID, Me.RailWay) & "\" & Me.FileID & DataFileID.ModelGridFileID(0)
        End Get
    End Property
    Public ReadOnly Property FileName1() As String
        Get
            Return BeamMain.GetModelPath(Me.UserID, Me.RailWay) & "\" & Me.FileID & DataFileID.ModelGridFileID(1)
        End Get
    End Property
    Public ReadOnly Property FileName2() As String
        Get
            Return BeamMain.GetModelPath(Me.UserID, Me.RailWay) & "\" & Me.FileID & DataFileID.ModelGridFileID(2)
        End Get
    End Property
    ''' <summary>
    ''' A fresh DataGrid replaces each grid before loading, so nothing from a previous load
    ''' survives. This method, or the Write methods, must run before any Get method, because those
    ''' methods read the grids' Thickness.
    ''' </summary>
    Public Sub Input()
        SideData = New DataIO.DataGrid
        DataGrid.InputData(FileName0, SideData)

        PierTopData = New DataIO.DataGrid
        DataGrid.InputData(FileName1, PierTopData)

        MidSpanData = New DataIO.DataGrid
        DataGrid.InputData(FileName2, MidSpanData)

    End Sub

    ''' <summary>
    ''' The stored SideData is replaced by a grid built from the three arrays, and that grid is
    ''' written to FileName0.
    ''' </summary>
    Public Sub WriteSideData(ByVal Arr0 As List(Of String), ByVal ArrA() As List(Of String), ByVal ArrB() As List(Of String))
        SideData = New DataGrid
        SideData.GetData(Arr0, ArrA, ArrB)
        DataGrid.WriteData(SideData, FileName0)
    End Sub

    Public Sub WritePierTopData(ByVal Arr0 As List(Of String), ByVal ArrA() As List(Of String), ByVal ArrB() As List(Of String))
        PierTopData = New DataGrid
        PierTopData.GetData(Arr0, ArrA, ArrB)
        DataGrid.WriteData(PierTopData, FileName1)
    End Sub
    Public Sub WriteMidSpanData(ByVal Arr0 As List(Of String), ByVal ArrA() As List(Of String), ByVal ArrB() As List(Of String))
        MidSpanData = New DataGrid
        MidSpanData.GetData(Arr0, ArrA, ArrB)
        DataGrid.WriteData(MidSpanData, FileName2)
    End Sub
    Public Sub GetSideDataGrid(ByVal MySize As BeamSize, ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String), ByRef ArrB() As List(Of String))
        ' The outputs are cleared first, so callers get Nothing for all three arrays whenever the
        ' grid counts as empty, here a thickness below 0.01.
        Arr0 = Nothing : ArrA = Nothing : ArrB = Nothing
        If SideData.Thickness < 0.01 Then Return
        SideData.GetArray(Arr0, ArrA, ArrB)
    End Sub
    Public Sub GetPierTopDataGrid(ByVal MySize As BeamSize, ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String), ByRef ArrB() As List(Of String))
        Arr0 = Nothing : ArrA = Nothing : ArrB = Nothing
        ' Because Or evaluates both sides, PierTopData must exist even for a single span. A
        ' one-span girder gets no pier-top grid.
        If MySize.SpanNum = 1 Or PierTopData.Thickness = 0 Then
            Return
        Else
            PierTopData.GetArray(Arr0, ArrA, ArrB)
        End If

    End Sub
    Public Sub GetMidSpanDataGrid(ByVal MySize As BeamSize, ByRef Arr0 As List(Of String), ByRef ArrA() As List(Of String), ByRef ArrB() As List(Of String))
        Arr0 = Nothing : ArrA = Nothing : ArrB = Nothing
        ' The check uses MidSpanData's own thickness to decide whether the mid-span
        ' arrays are returned.
        If MidSpanData.Thickness < 0.01 Then Return
        MidSpanData.GetArray(Arr0, ArrA, ArrB)
    End Sub

End Class
