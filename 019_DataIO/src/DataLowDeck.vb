Imports Entity
''' <summary>
''' 底板变厚度数据
''' </summary>
Public Class DataLowDeck : Inherits DataTopDeck
    ''' <summary>
    ''' Passes the user, beam folder, beam ID and railway flag to the base class, which uses them
    ''' later to build the data file path.
    ''' </summary>
    Public Sub New(ByVal UserID As String, ByVal BeamDir As String, ByVal BeamID As String, ByVal Railway As Boolean)
        MyBase.New(UserID, BeamDir, BeamID, Railway)
    End Sub
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Points the base class's storage at LowDeck.dat in the beam's data folder, so bottom-slab
    ''' data is kept apart from the top-slab file.
    ''' </summary>
    Public Overrides ReadOnly Property FileName As String
        Get
            Return BeamMain.GetDataPath(Me.UserID, Me.BeamDir, Me.BeamID, Me.RailWay) & "\LowDeck.dat"
        End Get
    End Property
    ''' <summary>
    ''' Builds one text row per section as Axis, xSTR, 0, H, sDX, sDY. Array0 and ArrayB are always
    ''' returned as Nothing. If there is no data, ArrayA is Nothing too.
    ''' </summary>
    Friend Overrides Sub GetArray(ByRef Array0 As System.Collections.Generic.List(Of String), ByRef ArrayA() As System.Collections.Generic.List(Of String), Optional ByRef ArrayB() As System.Collections.Generic.List(Of String) = Nothing)
        Array0 = Nothing : ArrayA = Nothing : ArrayB = Nothing
        If Not Me.Datas Is Nothing AndAlso Me.Datas.Count > 0 Then
            ReDim ArrayA(Me.Datas.Count - 1)
            For i As Integer = 0 To Me.Datas.Count - 1
                ArrayA(i) = New List(Of String)
                With Me.Datas(i)
                    ArrayA(i).Add(.Axis)
                    ArrayA(i).Add(.xSTR)
                    ' This column is always written as 0 and GetData skips it, so H, sDX and sDY
                    ' stay at indexes 3, 4 and 5 in both methods.
                    ArrayA(i).Add(0)
                    ArrayA(i).Add(.H)
                    ArrayA(i).Add(.sDX)
                    ArrayA(i).Add(.sDY)
                End With
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reverses GetArray. Each row needs at least six entries, and the value at index 2 is ignored.
    ''' Values are converted implicitly from text into the item's properties.
    ''' </summary>
    Friend Overrides Sub GetData(ByVal Array0 As System.Collections.Generic.List(Of String), ByVal ArrayA() As System.Collections.Generic.List(Of String), Optional ByVal ArrayB() As System.Collections.Generic.List(Of String) = Nothing)
        Me.Datas = Nothing
        If Not ArrayA Is Nothing AndAlso ArrayA.Length > 0 Then
            Me.Datas = New List(Of DeckSecData)
            For i As Integer = 0 To UBound(ArrayA)
                Dim item As New DeckSecData
                With item
                    .Axis = ArrayA(i)(0)
                    .xSTR = ArrayA(i)(1)
                    .H = ArrayA(i)(3)
                    .sDX = ArrayA(i)(4)
                    .sDY = ArrayA(i)(5)
                End With
                Me.Datas.Add(item)
            Next
        End If
    End Sub
    ''' <summary>
    ''' 获取某一处的底板变厚度信息
    ''' </summary>
    ''' <param name="Datas">变截面信息</param>
    Public Shared Function GetMidLowDeck(ByVal Datas As List(Of DeckSecData), ByVal Xk As Double) As DeckSecData
        Dim item As New DeckSecData
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing
        ' Assumes the sections are in ascending X0 order. A position outside the range returns the
        ' end section itself, not a new interpolated item.
        If Xk < Datas(0).X0 Then Return Datas(0)
        If Xk > Datas(Datas.Count - 1).X0 Then Return Datas(Datas.Count - 1)
        For i As Integer = 0 To Datas.Count - 2
            Dim X0 As Double, X1 As Double
            X0 = Datas(i).X0
            X1 = Datas(i + 1).X0
            If Xk >= X0 And Xk <= X1 Then
                item = New DeckSecData
                ' r is the fraction of the way from section i to section i+1. The tiny added value
                ' stops a divide-by-zero when two sections share an X0. For example, with X0=10,
                ' X1=20 and Xk=15, r is about 0.5. If H then runs from 0.3 to 0.5, the result is
                ' about 0.4.
                Dim r As Double = (Xk - X0) / (X1 - X0 + 1E-10)
                item.X0 = Xk
                item.H = Datas(i).H + r * (Datas(i + 1).H - Datas(i).H)
                item.SideDX = Datas(i).SideDX + r * (Datas(i + 1).SideDX - Datas(i).SideDX)
                item.SideDY = Datas(i).SideDY + r * (Datas(i + 1).SideDY - Datas(i).SideDY)
                item.MidDX = Datas(i).MidDX + r * (Datas(i + 1).MidDX - Datas(i).MidDX)
                item.MidDY = Datas(i).MidDY + r * (Datas(i + 1).MidDY - Datas(i).MidDY)
                item.R = 0
                Exit For
            End If
        Next
        ' If no interval matches, the blank item created at the start is returned.
        Return item
    End Function
    ''' <summary>
    ''' Returns the X0 of each section in list order, for use as design-section positions.
    ''' </summary>
    Public Shared Function GetLowDeckSecXi(ByVal Datas As List(Of DeckSecData)) As Double()
        If Datas Is Nothing OrElse Datas.Count = 0 Then Return Nothing
        Dim Xis(Datas.Count - 1) As Double
        For i As Integer = 0 To Datas.Count - 1
            Xis(i) = Datas(i).X0
        Next
        Return Xis
    End Function
    ''' <summary>
    ''' Returns the midpoint of the largest and smallest H, not an average weighted by length. For H
    ''' values of 0.25, 0.6 and 0.4, it gives (0.6+0.25)/2 = 0.425. An empty list gives 500, which
    ''' is the mean of the starting values.
    ''' </summary>
    Public Shared Function GetAverageBottomDeckThickness(ByVal Datas As List(Of DeckSecData)) As Double
        If Datas Is Nothing Then Return 0
        Dim H0 As Double = 0
        Dim H1 As Double = 1000
        For i As Integer = 0 To Datas.Count - 1
            If H0 < Datas(i).H Then H0 = Datas(i).H
            If H1 > Datas(i).H Then H1 = Datas(i).H
        Next
        Return (H0 + H1) / 2
    End Function
    ''' <summary>
    ''' 获取底板的H厚度
    ''' </summary>
    Public Shared Function GetBottomDeckThickness(ByVal XK As Double, ByVal Datas As List(Of DeckSecData)) As Double
        ' H stays 0 when XK falls in no interval, for example when 0 is before the first section's
        ' X0.
        Dim H As Double
        If Datas Is Nothing Then Return 0
        If XK < 0 Then XK = 0
        If XK > Datas(Datas.Count - 1).X0 Then XK = Datas(Datas.Count - 1).X0
        For i As Integer = 0 To Datas.Count - 2
            Dim X0 As Double, X1 As Double
            X0 = Datas(i).X0
            X1 = Datas(i + 1).X0
            If XK >= X0 And XK <= X1 Then
                ' Interpolates linearly between the two sections around XK. The 1.0E-20 guards
                ' against two sections that share an X0.
                H = Datas(i).H + (XK - X0) * (Datas(i + 1).H - Datas(i).H) / (X1 - X0 + 1.0E-20)
                Exit For
            End If
        Next
        Return H
    End Function
End Class
