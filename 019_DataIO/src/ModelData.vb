''' <summary>
''' Reuses the top-deck section fields and logic. Only the file suffix, the twelve-value layout, the
''' six-column row format and the way rows are built are overridden.
''' </summary>
Public Class ModelLowDeck
    Inherits DataIO.ModelTopDeck
    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Sub New()
        MyBase.New()
    End Sub
    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetModelPath(UserID, RailWay) & "\" & DataID & DataFileID.LowDeckFileID
        End Get
    End Property
    ''' <summary>
    ''' The twelve values go out in the same order that GetData reads them back. ArrayA and ArrayB
    ''' are not touched. When DataIOModeIO is off, Array0 keeps whatever the caller passed.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        If DataIOModeIO = False Then Return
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
        Array0.Add(H0)
    End Sub
    ''' <summary>
    ''' A Nothing Array0 leaves all fields unchanged. Otherwise it must hold at least twelve items.
    ''' </summary>
    Friend Overrides Sub GetData(ByVal Array0 As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        If DataIOModeIO = False Then Return
        If Array0 Is Nothing = False Then
            Ha = Array0(0)
            Hb = Array0(1)
            Hc = Array0(2)
            L0 = Array0(3)
            A0 = Array0(4)
            Lm = Array0(5)
            Am = Array0(6)
            DX0 = Array0(7)
            DY0 = Array0(8)
            DX1 = Array0(9)
            DY1 = Array0(10)
            H0 = Array0(11)
        End If
    End Sub
    ''' <summary>
    ''' Each row has six strings: axis, position string, a constant 0, H, sDX and sDY. R and Hy are
    ''' not written. An empty list produces a zero-length array.
    ''' </summary>
    Public Overrides Function GetDataArray(ByVal Datas As List(Of DeckSecData)) As List(Of String)()
        If DataIOModeIO = False Then Return Nothing
        Dim Arr() As List(Of String) = Nothing
        ReDim Arr(Datas.Count - 1)
        For I As Integer = 0 To Datas.Count - 1
            Arr(I) = New List(Of String)
            Dim R As DeckSecData = Datas(I)
            Arr(I).Add(R.Axis)
            Arr(I).Add(R.xSTR)
            Arr(I).Add(0)
            Arr(I).Add(R.H)
            Arr(I).Add(R.sDX)
            Arr(I).Add(R.sDY)
        Next
        Return Arr
    End Function
    ''' <summary>
    ''' Builds two groups of start-axis, interior-axes and end-axis rows. The first group uses Ha/Hb
    ''' with DX0/DY0 and Hy0. The second uses Hc with DX1/DY1 and Hy1, and its offsets are widened
    ''' by A0 or Am. Interior rows appear only when SpanNum &gt; 1.
    ''' </summary>
    Public Function GetLowDeckData(ByVal MySize As BeamSize) As List(Of String)()
        If DataIOModeIO = False Then Return Nothing
        Dim SpNum As Integer = MySize.SpanNum
        Dim AxisH As String = ""

        Dim MyAxis As Integer
        Dim xSTR As String = ""
        Dim Secs As New List(Of DeckSecData)

        Dim Rec As New DeckSecData
        Rec.Axis = 0
        ' Offsets are plain numbers from the row's axis, which GetTopDeckData reads with
        ' ApartDouble; with L0 = 2 this row sits 2 past axis 0.
        Rec.xSTR = L0
        Rec.H = Ha
        Rec.sDX = DX0
        Rec.sDY = DY0
        Rec.R = R
        Rec.Hy = Hy0
        Secs.Add(Rec)

        If SpNum > 1 Then
            ' With SpanNum = 3 this builds "1,2", listing every interior axis.
            For MyAxis = 1 To SpNum - 1
                If MyAxis = 1 Then
                    AxisH = MyAxis
                Else
                    AxisH = AxisH & "," & MyAxis
                End If
            Next
            Rec = New DeckSecData
            Rec.Axis = AxisH
            ' With Lm = 1.5 this gives "-1.5,1.5".
            Rec.xSTR = (-Lm) & "," & Lm
            Rec.H = Hb
            Rec.sDX = DX0
            Rec.sDY = DY0
            Rec.R = R
            Rec.Hy = Hy0
            Secs.Add(Rec)
        End If

        Rec = New DeckSecData
        Rec.Axis = SpNum
        ' With L0 = 2 this row sits 2 before the last axis.
        Rec.xSTR = -L0
        Rec.H = Ha
        Rec.sDX = DX0
        Rec.sDY = DY0
        Rec.R = R
        Rec.Hy = Hy0
        Secs.Add(Rec)

        Rec = New DeckSecData
        Rec.Axis = 0
        Rec.xSTR = L0 + A0
        Rec.H = Hc
        Rec.sDX = DX1
        Rec.sDY = DY1
        Rec.R = R
        Rec.Hy = Hy1
        Secs.Add(Rec)

        If SpNum > 1 Then
            ' The loop resets AxisH at axis 1, so it rebuilds the same list as the first group.
            For MyAxis = 1 To SpNum - 1
                If MyAxis = 1 Then
                    AxisH = MyAxis
                Else
                    AxisH = AxisH & "," & MyAxis
                End If
            Next

            Rec = New DeckSecData
            Rec.Axis = AxisH
            ' With Lm = 1.5 and Am = 0.5 this gives "-2,2".
            Rec.xSTR = (-Lm - Am) & "," & (Lm + Am)
            Rec.H = Hc
            Rec.sDX = DX1
            Rec.sDY = DY1
            Rec.R = R
            Rec.Hy = Hy1
            Secs.Add(Rec)
        End If

        Rec = New DeckSecData
        Rec.Axis = SpNum
        Rec.xSTR = -(L0 + A0)
        Rec.H = Hc
        Rec.sDX = DX1
        Rec.sDY = DY1
        Rec.R = R
        Rec.Hy = Hy1
        Secs.Add(Rec)

        ' The rows returned by GetTopDeckData, not Secs as built here, are what get flattened into
        ' string rows.
        Secs = ModelTopDeck.GetTopDeckData(Secs, MySize)
        Dim Arrs() As List(Of String)
        Arrs = GetDataArray(Secs)

        Return Arrs
    End Function
End Class
''' <summary>
''' Gives the model's output-section file path: the model folder, then DataID plus OutSecFileID.
''' </summary>
Public Class ModelOutSec
    Inherits DataOutSec
    Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Sub New()
        MyBase.New()
    End Sub
    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetModelPath(UserID, RailWay) & "\" & DataID & DataFileID.OutSecFileID
        End Get
    End Property
End Class
