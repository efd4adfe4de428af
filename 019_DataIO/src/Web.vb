Imports System.IO
Imports System.Windows.Forms
Imports Maths.Array
Imports Maths.Math
Imports SystemData

''' <summary>
''' Holds the web-plate heights, lengths and draught of a girder model on top of the BeamSize
''' data it inherits, and turns them into web rows placed along the spans.
''' </summary>
Public Class ModelWeb
    Inherits BeamSize
    Public Ha As Double
    Public Hb As Double
    Public Hc As Double
    Public Ha1 As Double
    Public Hb1 As Double
    Public Hc1 As Double '侧腹板厚
    Public L0 As Double
    Public Lm As Double  '横隔到1#腹板
    Public A0 As Double
    Public Am As Double  '半腹板间跨
    ''' <summary>
    ''' Kept as text rather than a number and copied unchanged into every row that GetWebData
    ''' builds.
    ''' </summary>
    Public WebZi As String '腹板吃水,相对于底腹板吃水第一值
#Region "初始化"
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The name joins the model folder returned by GetModelPath for this user and railway flag,
    ''' an "&amp;", the DataID and the suffix "Web.del", so each beam keeps its own web file.
    ''' </summary>
    Public Overrides ReadOnly Property FileName As String
        Get
            Return BeamMain.GetModelPath(UserID, RailWay) & "&" & DataID & "Web.del"
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Puts the eleven values in a fixed order, with L0, A0, Lm, Am in that order and not the
    ''' declaration order; GetData reads the same indexes back, so both lists must change
    ''' together.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array0 = New List(Of String)
        Array0.Add(Ha)
        Array0.Add(Hb)
        Array0.Add(Hc)
        Array0.Add(Ha1)
        Array0.Add(Hb1)
        Array0.Add(Hc1)
        Array0.Add(L0)
        Array0.Add(A0)
        Array0.Add(Lm)
        Array0.Add(Am)
        Array0.Add(WebZi)
    End Sub
    Friend Overrides Sub GetData(ByVal Array0 As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        ' When no list is given, the current field values are left unchanged.
        If Array0 Is Nothing Then Exit Sub
        Ha = Array0(0)
        Hb = Array0(1)
        Hc = Array0(2)
        Ha1 = Array0(3)
        Hb1 = Array0(4)
        Hc1 = Array0(5)
        L0 = Array0(6)
        A0 = Array0(7)
        Lm = Array0(8)
        Am = Array0(9)
        WebZi = Array0(10)
    End Sub
    ''' <summary>
    ''' Reads the values in exactly the order Write stores them; any change to one order must be
    ''' made to the other or the values land in the wrong fields.
    ''' </summary>
    Public Overrides Sub Input()
        ' If a read fails, the remaining statements still run, so fields after the failure
        ' keep their earlier values.
        On Error Resume Next
        If Not File.Exists(FileName) Then Exit Sub
        FileOpen(17, FileName, OpenMode.Binary)
        Seek(17, 1)
        FileGetObject(17, Ha)
        FileGetObject(17, Hb)
        FileGetObject(17, Hc)
        FileGetObject(17, Ha1)
        FileGetObject(17, Hb1)
        FileGetObject(17, Hc1)
        FileGetObject(17, L0)
        FileGetObject(17, A0)
        FileGetObject(17, Lm)
        FileGetObject(17, Am)
        FileGetObject(17, WebZi)
        FileClose(17)
    End Sub
    ''' <summary>
    ''' Writes the eleven values as objects in binary mode, in the same order Input reads them.
    ''' </summary>
    Public Overrides Sub Write()
        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Ha)
        FilePutObject(6, Hb)
        FilePutObject(6, Hc)
        FilePutObject(6, Ha1)
        FilePutObject(6, Hb1)
        FilePutObject(6, Hc1)
        FilePutObject(6, L0)
        FilePutObject(6, A0)
        FilePutObject(6, Lm)
        FilePutObject(6, Am)
        FilePutObject(6, WebZi)
        FileClose(6)
    End Sub
    ''' <summary>
    ''' Builds six template rows, or four when the model has a single span. The first three use
    ''' the Ha, Hb and Ha1, Hb1 heights; the last three use Hc and Hc1. The rows are then
    ''' expanded and sorted, and finally handed to DataWeb.GetWebDataArray.
    ''' </summary>
    Public Function GetWebData(ByVal MidWebNum As Integer, ByVal MySize As BeamSize) As List(Of String)()
        Dim I As Integer
        Dim Axis As String
        Dim n As Integer = MySize.SpanNum
        Dim xSTR As String, MidWebH As String, MidWebZi As String
        Dim Data As List(Of WebData), row As WebData
        Dim ArrayA() As List(Of String)
        Axis = ""
        xSTR = ""
        Data = New List(Of WebData)
        row = New WebData
        row.Axis = 0
        ' Offsets are written as text, so a number such as L0 = 5 becomes "-5".
        row.xSTR = "-" & L0
        row.SideWebH = Ha
        ' With Ha1 = 0.5 and three mid webs, the mid-web height text is "0.5+0.5+0.5".
        row.MidWebH = MidWealength(Ha1, MidWebNum)
        row.MidWebZi = WebZi
        row.MidWebAlignMode = MidWebAlign(MidWebNum)
        Data.Add(row)
        If n > 1 Then
            ' For n = 3 the loop builds the axis text "1/2", which covers every inner pier
            ' from 1 to n-1.
            For I = 1 To n - 1
                If I = 1 Then
                    Axis = I
                Else
                    Axis = Axis & "/" & I
                End If
            Next
            row = New WebData
            row.Axis = Axis
            ' The minus applies before the concatenation, so Lm = 3 gives "-3:3", one offset
            ' on each side of every inner axis.
            row.xSTR = -Lm & ":" & Lm
            row.SideWebH = Hb
            row.MidWebH = MidWealength(Hb1, MidWebNum)
            row.MidWebZi = WebZi
            row.MidWebAlignMode = MidWebAlign(MidWebNum)
            Data.Add(row)
        End If
        row = New WebData
        row.Axis = n
        ' At the last axis, L0 = 5 gives "-5:0".
        row.xSTR = -L0 & ":0"
        row.SideWebH = Ha
        row.MidWebH = MidWealength(Ha1, MidWebNum)
        row.MidWebZi = WebZi
        row.MidWebAlignMode = MidWebAlign(MidWebNum)
        Data.Add(row)
        row = New WebData
        row.Axis = 0
        ' The sum is worked out as a number before it is stored, so L0 = 5 and A0 = 1 give
        ' "6".
        row.xSTR = L0 + A0
        row.SideWebH = Hc
        row.MidWebH = MidWealength(Hc1, MidWebNum)
        row.MidWebZi = WebZi
        row.MidWebAlignMode = MidWebAlign(MidWebNum)
        Data.Add(row)
        If n > 1 Then
            For I = 1 To n - 1
                If I = 1 Then
                    Axis = I
                Else
                    Axis = Axis & "/" & I
                End If
            Next
            row = New WebData
            row.Axis = Axis
            ' Arithmetic is done before &, so Lm = 3 and Am = 1 give "-4:4".
            row.xSTR = -Lm - Am & ":" & Lm + Am
            row.SideWebH = Hc
            row.MidWebH = MidWealength(Hc1, MidWebNum)
            row.MidWebZi = WebZi
            row.MidWebAlignMode = MidWebAlign(MidWebNum)
            Data.Add(row)
        End If
        row = New WebData
        row.Axis = n
        row.xSTR = -(L0 + A0)
        row.SideWebH = Hc
        row.MidWebH = MidWealength(Hc1, MidWebNum)
        row.MidWebZi = WebZi
        row.MidWebAlignMode = MidWebAlign(MidWebNum)
        Data.Add(row)
        ' Calls the shared overload below, which expands the combined axis and offset text
        ' into one row per position.
        Data = GetWebData(Data, MySize)
        ArrayA = DataWeb.GetWebDataArray(MidWebNum, Data)
        Return ArrayA
    End Function
    ''' <summary>
    ''' Returns Nothing for a null or empty input. Otherwise each input row gives one output row
    ''' for every pairing of an item from ApartString(Axis) with an item from ApartDouble(xSTR),
    ''' so two axes and two offsets give four rows.
    ''' </summary>
    Public Shared Function GetWebData(ByVal InputData As List(Of WebData), ByVal Size As BeamSize) As List(Of WebData)
        If InputData Is Nothing OrElse InputData.Count = 0 Then Return Nothing
        Dim Data As New List(Of WebData), row As WebData
        Dim TempArray() As Integer, TempArray1() As String
        Dim TempxArray() As Double, TempxArray1() As Double
        For I = 0 To InputData.Count - 1
            row = InputData(I)
            TempArray1 = ApartString(row.Axis)
            row = InputData(I)
            TempxArray1 = ApartDouble(row.xSTR)
            For J = 0 To UBound(TempArray1)
                For n = 0 To UBound(TempxArray1)
                    Dim row1 As WebData
                    row1 = New WebData
                    row1.Axis = TempArray1(J)
                    row1.xSTR = TempxArray1(n)
                    ' X0 is the absolute position along the girder that BeamSize.GetAbsoluteX
                    ' works out from the axis and the offset, and it is the sort key below.
                    row1.X0 = Size.GetAbsoluteX(TempArray1(J), TempxArray1(n))
                    row = InputData(I)
                    row1.SideWebH = row.SideWebH
                    row = InputData(I)
                    row1.MidWebH = row.MidWebH
                    row = InputData(I)
                    row1.MidWebZi = row.MidWebZi
                    row = InputData(I)
                    row1.MidWebAlignMode = row.MidWebAlignMode
                    Data.Add(row1)
                Next
            Next
        Next
        ' For each slot I, any later row with a smaller X0 is swapped in, leaving the rows in
        ' rising X0. Rows with equal X0 are never swapped with each other.
        For I = 0 To Data.Count - 2
            For J = I + 1 To Data.Count - 1
                If Data(J).X0 < Data(I).X0 Then
                    row = Data(J)
                    Data(J) = Data(I)
                    Data(I) = row
                End If
            Next
        Next
        Return Data
    End Function
    ''' <summary>
    ''' Returns an empty string for zero mid webs; otherwise it joins MidWebNum copies of the
    ''' height with "+".
    ''' </summary>
    Private Function MidWealength(ByVal Web_H As Double, ByVal MidWebNum As Integer) As String
        If MidWebNum = 0 Then Return ""
        Dim Str As String = ""
        For I = 0 To MidWebNum - 1
            If I = 0 Then
                Str = Web_H
            Else
                Str = Str & "+" & Web_H
            End If
        Next
        Return Str
    End Function
    ''' <summary>
    ''' Gives "Cf" for the first mid web and "+Pc" for each further one, so three webs give
    ''' "Cf+Pc+Pc"; zero gives an empty string.
    ''' </summary>
    Private Function MidWebAlign(ByVal MidWebNum As Integer) As String
        If MidWebNum = 0 Then Return ""
        Dim Str As String = ""
        If MidWebNum = 0 Then Return ""
        For I = 0 To MidWebNum - 1
            If I = 0 Then
                Str = "Cf"
            Else
                Str = Str & "+Pc"
            End If
        Next
        Return Str
    End Function
End Class

''' <summary>
''' One grid row of section data: the pier ID, the location text and the angle.
''' </summary>
Public Class SecSite
    Public PierID As String
    Public LocationX As String
    Public Angle As Double
    ''' <summary>
    ''' Turns every axis and offset pairing into an absolute X through GetAbsoluteX, in
    ''' axis-major order.
    ''' </summary>
    Public Shared Function GetXi(ByVal MySize As BeamSize, ByVal Axis As String, xStr As String) As Double()
        ' The buffer has room for 1001 positions, so the number of axes times the number of
        ' offsets must stay within that.
        Dim Xi(1000) As Double, p As Integer = 0
        Dim axi() As String = ApartString(Axis)
        Dim xSTRArray() As Double = ApartDouble(xStr)
        For I = 0 To axi.Length - 1
            For J = 0 To xSTRArray.Length - 1
                Xi(p) = MySize.GetAbsoluteX(axi(I), xSTRArray(J))
                p += 1
            Next
        Next
        ' The array is trimmed to the positions actually filled; with no pairs, Nothing is
        ' returned instead of an empty array.
        If p > 0 Then
            ReDim Preserve Xi(p - 1)
        Else
            Return Nothing
        End If
        Return Xi
    End Function
    ''' <summary>
    ''' Reads columns 0 to 2 of the first count rows into SecSite objects; with no data rows the
    ''' result is an empty list, not Nothing.
    ''' </summary>
    Public Shared Function GetSecLocation(ByVal DataGridViewA As DataGridView) As List(Of SecSite)
        ' A cell that cannot be read or converted skips that one assignment, and the object is
        ' still added.
        On Error Resume Next
        Dim count As Integer = EditDataGridView.GetDataRowCount(DataGridViewA, 0)
        Dim Loc As New List(Of SecSite), Temp As SecSite
        If count > 0 Then
            For I = 0 To count - 1
                Temp = New SecSite()
                Temp.PierID = DataGridViewA.Rows(I).Cells(0).Value
                Temp.LocationX = DataGridViewA.Rows(I).Cells(1).Value
                Temp.Angle = DataGridViewA.Rows(I).Cells(2).Value
                Loc.Add(Temp)
            Next
        End If
        Return Loc
    End Function
    Public Shared Sub ShowSecLocation(ByVal Loc As List(Of SecSite), ByVal DataGridViewA As DataGridView)
        ' A null or empty list leaves the grid and its existing rows as they are.
        If Loc Is Nothing OrElse Loc.Count = 0 Then Exit Sub
        On Error Resume Next
        Dim count As Integer = Loc.Count, I As Integer
        If count > 0 Then
            ' The grid's row count is set to the list length first, so every index used below
            ' exists and any extra old rows are dropped.
            DataGridViewA.RowCount = count
            For I = 0 To count - 1
                DataGridViewA.Rows(I).Cells(0).Value = Loc(I).PierID
                DataGridViewA.Rows(I).Cells(1).Value = Loc(I).LocationX
                DataGridViewA.Rows(I).Cells(2).Value = Loc(I).Angle
            Next
        End If
    End Sub
End Class
