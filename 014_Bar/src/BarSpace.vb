Imports Bar.GraphicsSpreadBar


Public Class BarSpace
    ''' <summary>
    ''' Root bars' SpreadData entries come first, then their children's, each call rebuilding
    ''' the list from scratch.
    ''' </summary>
    Public Origin As Double
    Public Bars() As Data
    Public Datas As List(Of SpreadData)
    Public SpreadZi() As Double
    Private _oppsiteSpace As Boolean
    Private _minSpace As Double
    Private _startLevel As Double
    Private _endLevel As Double
    Private _alignMode As Alignment
    Private _includeZi As Boolean
    Private _includeZj As Boolean
    Private _constantSpreadSpaceNum As Integer
    Private _childLayer As BarLayer

    ''' <summary>
    ''' Keeps the caller's array itself, so later changes to its elements are seen by
    ''' GetSpreadData.
    ''' </summary>
    Public Sub New(Bars() As Data)
        Me.Bars = Bars
    End Sub

    Public Property OppsiteSpace() As Boolean
        Get
            Return Me._oppsiteSpace
        End Get
        Set(ByVal value As Boolean)
            Me._oppsiteSpace = value
        End Set
    End Property

    Public Property MinSpace() As Double
        Get
            Return Me._minSpace
        End Get
        Set(ByVal value As Double)
            Me._minSpace = value
        End Set
    End Property

    Public Property Zi() As Double
        Get
            Return Me._startLevel
        End Get
        Set(ByVal value As Double)
            Me._startLevel = value
        End Set
    End Property

    Public Property Zj() As Double
        Get
            Return Me._endLevel
        End Get
        Set(ByVal value As Double)
            Me._endLevel = value
        End Set
    End Property

    ''' <summary>
    ''' Zj minus Zi, negative when the end level lies below the start level.
    ''' </summary>
    Public ReadOnly Property Span() As Double
        Get
            Return Me.Zj - Me.Zi
        End Get
    End Property

    Public Property AlignMode() As Alignment
        Get
            Return Me._alignMode
        End Get
        Set(ByVal value As Alignment)
            Me._alignMode = value
        End Set
    End Property

    Public Property IncludeZi() As Boolean
        Get
            Return Me._includeZi
        End Get
        Set(ByVal value As Boolean)
            Me._includeZi = value
        End Set
    End Property

    Public Property IncludeZj() As Boolean
        Get
            Return Me._includeZj
        End Get
        Set(ByVal value As Boolean)
            Me._includeZj = value
        End Set
    End Property

    Public Property ConstantSpreadSpaceNum() As Integer
        Get
            Return Me._constantSpreadSpaceNum
        End Get
        Set(ByVal value As Integer)
            Me._constantSpreadSpaceNum = value
        End Set
    End Property

    Public Property ChildLayer() As BarLayer
        Get
            Return Me._childLayer
        End Get
        Set(ByVal value As BarLayer)
            Me._childLayer = value
        End Set
    End Property

    ''' <summary>
    ''' Inside this method MinSpace is the parameter, not the MinSpace property, so the property
    ''' value has no effect on the spacing computed here.
    ''' </summary>
    Public Sub GetSpreadData(ByVal ScaleK As Double, ByVal MinSpace As Double)
        Me.Datas = New List(Of SpreadData)
        ' Roots are processed before children because a child needs its parent's BaseSpreadZi.
        ' A bar with only one of Parent and ParentID set matches neither list and gets no
        ' SpreadData.
        Dim bars As List(Of Data) = Me.getBars
        Dim bars2 As List(Of Data) = Me.getBars2
        Dim list As List(Of SpreadData) = Nothing
        If (bars IsNot Nothing) AndAlso (bars.Count > 0) Then
            list = New List(Of SpreadData)
            For num As Integer = 0 To bars.Count - 1
                Dim spreadData As SpreadData
                spreadData = Me.CreateSpreadData(bars(num), Nothing, ScaleK, MinSpace)
                list.Add(spreadData)
                Me.Datas.Add(spreadData)
            Next
        End If
        If (bars2 IsNot Nothing) AndAlso (bars2.Count > 0) Then
            For num As Integer = 0 To bars2.Count - 1
                ' Stays Nothing when no root matches, so that child is spaced on its own.
                Dim km() As Double = Nothing
                If list IsNot Nothing Then
                    ' The loop does not stop at the first match, so if two roots share the
                    ' Index, the last one supplies the base positions.
                    For num2 As Integer = 0 To list.Count - 1
                        If bars2(num).ParentID = list(num2).Bar.Index Then
                            km = list(num2).BaseSpreadZi
                        End If
                    Next
                End If
                Dim spreadData2 As SpreadData = Me.CreateSpreadData(bars2(num), km, ScaleK, MinSpace)
                Me.Datas.Add(spreadData2)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Every BarSpace setting is copied onto the new SpreadData before GetSpreadZi runs, then
    ''' GetDrawingZi is called with the scale; every bar in one BarSpace therefore shares the
    ''' same levels and alignment.
    ''' </summary>
    Private Function CreateSpreadData(ByVal TheBar As Data, ByVal BaseSpreadZi() As Double, ByVal ScaleK As Double, ByVal MinSpace As Double) As SpreadData
        Dim spreadData As SpreadData = New SpreadData(TheBar)
        spreadData.OppsiteSpace = Me.OppsiteSpace
        spreadData.Zi = Me.Zi
        spreadData.Zj = Me.Zj
        spreadData.IncludeZi = Me.IncludeZi
        spreadData.IncludeZj = Me.IncludeZj
        spreadData.AlignMode = Me.AlignMode
        spreadData.ConstantSpreadSpaceNum = Me.ConstantSpreadSpaceNum
        spreadData.ParentSpreadXi = BaseSpreadZi
        spreadData.GetSpreadZi(MinSpace, True)
        spreadData.GetDrawingZi(ScaleK)
        Return spreadData
    End Function

    ''' <summary>
    ''' Flattens the Datas of every BarSpace into one list, skipping Nothing entries. Each
    ''' BarSpace must have had GetSpreadData called first, or its Nothing Datas throws on Count.
    ''' An empty array gives an empty list.
    ''' </summary>
    Public Shared Function GetCombineSpaces(ByVal XSpace() As BarSpace) As List(Of SpreadData)
        If XSpace Is Nothing Then
            Return Nothing
        End If
        Dim list As List(Of SpreadData) = New List(Of SpreadData)
        For num As Integer = 0 To UBound(XSpace)
            For num2 As Integer = 0 To XSpace(num).Datas.Count - 1
                If XSpace(num).Datas(num2) Is Nothing Then
                    Continue For
                End If
                list.Add(XSpace(num).Datas(num2))
            Next
        Next
        Return list
    End Function

    Private Function getBars() As List(Of Data)
        If Me.Bars Is Nothing Then
            Return Nothing
        End If
        Dim list As List(Of Data) = New List(Of Data)
        For num As Integer = 0 To UBound(Me.Bars)
            If (Me.Bars(num).Parent Is Nothing) And (Me.Bars(num).ParentID = "") Then
                list.Add(Me.Bars(num))
            End If
        Next
        Return list
    End Function

    Private Function getBars2() As List(Of Data)
        If Me.Bars Is Nothing Then
            Return Nothing
        End If
        Dim list As List(Of Data) = New List(Of Data)
        For num As Integer = 0 To UBound(Me.Bars)
            If (Me.Bars(num).Parent IsNot Nothing) And (Me.Bars(num).ParentID <> "") Then
                list.Add(Me.Bars(num))
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Rebuilds every SpreadData so it has as many positions as the widest one, aligned by the
    ''' widest entry's AlignMode. Spaces must hold at least one entry, since GetMaxSpace indexes
    ''' it directly.
    ''' </summary>
    Public Shared Function AdjustSpace(ByVal Spaces As List(Of SpreadData)) As List(Of SpreadData)
        Dim list As List(Of SpreadData)
        Dim maxSpace As SpreadData = BarSpace.GetMaxSpace(Spaces)
        If maxSpace.SpreadZi Is Nothing Then
            Return Nothing
        End If
        Dim UB As Integer = UBound(maxSpace.SpreadZi)
        ' Positions and levels of the widest entry serve as the template; num2 is the midpoint
        ' of its levels.
        Dim array() As Double = maxSpace.SpreadZi.Clone
        Dim zi As Double = maxSpace.Zi
        Dim zj As Double = maxSpace.Zj
        Dim num2 As Double = (maxSpace.Zi + maxSpace.Zj) / 2
        Dim alignMode As Alignment = maxSpace.AlignMode
        ' One buffer is reused for every entry and cloned on assignment, so entries never
        ' share an array.
        Dim array2() As Double = New Double(UBound(maxSpace.SpreadZi)) {}
        list = New List(Of SpreadData)
        For num5 As Integer = 0 To Spaces.Count - 1
            ' Entries without positions are dropped, so the result can be shorter than Spaces
            ' and its indices need not line up.
            If Spaces(num5).SpreadZi IsNot Nothing Then
                Dim array3() As Double = Spaces(num5).SpreadZi
                Dim spreadData As SpreadData = New SpreadData
                spreadData.X0 = Spaces(num5).X0
                spreadData.Bar = Spaces(num5).Bar
                ' Each new entry takes the widest entry's levels, not its own; only X0 and Bar
                ' are carried over.
                spreadData.Zi = maxSpace.Zi
                spreadData.Zj = maxSpace.Zj
                Dim num7 As Integer
                If array3 Is Nothing Then
                    num7 = -1
                Else
                    num7 = UBound(array3)
                End If
                ' Midpoint of this entry's first and last positions, used by Middle and
                ' TwoSide.
                Dim num6 As Double = (Spaces(num5).SpreadZi(0) + Spaces(num5).SpreadZi(UBound(Spaces(num5).SpreadZi))) / 2
                For num41s As Integer = 0 To UBound(maxSpace.SpreadZi)
                    ' Left keeps the entry's own positions at the start and fills the rest
                    ' from the template shifted by the difference in Zi. Example: template
                    ' 0,100,200,300 with zi 0 and own 50,150 with Zi 50 give 50,150,250,350.
                    If alignMode = Alignment.Left Then
                        If num41s > num7 Then
                            array2(num41s) = array(num41s) - zi + Spaces(num5).Zi
                        Else
                            array2(num41s) = array3(num41s)
                        End If
                    ElseIf alignMode = Alignment.Right Then
                        If num41s < UB - num7 Then
                            array2(num41s) = array(num41s) - zj + Spaces(num5).Zj
                        Else
                            array2(num41s) = array3(num41s - (UB - num7))
                        End If
                    ElseIf alignMode = Alignment.Middle Then
                        array2(num41s) = array(num41s) - num2 + num6
                    ElseIf alignMode = Alignment.TwoSide Then
                        If (num41s < num7) AndAlso (array3(num41s) < num6 + 0.0001) Then
                            array2(num41s) = array3(num41s)
                        Else
                            array2(num41s) = array(num41s) - zi + Spaces(num5).Zi
                        End If
                    End If
                Next
                spreadData.SpreadZi = array2.Clone
                list.Add(spreadData)
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Picks the entry with the largest absolute span. The strict comparison lets the first of
    ''' equal spans win, and if every span is zero, index stays 0 and the first entry is chosen.
    ''' The result is what Copy returns for that entry.
    ''' </summary>
    Public Shared Function GetMaxSpace(ByVal Space As List(Of SpreadData)) As SpreadData
        Dim num2 As Double
        Dim num3 As Double
        Dim num4 As Double
        Dim index As Integer
        For i As Integer = 0 To Space.Count - 1
            num3 = Space(i).Zi
            num4 = Space(i).Zj
            If num2 < Math.Abs(num4 - num3) Then
                num2 = Math.Abs(num4 - num3)
                index = i
            End If
        Next
        Dim result As SpreadData = Space(index).Copy
        Return result
    End Function

    ''' <summary>
    ''' Concatenates two arrays into a new array, A0's items first. If both are Nothing, the
    ''' result is Nothing; if one is Nothing, the result is a clone of the other. The BarSpace
    ''' objects themselves are shared, not duplicated.
    ''' </summary>
    Public Shared Function AddArray(ByVal A0() As BarSpace, ByVal A1() As BarSpace) As BarSpace()
        Dim result As BarSpace()
        Dim num As Integer
        Dim num3 As Integer
        result = Nothing
        If A0 Is Nothing Then
            If A1 Is Nothing Then
                Return result
            End If
            result = A1.Clone
            Return result
        End If
        num = UBound(A0)
        result = A0.Clone
        If A1 IsNot Nothing Then
            num3 = UBound(A1)
            ' Example: A0 with 2 items (num 1) and A1 with 3 items (num3 2) grow to upper
            ' bound 4, and A1 is copied in from index 2.
            ReDim Preserve result(num + num3 + 1)
            A1.CopyTo(result, num + 1)
        End If
        Return result
    End Function
End Class
