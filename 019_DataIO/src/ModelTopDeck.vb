Imports Maths

Public Class ModelTopDeck
    Inherits BeamSize
    ''' <summary>
    ''' Ha is the height given to the rows at the two outer axes (position 0 and L0 on axis 0, -L0
    ''' and 0 on the last axis). Hb is used only for the interior-axis rows, and Hc for every
    ''' cantilever-edge row.
    ''' </summary>
    Public Ha As Double '表层高度
    Public Hb As Double '中部高度
    Public Hc As Double '悬臂端高度

    ''' <summary>
    ''' H0 is saved and loaded with the binary file but is not part of GetArray/GetData. Input
    ''' replaces a zero H0 with Hb.
    ''' </summary>
    Public H0 As Double

    ''' <summary>
    ''' The slopes are kept as strings and passed unchanged into each deck row. DX0/DY0 go with the
    ''' inner rows and DX1/DY1 with the cantilever-edge rows.
    ''' </summary>
    Public DX0 As String '桥面横坡
    Public DY0 As String '桥面纵坡
    Public DX1 As String '桥面横坡
    Public DY1 As String '桥面纵坡

    Public L0 As Double '中部内长
    Public Lm As Double
    Public R As Double '曲率
    Public Hy0 As Double '预拱度
    Public Hy1 As Double '预拱度

    Public A0 As Double '单侧悬臂长
    Public Am As Double

    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub

    Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property FileName As String
        Get
            Return BeamMain.GetModelPath(UserID, RailWay) & "\" & DataID & ".MDEL14"
        End Get

    End Property

    ''' <summary>
    ''' The order here is Ha, Hb, Hc, L0, A0, Lm, Am, DX0, DY0, DX1, DY1, R, Hy0, Hy1. GetData reads
    ''' back by the same fixed indices, so both must change together. This order differs from the
    ''' binary file order used by Input/Write.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As System.Collections.Generic.List(Of System.String), ByRef ArrayA() As System.Collections.Generic.List(Of System.String), Optional ByRef ArrayB() As System.Collections.Generic.List(Of System.String) = Nothing)

        Array0 = New List(Of String)
        Array0.Add(Ha)
        Array0.Add(Hb)
        Array0.Add(Hc)
        Array0.Add(L0)
        Array0.Add(A0)
        Array0.Add(Lm)
        Array0.Add(Am)
        Array0.Add(DX0)
        Array0.Add(DY0)
        Array0.Add(DX1)
        Array0.Add(DY1)
        Array0.Add(R)
        Array0.Add(Hy0)
        Array0.Add(Hy1)
    End Sub

    ''' <summary>
    ''' A Nothing list leaves all fields unchanged. Otherwise at least 14 entries are needed, and
    ''' the numeric ones must convert with CDbl.
    ''' </summary>
    Friend Overrides Sub GetData(Array0 As List(Of String), ArrayA() As List(Of String), Optional ArrayB() As List(Of String) = Nothing)

        If Not Array0 Is Nothing Then
            Ha = CDbl(Array0(0))
            Hb = CDbl(Array0(1))
            Hc = CDbl(Array0(2))
            L0 = CDbl(Array0(3))
            A0 = CDbl(Array0(4))
            Lm = CDbl(Array0(5))
            Am = CDbl(Array0(6))
            DX0 = Array0(7)
            DY0 = Array0(8)
            DX1 = Array0(9)
            DY1 = Array0(10)
            R = CDbl(Array0(11))
            Hy0 = CDbl(Array0(12))
            Hy1 = CDbl(Array0(13))
        End If
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a read that fails leaves the remaining fields at their current
    ''' values instead of raising. A missing file changes nothing.
    ''' </summary>
    Public Overrides Sub Input()
        On Error Resume Next
        If Not IO.File.Exists(FileName) Then Exit Sub
        FileOpen(17, FileName, OpenMode.Binary)
        Seek(17, 1)
        ' The read order must match Write exactly: heights, then the four slope strings, then
        ' lengths, curvature, camber and H0.
        FileGetObject(17, Ha)
        FileGetObject(17, Hb)
        FileGetObject(17, Hc)
        FileGetObject(17, DX0)
        FileGetObject(17, DY0)
        FileGetObject(17, DX1)
        FileGetObject(17, DY1)
        FileGetObject(17, L0)
        FileGetObject(17, A0)
        FileGetObject(17, Lm)
        FileGetObject(17, Am)
        FileGetObject(17, R)
        FileGetObject(17, Hy0)
        FileGetObject(17, Hy1)
        FileGetObject(17, H0)
        ' A file that stores no H0, or stores zero, ends up with H0 equal to the middle height.
        If H0 = 0 Then H0 = Hb
        FileClose(17)
    End Sub

    Public Overrides Sub Write()
        On Error GoTo WriteFailed

        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Ha)
        FilePutObject(6, Hb)
        FilePutObject(6, Hc)
        FilePutObject(6, DX0)
        FilePutObject(6, DY0)
        FilePutObject(6, DX1)
        FilePutObject(6, DY1)
        FilePutObject(6, L0)
        FilePutObject(6, A0)
        FilePutObject(6, Lm)
        FilePutObject(6, Am)
        FilePutObject(6, R)
        FilePutObject(6, Hy0)
        FilePutObject(6, Hy1)
        FilePutObject(6, H0)
        FileClose(6)
        Exit Sub
WriteFailed:
        Dim WriteError As Exception = Err.GetException()
        FileClose(6)
        Throw WriteError
    End Sub

    ''' <summary>
    ''' Builds the compact rows first, each with a comma-separated axis list and a comma-separated
    ''' offset list. The shared overload then expands and sorts them, and GetDataArray turns the
    ''' result into string rows. With SpanNum 1 only the two end rows of each group are made.
    ''' </summary>
    Function GetTopDeckData(ByVal MySize As BeamSize) As List(Of String)()
        Dim ArrayA() As List(Of String)
        Dim sPlus As String
        Dim SpanNum As Integer
        Dim Datas As List(Of DeckSecData)

        SpanNum = MySize.SpanNum
        sPlus = ""
        Dim strIndex As String = ""
        Datas = New List(Of DeckSecData)
        Dim TempData As New DeckSecData
        TempData.Axis = 0
        TempData.xSTR = "0," & L0
        TempData.H = Ha
        TempData.sDX = DX0
        TempData.sDY = DY0
        TempData.R = Me.R
        TempData.Hy = Me.Hy0
        Datas.Add(TempData)

        If SpanNum > 1 Then
            ' Example: SpanNum 4 gives sPlus "1,2,3", so one row covers every interior axis.
            For i = 1 To SpanNum - 1
                If i = 1 Then
                    sPlus = i
                Else
                    sPlus &= "," & i
                End If

            Next
            TempData = New DeckSecData
            TempData.Axis = sPlus
            ' Interior axes get points at -Lm, 0 and Lm about the axis. With Lm 5 the offsets are
            ' "-5,0,5".
            TempData.xSTR = -Lm & ",0," & Lm
            TempData.H = Hb
            TempData.sDX = DX0
            TempData.sDY = DY0
            TempData.R = Me.R
            TempData.Hy = Me.Hy0
            Datas.Add(TempData)
        End If

        TempData = New DeckSecData
        TempData.Axis = SpanNum
        TempData.xSTR = -L0 & ",0"
        TempData.H = Ha
        TempData.sDX = DX0
        TempData.sDY = DY0
        TempData.R = Me.R
        TempData.Hy = Me.Hy0
        Datas.Add(TempData)

        ' From here the rows describe the cantilever edge: height Hc, slopes DX1/DY1 and camber
        ' Hy1.
        TempData = New DeckSecData
        TempData.Axis = 0
        TempData.xSTR = L0 + A0
        TempData.H = Hc
        TempData.sDX = DX1
        TempData.sDY = DY1
        TempData.R = Me.R
        TempData.Hy = Me.Hy1
        Datas.Add(TempData)

        If SpanNum > 1 Then
            For i = 1 To SpanNum - 1
                If i = 1 Then
                    ' sPlus is rebuilt from scratch because the i = 1 branch assigns rather than
                    ' appends.
                    sPlus = i
                Else
                    sPlus &= "," & i
                End If
            Next
            TempData = New DeckSecData
            TempData.Axis = sPlus
            ' With Lm 5 and Am 2 the offsets are "-7,0,7".
            TempData.xSTR = -Lm - Am & ",0," & Lm + Am
            TempData.H = Hc
            TempData.sDX = DX1
            TempData.sDY = DY1
            TempData.R = Me.R
            TempData.Hy = Me.Hy1
            Datas.Add(TempData)
        End If

        TempData = New DeckSecData
        TempData.Axis = SpanNum
        TempData.xSTR = -(L0 + A0)
        TempData.H = Hc
        TempData.sDX = DX1
        TempData.sDY = DY1
        TempData.R = Me.R
        TempData.Hy = Me.Hy1
        Datas.Add(TempData)

        Datas = GetTopDeckData(Datas, MySize)
        ArrayA = GetDataArray(Datas)

        Return ArrayA
    End Function


    ''' <summary>
    ''' Each row holds eight strings: axis, offset, a constant 0, height, cross slope, longitudinal
    ''' slope, curvature and camber. An empty list gives a zero-length array.
    ''' </summary>
    Overridable Function GetDataArray(ByVal Datas As List(Of DeckSecData)) As List(Of String)()
        Dim ArrayA() As List(Of String)

        ArrayA = Nothing
        ReDim ArrayA(0 To Datas.Count - 1)

        For i = 0 To Datas.Count - 1
            ArrayA(i) = New List(Of String)
            Dim TempData As DeckSecData = Datas(i)
            ArrayA(i).Add(TempData.Axis)
            ArrayA(i).Add(TempData.xSTR)
            ArrayA(i).Add(0)
            ArrayA(i).Add(TempData.H)
            ArrayA(i).Add(TempData.sDX)
            ArrayA(i).Add(TempData.sDY)

            ArrayA(i).Add(TempData.R)
            ArrayA(i).Add(TempData.Hy)
        Next

        Return ArrayA
    End Function

    ''' <summary>
    ''' Every axis in a row is paired with every offset. For example, Axis "1,2" with xSTR "-5,0,5"
    ''' yields six rows, each placed by Size.GetAbsoluteX. Returns Nothing for a null or empty
    ''' input.
    ''' </summary>
    Shared Function GetTopDeckData(ByVal InputData As List(Of DeckSecData),
                                  ByVal Size As BeamSize) As List(Of DeckSecData)
        Dim ysg As DeckSecData
        Dim aAxis() As String
        Dim temp() As Double
        Dim k As Integer

        If InputData Is Nothing OrElse InputData.Count = 0 Then Return Nothing
        ' R here is the local result list, which hides the curvature field inside this shared
        ' method.
        Dim R As New List(Of DeckSecData)
        For j = 0 To InputData.Count - 1
            aAxis = Maths.Array.ApartString(InputData(j).Axis, False)
            temp = Maths.Array.ApartDouble(InputData(j).xSTR, False)
            For i = 0 To UBound(aAxis)
                For k = 0 To UBound(temp)
                    ysg = New DeckSecData
                    ysg.Axis = aAxis(i)
                    ysg.xSTR = temp(k)
                    ysg.X0 = Size.GetAbsoluteX(aAxis(i), temp(k))
                    ysg.H = InputData(j).H
                    ysg.sDX = InputData(j).sDX
                    ysg.sDY = InputData(j).sDY
                    ysg.R = InputData(j).R
                    ysg.Hy = InputData(j).Hy
                    R.Add(ysg)
                Next
            Next
        Next

        ' The exchange sort orders the rows by ascending absolute position X0. Rows with equal X0
        ' are not guaranteed to keep their input order.
        For j = 0 To R.Count - 2
            For i = j + 1 To R.Count - 1
                If R(i).X0 < R(j).X0 Then
                    ysg = R(i)
                    R(i) = R(j)
                    R(j) = ysg
                End If
            Next
        Next
        Return R
    End Function
End Class
