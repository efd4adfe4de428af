''' <summary>
''' Extends DimHV with a rotation angle and a flag telling whether spacings were already scaled;
''' both are stored as given and read by no code in this class.
''' </summary>
Public Class DimAligned
    Inherits DimHV
    Private m_RoatateAngle As Double
    Private m_SpaceScaled As Boolean
    Private m_DimScaleK As Double
    Public Sub New(ByVal MySys As SystemData.Datas)
        MyBase.New(MySys)
    End Sub
    Public Property RoatateAngle As Double
        Get
            Return m_RoatateAngle
        End Get
        Set(value As Double)
            m_RoatateAngle = value
        End Set
    End Property
    Public Property SpaceScaled As Boolean
        Get
            Return m_SpaceScaled
        End Get
        Set(value As Boolean)
            m_SpaceScaled = value
        End Set
    End Property
End Class
''' <summary>
''' Holds one chain of aligned dimensions laid end to end along BaseLine, built from a spacing array
''' and a parallel text array.
''' </summary>
Public Class DimAlignedGroup
    Friend _system As SystemData.Datas
    Friend _lineOffset As Double
    Friend _baseOffset As Double
    '尺寸文字串
    Public TextReplace() As String
    '尺寸间距串
    Friend _spaces() As Double
    ''' <summary>
    ''' Coordinates along the base line; the fourth constructor turns them into spacings.
    ''' </summary>
    Public DimXi() As Double
    '尺寸个数
    Public DimNum As Integer
    '所有尺寸
    Public AllDim() As DimAligned
    Friend _label As String
    Sub New(ByVal MySys As SystemData.Datas)
        _system = MySys
    End Sub
    Sub New(ByVal MySys As SystemData.Datas, ByVal AllDimSpace() As Double, ByVal DimTextReplace() As String)
        _system = MySys
        _spaces = AllDimSpace
        TextReplace = DimTextReplace
    End Sub
    ''' <summary>
    ''' No spacings are set here, so getAllDims leaves DimNum at 0 until _spaces is filled.
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal DimTextReplace() As String, ByVal MyTextDistance As Double)
        _system = MySys
        TextReplace = DimTextReplace
        TextDistance = MyTextDistance
    End Sub
    Sub New(ByVal MySys As SystemData.Datas, ByVal DimTextReplace() As String, ByVal myDimXi() As Double, ByVal MyTextDistance As Double, Optional ByVal Angle() As Double = Nothing)
        _system = MySys
        DimXi = myDimXi
        ' Spacings are derived from the coordinates at construction, so later changes to DimXi do
        ' not reach _spaces.
        _spaces = GetSpaceFromXi(DimXi)
        TextReplace = DimTextReplace

        TextDistance = MyTextDistance
    End Sub
    ''' <summary>
    ''' Chain from coordinates along the base line without replacement texts (the general drawings, 027).
    ''' </summary>
    Sub New(ByVal MySys As SystemData.Datas, ByVal myDimXi() As Double)
        Me.New(MySys, Nothing, myDimXi, 0)
    End Sub
    Public ReadOnly Property DimTextH() As Double
        Get
            Return _system.SetDWG.DimTextH
        End Get
    End Property
    Public ReadOnly Property TextWidth() As Double
        Get
            Return _system.SetDWG.TextWidth
        End Get
    End Property
    Public ReadOnly Property Unit() As SystemData.DrawingUnit
        Get
            Return _system.Unit
        End Get
    End Property
    Public ReadOnly Property ScaleK() As Double
        Get
            Return _system.ScaleK
        End Get
    End Property
    Private m_BaseLine As Line
    '基线
    Public Overridable Property BaseLine() As Line
        Get
            Return m_BaseLine
        End Get
        Set(ByVal value As Line)
            m_BaseLine = value
        End Set
    End Property
    Private m_SpaceScaleK As Double
    Public Property SpaceScaleK As Double
        Get
            ' An unset (zero) value reads as 1, so callers that never set SpaceScaleK get no extra
            ' scaling.
            Dim k As Double = m_SpaceScaleK
            If k = 0 Then k = 1
            Return k
        End Get
        Set(value As Double)
            m_SpaceScaleK = value
        End Set
    End Property
    Private m_SpaceScaled As Boolean
    '间距已经根据视口比例调整过了
    Public Property SpaceScaled As Boolean
        Get
            Return m_SpaceScaled
        End Get
        Set(value As Boolean)
            m_SpaceScaled = value
        End Set
    End Property
    Private m_TextDistance As Double
    ''' <summary>
    ''' 文字雨尺寸线之间的距离
    ''' </summary>
    Public Property TextDistance As Double
        Get
            Return m_TextDistance
        End Get
        Set(value As Double)
            m_TextDistance = value
        End Set
    End Property
    Private m_BaseLineChanged As Boolean
    Public Property BaseLineChanged As Boolean
        Get
            Return m_BaseLineChanged
        End Get
        Set(value As Boolean)
            m_BaseLineChanged = value
        End Set
    End Property
    ''' <summary>
    ''' getAllDims must run before text placement, because DimTextMove works on the AllDim array it
    ''' fills.
    ''' </summary>
    Public Overridable Sub GetDim()
        If BaseLine Is Nothing Then Exit Sub
        '获得所有尺寸
        getAllDims()
        ' DimTextMove gets the drawing's dimension text height, text width factor and SpaceScaleK.
        Dim DimTextMove As New DimTextMove(_system.SetDWG.DimTextH, _system.SetDWG.TextWidth, SpaceScaleK)
        DimTextMove.GetTextLocation(AllDim, True, True)
    End Sub
    Private m_LeftLineLength As Double
    Public Property LeftLineLength As Double
        Get
            Return m_LeftLineLength
        End Get
        Set(value As Double)
            m_LeftLineLength = value
        End Set
    End Property
    Private m_RightLineLength As Double

    Public Property RightLineLength As Double
        Get
            Return m_RightLineLength
        End Get
        Set(value As Double)
            m_RightLineLength = value
        End Set
    End Property

    ''' <summary> 
    ''' 获得所有尺寸
    ''' </summary>
    Private Sub getAllDims()
        ' Without a base line or spacings, AllDim is left untouched and DimNum is 0.
        If BaseLine Is Nothing Then Exit Sub
        '分析尺寸串
        If Not _spaces Is Nothing Then
            DimNum = UBound(_spaces) + 1
        Else
            DimNum = 0
            Exit Sub
        End If
        Dim i As Integer
        Dim DimDir(2) As Double, DimDirNormal(2) As Double
        Dim P1(2) As Double, p2(2) As Double
        '基线
        P1 = BaseLine.Pt1
        p2 = BaseLine.Pt2
        '总长度
        Dim Xi As Double
        ReDim AllDim(0 To DimNum - 1)
        Dim num As Integer = 0
        '视口线放大比例
        Dim ContolDraftK As Double = _system.ScaleK
        Dim OldXi As Double
        Xi = 0
        ' Xi accumulates the distance along the base line, so each dimension runs from the
        ' previous total to the new one. Example: spaces {100, 0, 50} with ScaleK 2 give totals
        ' 200, 200 and 300, so two dimensions are built: 0 to 200 and 200 to 300.
        For i = 0 To DimNum - 1
            Dim dim1 As New DimAligned(_system)
            OldXi = Xi
            If SpaceScaled Then
                Xi = Xi + _spaces(i)
            Else
                Xi = Xi + _spaces(i) * ContolDraftK
            End If
            ' Steps of 0.001 or less, such as a zero spacing, create no dimension, so AllDim can
            ' end up shorter than _spaces.
            If Math.Abs(Xi - OldXi) > 0.001 Then
                ' The end points come from Maths.Geometry.PointAtLine, called with the start and
                ' end distances and the base line's two points.
                dim1.BaseLine.Pt1 = Maths.Geometry.PointAtLine(OldXi, P1, p2)
                dim1.BaseLine.Pt2 = Maths.Geometry.PointAtLine(Xi, P1, p2)
                ' VB string equality treats Nothing and "" alike, so both end up as an empty text.
                If TextReplace(i) = vbNullString Then TextReplace(i) = ""
                ' A dimension is kept only if its dimension line is longer than 0.001.
                If dim1.DimLine.Length > 0.001 Then
                    dim1.TextReplace = TextReplace(i)
                    '线性尺寸
                    If dim1 IsNot Nothing AndAlso dim1.DimLine IsNot Nothing AndAlso dim1.DimLine.Length > 0.001 Then
                        ' A new DimAligned receives the data of the temporary dim1, so AllDim
                        ' holds no reference to the loop object.
                        AllDim(num) = New DimAligned(_system)
                        If BaseLineChanged Then
                            AllDim(num).BaseLine = dim1.BaseLine.Copy
                        Else
                            AllDim(num).BaseLine.Pt1 = Point.ChangeCoordinates(dim1.BaseLine.Pt1, _system.ScaleK, _system.BasePt)
                            AllDim(num).BaseLine.Pt2 = Point.ChangeCoordinates(dim1.BaseLine.Pt2, _system.ScaleK, _system.BasePt)
                        End If
                    End If
                    ' Every kept dimension takes the group's text distance, extension line lengths
                    ' and BaseLineChanged flag.
                    AllDim(num).TextDistance = TextDistance
                    AllDim(num).TextReplace = dim1.TextReplace
                    AllDim(num).BaseLineChanged = BaseLineChanged
                    AllDim(num).LeftLineLength = LeftLineLength
                    AllDim(num).RightLineLength = RightLineLength
                    num = num + 1
                End If
            End If
        Next i
        ' DimNum is reset to the number actually kept. With num 0, ReDim Preserve leaves an empty
        ' array.
        DimNum = num
        ReDim Preserve AllDim(0 To num - 1)
    End Sub
    ''' <summary>
    ''' DimI must hold at least DimNum entries, because the loop indexes it up to DimNum - 1.
    ''' </summary>
    Public Overridable Sub GetTextLocation(ByVal DimI() As DimAligned, ByVal NotChanged As Boolean)
        If DimI Is Nothing Or DimNum = 0 Then Exit Sub
        Dim i As Integer
        Dim Xi(DimNum - 1) As Double, Len(DimNum - 1) As Double, angle(DimNum - 1) As Double
        For i = 0 To DimNum - 1
            '尺寸线起点到终点的距离
            Xi(i) = DimI(i).DimDistance
            Len(i) = Strings.Len(DimI(i).TextString) * _system.SetDWG.DimTextH * _system.SetDWG.TextWidth * 0.65
            angle(i) = DimI(i).BaseLine.Angle
            ' Each text starts as NoMove before DimTextMove chooses a new placement.
            DimI(i).TextMoveDir = TextMoveDirection.NoMove
        Next i
        Dim DimTextMove As New DimTextMove(_system.SetDWG.DimTextH, _system.SetDWG.TextWidth, SpaceScaleK)
        DimTextMove.GetTextLocation(DimI, True, True)
    End Sub
    ''' <summary>
    ''' Merges runs of equal neighbouring spacings (tolerance 0.001) into one spacing labelled
    ''' "count@size". The optional first and last spacings, if larger than 0.001, are added at the
    ''' two ends with empty labels. Example: {100, 100, 100, 50} becomes {300, 50} with labels {"3@"
    ''' &amp; text for 100, ""}.
    ''' </summary>
    Public Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double)
        Dim k As Integer
        Dim j As Integer
        Dim i As Integer
        Dim str1 As String
        Dim str2 As String
        Dim Flag As Boolean
        Dim m As Integer
        Dim oldSpace() As Double = _spaces
        Dim u As Integer = UBound(oldSpace)
        ' Sized u + 3, enough for the first spacing, up to u + 1 unmerged spacings and the last
        ' spacing; trimmed at the end.
        ReDim TextReplace(0 To u + 2)
        ReDim _spaces(0 To u + 2)
        k = 0
        If FirstSpace > 0.001 Then
            TextReplace(k) = ""
            _spaces(k) = FirstSpace
            k = k + 1
        End If
        Flag = False
        i = 0
        Flag = False
        ' i counts equal pairs in the current run, and m keeps the index of a spacing inside that
        ' run.
        For j = 0 To u - 1
            If Math.Abs(oldSpace(j) - oldSpace(j + 1)) < 0.001 Then
                Flag = True
                i = i + 1
                m = j
            Else
                Flag = False
            End If
            ' Output happens when the current pair differs, which closes any run counted in i, or
            ' when a run reaches the final pair. Example: {50, 100, 100} outputs 50 at j = 0 and
            ' then 200 with label "2@..." at j = 1.
            If Flag = Not True Or Flag = True And j = UBound(oldSpace) - 1 Then
                If i > 0 Then
                    i = i + 1
                    ' i becomes the number of spacings in the run. "=total" is added only when
                    ' there are 6 or more.
                    str1 = i & "@" & _system.DimTextReplace(oldSpace(m))
                    str2 = "=" & _system.DimTextReplace(i * oldSpace(m))
                    If i < 6 Then str2 = ""
                    _spaces(k) = i * oldSpace(m)
                    TextReplace(k) = str1 & str2
                Else
                    ' A lone spacing that differs from the next one is copied unchanged with an
                    ' empty label.
                    _spaces(k) = oldSpace(j)
                    TextReplace(k) = ""
                End If
                k = k + 1
                i = 0
            End If
        Next j
        If u > 0 Then
            ' The loop only writes oldSpace(j), so the final spacing is added here when it does
            ' not belong to a run that ended at the last pair.
            If Math.Abs(oldSpace(u) - oldSpace(u - 1)) > 0.001 Then
                _spaces(k) = oldSpace(u)
                TextReplace(k) = ""
                k = k + 1
            End If
        ElseIf u = 0 Then
            _spaces(k) = oldSpace(0)
            TextReplace(k) = ""
            k = k + 1
        End If
        If LastSpace > 0.001 Then
            TextReplace(k) = ""
            _spaces(k) = LastSpace
            k = k + 1
        End If
        ' DimNum becomes the new number of spacings, k.
        DimNum = (k - 1) + 1
        ReDim Preserve TextReplace(0 To k - 1), _spaces(0 To k - 1)
    End Sub
    ''' <summary>
    ''' Works like the instance version on the arrays passed ByRef, which are replaced by new ones.
    ''' It labels runs with the × sign, compares neighbours with a tolerance of 0.0001, and leaves
    ''' DimNum alone.
    ''' </summary>
    Public Shared Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double, ByVal MySys As SystemData.Datas, ByRef dimSpace() As Double, ByRef TextReplace() As String)
        If dimSpace Is Nothing Then Exit Sub
        Dim k As Integer
        Dim j As Integer
        Dim i As Integer
        Dim str1 As String
        Dim str2 As String
        Dim Flag As Boolean
        Dim m As Integer
        ' The caller's original array is kept here before dimSpace is reallocated.
        Dim oldSpace() As Double = dimSpace
        Dim u As Integer = UBound(oldSpace)
        ReDim TextReplace(0 To u + 2)
        ReDim dimSpace(0 To u + 2)
        k = 0
        If FirstSpace > 0.001 Then
            TextReplace(k) = ""
            dimSpace(k) = FirstSpace
            k = k + 1
        End If
        Flag = False
        i = 0
        Flag = False
        For j = 0 To u - 1
            If Math.Abs(oldSpace(j) - oldSpace(j + 1)) < 0.0001 Then
                Flag = True
                i = i + 1
                m = j
            Else
                Flag = False
            End If
            If Flag = Not True Or Flag = True And j = UBound(oldSpace) - 1 Then
                If i > 0 Then
                    i = i + 1
                    str1 = i & ChrW(215) & MySys.DimTextReplace(oldSpace(m))
                    str2 = "=" & MySys.DimTextReplace(i * oldSpace(m))
                    If i < 6 Then str2 = ""
                    dimSpace(k) = i * oldSpace(m)
                    TextReplace(k) = str1 & str2
                Else
                    dimSpace(k) = oldSpace(j)
                    TextReplace(k) = ""
                End If
                k = k + 1
                i = 0
            End If
        Next j
        If u > 0 Then
            If Math.Abs(oldSpace(u) - oldSpace(u - 1)) > 0.0001 Then
                dimSpace(k) = oldSpace(u)
                TextReplace(k) = ""
                k = k + 1
            End If
        ElseIf u = 0 Then
            dimSpace(k) = oldSpace(0)
            TextReplace(k) = ""
            k = k + 1
        End If
        If LastSpace > 0.001 Then
            TextReplace(k) = ""
            dimSpace(k) = LastSpace
            k = k + 1
        End If
        ' Both ByRef arrays are trimmed to the k entries written.
        ReDim Preserve TextReplace(0 To k - 1), dimSpace(0 To k - 1)
    End Sub
    ''' <summary>
    ''' 根据定位坐标获得尺寸界限
    ''' </summary>
    Public Shared Function GetSpaceFromXi(Xi() As Double) As Double()
        ' Fewer than two coordinates give Nothing, since at least two points are needed for a
        ' spacing.
        If Xi Is Nothing Then Return Nothing
        If UBound(Xi) < 1 Then Return Nothing
        Dim i As Integer
        Dim Spa(UBound(Xi) - 1) As Double
        For i = 0 To UBound(Xi) - 1
            ' Absolute differences keep every spacing positive. For example, {0, 100, 250} gives
            ' {100, 150}.
            Spa(i) = Math.Abs(Xi(i + 1) - Xi(i))
        Next
        Return Spa
    End Function
    ''' <summary>
    ''' Undoes GetSpaceFromXi for increasing coordinates. For example, X0 = 10 and {100, 150} give
    ''' {10, 110, 260}, one more entry than Space.
    ''' </summary>
    Public Shared Function GetXiFromSpace(ByVal X0 As Double, ByVal Space() As Double) As Double()
        Dim i As Integer
        Dim Xi(UBound(Space) + 1) As Double
        Xi(0) = X0
        For i = 0 To UBound(Space)
            Xi(i + 1) = Xi(i) + Space(i)
        Next
        Return Xi
    End Function
    ''' <summary>
    ''' Appends the built dimensions to List.Adims in chain order. It does nothing if AllDim has
    ''' never been built.
    ''' </summary>
    Public Sub AddList(ByVal List As List)
        If Me.AllDim Is Nothing Then Exit Sub
        Dim i As Integer
        For i = 0 To UBound(Me.AllDim)
            List.Adims.Add(Me.AllDim(i))
        Next i
    End Sub
End Class
