'拱跨
Public Class DivideData
    Inherits BeamSize

    '拱跨个数
    Public Num As Integer
    '拱跨长
    Public Length As Double()
    '拱跨分层
    Public Dates As Integer()
    '拱跨分段
    Public Order As Integer()

    '最小分段
    Public MinOrder As Integer

    ''' <summary>
    ''' Passes the user, directory, beam and railway identifiers to BeamSize; FileName below
    ''' builds the data path from the same identifiers.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub

    Public Sub New()
    End Sub


    Public Overrides ReadOnly Property FileName() As String
        Get
            Return BeamMain.GetDataPath(UserID, BeamDir, BeamID, RailWay) + "DivideData.cx"
        End Get
    End Property

    ''' <summary>
    ''' Builds one table row per span with the cells 1-based span number, length, Dates and
    ''' Order. The header list is always returned as Nothing, and when Num is zero or less all
    ''' three outputs are Nothing.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA As System.Collections.Generic.List(Of String)(), Optional ByRef ArrayB As System.Collections.Generic.List(Of String)() = Nothing)
        Array = Nothing
        ArrayA = Nothing
        ArrayB = Nothing
        If Num <= 0 Then
            Return
        End If

        ReDim ArrayA(Num - 1)
        For I As Integer = 0 To Num - 1
            ArrayA(I) = New List(Of String)
            ArrayA(I).Add(I + 1)
            ArrayA(I).Add(Length(I))
            ArrayA(I).Add(Dates(I))
            ArrayA(I).Add(Order(I))
        Next
    End Sub

    ''' <summary>
    ''' Reverses GetArray. Num becomes the row count, and cells 1 to 3 are read while the
    ''' span-number cell is ignored. On null or empty input every field is left as it was. Xi
    ''' and Xj are not rebuilt here, so they follow the new lengths only after SetOther runs
    ''' again.
    ''' </summary>
    Friend Overrides Sub GetData(Array As List(Of String), ArrayA As System.Collections.Generic.List(Of String)(), Optional ByVal ArrayB As System.Collections.Generic.List(Of String)() = Nothing)
        If ArrayA Is Nothing OrElse ArrayA.Length <= 0 Then
            Return
        End If
        Num = UBound(ArrayA) + 1
        ReDim Length(Num - 1)
        ReDim Dates(Num - 1)
        ReDim Order(Num - 1)
        For I As Integer = 0 To Num - 1
            Length(I) = CDbl(ArrayA(I)(1))
            Dates(I) = CInt(ArrayA(I)(2))
            Order(I) = CInt(ArrayA(I)(3))
        Next
    End Sub


    Public Overrides Sub Input()
        On Error Resume Next
        ' MinOrder is only lowered by spans read from the file. When the file is missing or
        ' holds no spans it stays at Integer.MaxValue, because AutoData does not set it.
        MinOrder = Integer.MaxValue
        If IO.File.Exists(FileName) = True Then
            FileOpen(3, FileName, OpenMode.Binary)
            Seek(3, 1)
            ' The file holds Num and then Length, Dates and Order for each span, in the same
            ' order that Write puts them.
            FileGetObject(3, Num)
            If Num > 0 Then
                ReDim Length(Num - 1)
                ReDim Dates(Num - 1)
                ReDim Order(Num - 1)

                For I As Integer = 0 To Num - 1
                    FileGetObject(3, Length(I))
                    FileGetObject(3, Dates(I))
                    FileGetObject(3, Order(I))
                    MinOrder = Math.Min(MinOrder, Order(I))
                Next
            End If
            FileClose(3)
        End If
        ' A missing file or a stored count of zero falls back to a single default span.
        If Num = 0 Then
            AutoData()
        End If
        ' Runs after the arrays are filled so that the segment coordinates match the loaded
        ' lengths.
        SetOther()
    End Sub

    Public Overrides Sub Write()
        On Error Resume Next
        ' Writes the fields in exactly the order Input reads them back.
        FileOpen(4, FileName, OpenMode.Binary)
        FilePutObject(4, Num)
        If Num > 0 Then
            For I As Integer = 0 To Num - 1
                FilePutObject(4, Length(I))
                FilePutObject(4, Dates(I))
                FilePutObject(4, Order(I))
            Next
        End If
        FileClose(4)
    End Sub


    Public Sub AutoData()
        ' Loads the beam's own size data so that the default single span covers the whole
        ' length SumL, with Dates 100 and Order 1.
        Dim Size As New BeamSize(UserID, BeamDir, BeamID, RailWay)
        Size.Input()
        Size.GetData()
        Num = 1
        ReDim Length(0), Dates(0), Order(0)
        Length(0) = Size.SumL
        Dates(0) = 100
        Order(0) = 1
    End Sub

    '拱跨配置钢束信息
    Public Function GetArmData(ByVal Size As BeamSize) As ArmData()
        ' At least one interior pier is needed. The result has SpanNum-1 entries, one for each
        ' interior pier I = 1 to SpanNum-1.
        If Size.SpanNum < 2 Then
            Return Nothing
        End If

        Dim Xi2, L2 As Double, K As Integer
        Dim Arm As ArmData()
        ReDim Arm(Size.SpanNum - 2)

        ' Rebuilds Xi and Xj from the current lengths before they are tested against pier
        ' positions.
        SetOther()
        For I As Integer = 1 To Size.SpanNum - 1
            Xi2 = Size.PierCenterX(I)
            L2 = Size.SpansL(I)
            ' The last interior pier has no following span of its own in this indexing, so the
            ' previous span length serves as L2.
            If I = Size.SpanNum - 1 Then
                L2 = Size.SpansL(I - 1)
            End If
            Arm(I - 1).PierCenterX = Xi2
            ' Holds up to 101 segments for now; the arrays are trimmed to the real count K
            ' after the loop.
            ReDim Arm(I - 1).Xi(100), Arm(I - 1).Xj(100)
            K = 0
            For J As Integer = 0 To UBound(Xi)
                ' Keeps a segment that straddles the pier and is centred on it within 0.001.
                ' For example, Xi=48 and Xj=52 at a pier at 50 give a midpoint of 50, so the
                ' segment is kept.
                If Xi(J) < Xi2 And Xj(J) > Xi2 And Math.Abs((Xi(J) + Xj(J)) / 2 - Xi2) < 0.001 Then
                    Arm(I - 1).Xi(K) = Xi(J)
                    Arm(I - 1).Xj(K) = Xj(J)
                    K = K + 1
                End If
                ' Keeps a segment that starts right of the pier and ends before half of L2,
                ' less 0.1. For a pier at 50 with L2=40, Xj must be below 69.9. This test and
                ' the one above cannot both hold for one segment.
                If Xi(J) > Xi2 And Xj(J) < Xi2 + L2 / 2 - 0.1 Then
                    Arm(I - 1).Xi(K) = Xi(J)
                    Arm(I - 1).Xj(K) = Xj(J)
                    K = K + 1
                End If
            Next
            If K > 0 Then
                Arm(I - 1).Num = K
                ReDim Preserve Arm(I - 1).Xi(K - 1)
                ReDim Preserve Arm(I - 1).Xj(K - 1)
            Else
                Arm(I - 1).Num = 0
                Arm(I - 1).Xi = Nothing
                Arm(I - 1).Xj = Nothing
            End If
        Next

        Return Arm
    End Function

    '拱基顶腹板
    Public Function GetSideMaxOrder(ByVal Size As BeamSize) As Integer
        ' With a single span the result is 1. Otherwise it is the largest Order among segments
        ' lying wholly between pier centres 0 and 1, or 0 if there are none. It uses Xi and Xj
        ' from the last SetOther call.
        If Size.SpanNum < 2 Then
            Return 1
        End If
        Dim Xi2, Xj2 As Double, K As Integer
        K = 0
        Xi2 = Size.PierCenterX(0)
        Xj2 = Size.PierCenterX(1)
        For I As Integer = 0 To UBound(Xi)
            If Xi(I) >= Xi2 And Xj(I) <= Xj2 Then
                K = Math.Max(K, Order(I))
            End If
        Next
        Return K
    End Function

    '拱基中腹板
    Public Function GetMidMaxOrder(ByVal Size As BeamSize) As Integer
        ' Works the same way as GetSideMaxOrder but for the span between pier centres 1 and 2.
        If Size.SpanNum < 2 Then
            Return 1
        End If
        Dim Xi2, Xj2 As Double, K As Integer
        K = 0
        Xi2 = Size.PierCenterX(1)
        Xj2 = Size.PierCenterX(2)
        For I As Integer = 0 To UBound(Xi)
            If Xi(I) >= Xi2 And Xj(I) <= Xj2 Then
                K = Math.Max(K, Order(I))
            End If
        Next
        Return K
    End Function


    ''' <summary>
    ''' Start and end coordinates of each segment, accumulated from 0. They are filled only by
    ''' SetOther.
    ''' </summary>
    Public Xi As Double(), Xj As Double()

    ''' <summary>
    ''' Lays the segments end to end. For example, Length {30, 40} gives Xi {0, 30} and Xj {30,
    ''' 70}.
    ''' </summary>
    Private Sub SetOther()
        ReDim Xi(Num - 1), Xj(Num - 1)
        Xi(0) = 0
        For I As Integer = 0 To Num - 1
            Xj(I) = Xi(I) + Length(I)
            If I < Num - 1 Then
                Xi(I + 1) = Xj(I)
            End If
        Next
    End Sub
End Class
