''' <summary>
''' Every trim routine here works in two passes. First it walks each segment of Pline1 and appends
''' copies of its endpoints, and any crossing point, to a scratch Pline, flagging each point Enabled
''' (kept) or not. GetEnabledPLines then cuts that scratch Pline into one Pline per unbroken run of
''' enabled points.
''' </summary>
Public Class GetMultpTrim

    ''' <summary>
    ''' 多段线修剪所有在直线右侧的段
    ''' </summary>
    ''' <param name="Pline1">多段线</param>
    ''' <param name="TrimLine">修剪直线</param>
    ''' <param name="Trimed">是否修剪成功</param>
    ''' <returns>多段线数组</returns>
    ''' <remarks></remarks>
    Public Shared Function MultipleTrimRight(ByVal Pline1 As Pline, ByVal TrimLine As Line, Optional ByRef Trimed As Boolean = False) As Pline()
        ' The result stays Nothing when no segment contributes a point, for example when every
        ' segment of Pline1 lies on the discarded side.
        MultipleTrimRight = Nothing				'初始化返回值
        Trimed = False

        '检查输入的合法性
        If Pline1 Is Nothing OrElse Pline1.Pts Is Nothing OrElse Pline1.Pts.Count = 0 Then Return Nothing
        ' An unusable trim line trims nothing, so the caller gets a one-element array holding the
        ' same Pline1 instance, not a copy.
        If TrimLine Is Nothing OrElse TrimLine.Pt1 Is Nothing OrElse TrimLine.Pt2 Is Nothing Then
            ReDim MultipleTrimRight(0)
            MultipleTrimRight = New Pline() {Pline1}
            Exit Function
        End If

        Dim SPointDistance As Double      				'起始点到修剪线距离
        Dim EPointDistance As Double      				'末点到修剪线距离
        Dim SPoint(2) As Double      						'段起始点
        Dim EPoint(2) As Double      						'段末点
        Dim Intersection(2) As Double      				'交点

        ' Scratch polyline that collects the flagged points in segment order; it is never returned
        ' directly.
        Dim TrimedPline As Pline						'修剪后的多段线
        TrimedPline = New Pline							'生成修剪后的Pline

        '获得段在直线的左侧，右侧或是相交
        Dim i As Integer
        Dim SOK As Boolean, EOK As Boolean
        ' Segment i runs from vertex i-1 to vertex i, so a one-point polyline never enters the
        ' loop. Every segment adds its own start and end, so each shared interior vertex is
        ' appended twice: a fully kept P0-P1-P2 gives P0,P1,P1,P2.
        For i = 1 To Pline1.PtNum - 1
            SPoint = Pline1.Pts(i - 1).Pt				'获得段起始点
            EPoint = Pline1.Pts(i).Pt					'获得段末点
            SPointDistance = TrimLine.Distance(SPoint)		'获得段起始点到修剪线距离
            EPointDistance = TrimLine.Distance(EPoint)		'获得段末点到修剪线距离

            '如果起始点到修剪线距离和末点到修剪线距离均小于精度点则取消这段
            If SPointDistance < 0.0001 And EPointDistance < 0.0001 Then
                ' Appending the pair as disabled points, rather than skipping them, makes
                ' GetEnabledPLines close any run in progress, so the pieces on either side of a
                ' stretch lying along the line come out as separate polylines.
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)
                Continue For
            End If

            '起始点和末点分别是在线的左边或是右边
            SOK = PointDir.AtLeft(SPoint, TrimLine)			'起始点在左边
            EOK = PointDir.AtLeft(EPoint, TrimLine)			'末点在左边

            '获得段与修剪线的交点
            If Not SOK And EOK Then											''如果段为右出左入
                Intersection = Cross.GetIntersection(SPoint, EPoint, TrimLine.Pt1, TrimLine.Pt2)	'获得段与修剪线的交点
                ' If no crossing point is found, the segment adds no points at all.
                If Intersection Is Nothing Then Continue For
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)					  '(起点)添加右侧部分
                ptP = New Point
                ptP.Pt = Intersection.Clone
                ptP.Enabled = True								'交点
                TrimedPline.Pts.Add(ptP)						 '添加交点
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True								'终点
                TrimedPline.Pts.Add(ptP)					 '添加末点
            ElseIf SOK And Not EOK Then								''如果段为左出右入
                Intersection = Cross.GetIntersection(SPoint, EPoint, TrimLine.Pt1, TrimLine.Pt2)	'获得段与修剪线的交点
                If Intersection IsNot Nothing Then
                    Dim ptP As New Point
                    ptP.Pt = SPoint.Clone
                    ptP.Enabled = True								'留下这个点
                    TrimedPline.Pts.Add(ptP)					   '(起点)添加左侧部分
                    ptP = New Point
                    ptP.Pt = Intersection.Clone
                    ptP.Enabled = True								'交点
                    TrimedPline.Pts.Add(ptP)					  '添加交点
                    ptP = New Point
                    ptP.Pt = EPoint.Clone
                    ptP.Enabled = False							'末点
                    TrimedPline.Pts.Add(ptP)					  '(终点)添加左侧部分
                End If
            ElseIf SOK And EOK Then								''如果段在直线的左面
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = True								'留下这个点
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True								'留下这个点
                TrimedPline.Pts.Add(ptP)
            End If
        Next

        ' Count > 1 is needed because a lone point cannot form a polyline; with fewer points the
        ' function still returns Nothing.
        If TrimedPline.Pts IsNot Nothing AndAlso TrimedPline.Pts.Count > 1 Then     '如果修剪后的多段线存在，则提取有效部分
            ' The layer is set on the scratch Pline because GetEnabledPLines copies PL.Layer onto
            ' every piece it returns.
            TrimedPline.Layer = Pline1.Layer
            MultipleTrimRight = GetEnabledPLines(TrimedPline)
            Trimed = MultipleTrimRight IsNot Nothing AndAlso MultipleTrimRight.Length > 0
        End If

    End Function

    ''' <summary>
    ''' 从多段线中提取所有enabled=True的多段线
    ''' </summary>
    ''' <param name="PL">多段线</param>
    ''' <returns>多段线数组</returns>
    ''' <remarks></remarks>
    Public Shared Function GetEnabledPLines(ByVal PL As Pline) As Pline()

        Dim NewPL() As Pline
        Dim IndexNewPl As Integer = 0          '新pline编号
        ' Working array with slots 0 to 100. IndexNewPl always names the piece currently being
        ' filled, and it also counts the pieces already closed.
        ReDim NewPL(100)            '定义了新pline
        NewPL(0) = New Pline

        Dim i As Integer
        ' Single pass over the flags. An enabled point is added to the current piece, and a piece
        ' is closed when its last enabled point is followed by a disabled one or by the end of the
        ' list.
        For i = 0 To PL.PtNum - 1
            'enabled=true
            If PL.Pts(i).Enabled = True Then
                ' The Point object itself is added, not a copy, so the returned pieces share Point
                ' instances with PL.
                NewPL(IndexNewPl).Pts.Add(PL.Pts(i))    '添加点
                Dim boolA As Boolean = False
                If i = PL.PtNum - 1 Then boolA = True
                Dim boolB As Boolean = False
                If i < PL.PtNum - 1 Then
                    ' i < PL.PtNum - 1 guards the look-ahead so Pts(i + 1) is only read when it
                    ' exists.
                    If PL.Pts(i + 1).Enabled = False Then boolB = True
                End If
                '如果是最后一个点或是下一个点=False
                If boolA Or boolB Then
                    ' Worked trace for flags on, on, off, on, on. Piece 0 takes points 0 and 1,
                    ' and the index moves to 1 at i = 1. At i = 2 a fresh Pline is put in slot 1.
                    ' Points 3 and 4 fill it, and the index moves to 2 at i = 4, so two pieces
                    ' result.
                    IndexNewPl = IndexNewPl + 1
                End If
            End If

            '当前点为False
            If PL.Pts(i).Enabled = False Then
                Dim boolC As Boolean = False
                If i < PL.PtNum - 1 Then
                    If PL.Pts(i + 1).Enabled = True Then boolC = True
                End If
                ' A new Pline is created only when a disabled point is directly followed by an
                ' enabled one. A run that starts at index 0 uses the Pline made before the loop.
                If boolC = True Then
                    If IndexNewPl > NewPL.GetUpperBound(0) Then ReDim Preserve NewPL(IndexNewPl * 2)
                    NewPL(IndexNewPl) = New Pline
                End If
            End If
        Next

        ' Trims the array to the closed pieces. If no point was enabled, IndexNewPl is 0 and this
        ' becomes an empty array rather than Nothing.
        ReDim Preserve NewPL(IndexNewPl - 1)
        For i = 0 To IndexNewPl - 1
            ' Each piece is replaced by the object ClearPt returns, so later steps work on that
            ' result, not on the piece that was built.
            NewPL(i) = NewPL(i).ClearPt
            NewPL(i).Layer = PL.Layer
        Next

        Return NewPL


    End Function

    ''' <summary>
    ''' 多段线修剪所有在直线左侧的段
    ''' </summary>
    ''' <param name="Pline1">多段线</param>
    ''' <param name="TrimLine">修剪直线</param>
    ''' <param name="Trimed">是否修剪成功</param>
    ''' <returns>多段线数组</returns>
    ''' <remarks></remarks>
    Public Shared Function MultipleTrimLeft(ByVal Pline1 As Pline, ByVal TrimLine As Line, Optional ByRef Trimed As Boolean = False) As Pline()
        ' Mirror of the Line-based MultipleTrimRight: here the points AtLeft reports as not left
        ' are kept.
        MultipleTrimLeft = Nothing				'初始化返回值
        Trimed = False

        '检查输入的合法性
        If Pline1 Is Nothing OrElse Pline1.Pts Is Nothing OrElse Pline1.Pts.Count = 0 Then Return Nothing
        ' Same fallback as the other overloads: the original Pline1 is returned in a one-element
        ' array.
        If TrimLine Is Nothing OrElse TrimLine.Pt1 Is Nothing OrElse TrimLine.Pt2 Is Nothing Then
            ReDim MultipleTrimLeft(0)
            MultipleTrimLeft = New Pline() {Pline1}
            Exit Function
        End If

        Dim SPointDistance As Double      				'起始点到修剪线距离
        Dim EPointDistance As Double      				'末点到修剪线距离
        Dim SPoint(2) As Double      						'段起始点
        Dim EPoint(2) As Double      						'段末点
        Dim Intersection(2) As Double      				'交点

        Dim TrimedPline As Pline						'修剪后的多段线
        TrimedPline = New Pline							'生成修剪后的Pline

        Dim TrimedPoints((Pline1.PtNum * 2 + 1) + 1) As Boolean

        Dim i As Integer
        Dim SOK As Boolean, EOK As Boolean		'点的位置
        For i = 1 To Pline1.PtNum - 1					'枚举所有段，获得段在直线的左侧，右侧或是相交
            ' Each endpoint is cloned here and again when it is stored, so no output Point shares
            ' a coordinate array with Pline1.
            SPoint = Pline1.Pts(i - 1).Pt.Clone		'获得段起始点
            EPoint = Pline1.Pts(i).Pt.Clone				'获得段末点
            SPointDistance = TrimLine.Distance(SPoint)		'获得段起始点到修剪线距离
            EPointDistance = TrimLine.Distance(EPoint)		'获得段末点到修剪线距离

            '如果起始点到修剪线距离和末点到修剪线距离均小于精度点则取消这段
            If SPointDistance < 0.0001 And EPointDistance < 0.0001 Then
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)
                Continue For
            End If

            SOK = PointDir.AtLeft(SPoint, TrimLine)			'起始点在左边
            EOK = PointDir.AtLeft(EPoint, TrimLine)			'末点在左边

            ' Left-to-right crossing: S(off), X(on), E(on), so a kept run on the right starts at
            ' the trim line.
            If SOK And Not EOK Then											''如果段为左出右入
                Intersection = Cross.GetIntersection(SPoint, EPoint, TrimLine.Pt1, TrimLine.Pt2)	'获得段与修剪线的交点
                If Intersection Is Nothing Then Continue For
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False								'取消这个点
                TrimedPline.Pts.Add(ptP)					   '(起点)添加左侧部分
                ptP = New Point
                ptP.Pt = Intersection.Clone
                ptP.Enabled = True								'交点
                TrimedPline.Pts.Add(ptP)						 '添加交点
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True								'终点
                TrimedPline.Pts.Add(ptP)					 '添加末点
            ElseIf Not SOK And EOK Then								''如果段为右出左入
                Intersection = Cross.GetIntersection(SPoint, EPoint, TrimLine.Pt1, TrimLine.Pt2)	'获得段与修剪线的交点
                If Intersection IsNot Nothing Then
                    Dim ptP As New Point
                    ptP.Pt = SPoint.Clone
                    ptP.Enabled = True								'留下这个点
                    TrimedPline.Pts.Add(ptP)					  '(起点)添加右侧部分
                    ptP = New Point
                    ptP.Pt = Intersection.Clone
                    ptP.Enabled = True								'交点
                    TrimedPline.Pts.Add(ptP)						 '添加交点
                    ptP = New Point
                    ptP.Pt = EPoint.Clone
                    ptP.Enabled = False								'终点
                    TrimedPline.Pts.Add(ptP)					 '添加末点
                End If
            ElseIf Not SOK And Not EOK Then						''如果段在直线的右面
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = True								'留下这个点
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True								'留下这个点
                TrimedPline.Pts.Add(ptP)
            End If
        Next

        ' Fewer than two flagged points leaves the result as Nothing.
        If TrimedPline.Pts IsNot Nothing AndAlso TrimedPline.Pts.Count > 1 Then     '如果修剪后的多段线存在，则提取有效部分
            TrimedPline.Layer = Pline1.Layer
            MultipleTrimLeft = GetEnabledPLines(TrimedPline)
            Trimed = MultipleTrimLeft IsNot Nothing AndAlso MultipleTrimLeft.Length > 0
        End If

    End Function

    ''' <summary>
    ''' 获得多段线在线左侧的部分
    ''' </summary>
    ''' <param name="Pline1">多段线</param>
    ''' <param name="TrimPline">修剪线</param>
    ''' <param name="Trimed">是否修剪成功</param>
    ''' <returns>修剪后的多段线，不成功则返回空</returns>
    ''' <remarks></remarks>
    Public Shared Function MultipleTrimRight(ByVal Pline1 As Pline, ByVal TrimPline As Pline, Optional ByRef Trimed As Boolean = False) As Pline()				'获得多段线在线左侧的部分
        MultipleTrimRight = Nothing				'初始化返回值
        Trimed = False

        '检查输入的合法性
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 Then Return Nothing
        ' A missing cutter leaves Pline1 untouched and returned as the only element.
        If TrimPline Is Nothing Then
            ReDim MultipleTrimRight(0)
            MultipleTrimRight = New Pline() {Pline1}
            Exit Function
        End If

        Dim TrimedPointIndexes((Pline1.PtNum * 2 + 1) + 1) As Boolean       '初始化枚举数组
        Dim Intersections() As Double      '段与修剪线的交点

        Dim TrimedPline As Pline						'修剪后的多段线
        TrimedPline = New Pline							'生成修剪后的Pline

        Dim i As Integer		'枚举所有段，获得段在线左侧还是右侧，并获得段与线的交点
        Dim SPoint() As Double          '段的起始点
        Dim EPoint() As Double          '段的终止点
        Dim SOK As Boolean
        Dim EOK As Boolean			'点的位置
        For i = 1 To Pline1.PtNum - 1					'枚举所有段，获得段在直线的左侧，右侧或是相交
            ' Vertex coordinates are cloned so the flagged copies never alias Pline1's arrays.
            SPoint = Pline1.Pts(i - 1).Pt.Clone		'获得段起始点
            EPoint = Pline1.Pts(i).Pt.Clone				'获得段末点

            SOK = PointDir.AtLeft(SPoint, TrimPline)			'起始点在左边
            EOK = PointDir.AtLeft(EPoint, TrimPline)			'末点在左边

            ' Right-to-left crossing: the start is dropped, and the crossing point and end begin a
            ' kept run. The value from Cross.GetIntersection is stored as a single point's
            ' coordinates.
            If Not SOK And EOK Then											''如果段为右出左入
                Intersections = Cross.GetIntersection(SPoint, EPoint, TrimPline)	'获得直线的空间相交
                ' No crossing found means the segment adds no points.
                If Intersections Is Nothing Then Continue For
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False							'不留下这个点
                TrimedPline.Pts.Add(ptP)					   '(起点)
                ptP = New Point
                ptP.Pt = Intersections.Clone
                ptP.Enabled = True							'留下这个点
                TrimedPline.Pts.Add(ptP)					   '(交点)添加左侧部分
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True							'留下这个点
                TrimedPline.Pts.Add(ptP)					   '(终点)添加左侧部分
            ElseIf SOK And Not EOK Then								''如果段为左出右入
                Intersections = Cross.GetIntersection(SPoint, EPoint, TrimPline)	'获得直线的空间相交
                If Intersections IsNot Nothing Then
                    Dim ptP As New Point
                    ptP.Pt = SPoint.Clone
                    ptP.Enabled = True							'留下这个点
                    TrimedPline.Pts.Add(ptP)					   '(起点)添加左侧部分
                    ptP = New Point
                    ptP.Pt = Intersections.Clone
                    ptP.Enabled = True							'留下这个点
                    TrimedPline.Pts.Add(ptP)					   '(交点)添加左侧部分
                    ptP = New Point
                    ptP.Pt = EPoint.Clone
                    ptP.Enabled = False							'不留下这个点
                    TrimedPline.Pts.Add(ptP)					   '(终点)添加左侧部分
                End If
            ElseIf SOK And EOK Then								''如果段在直线的左面
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
            End If
        Next

        ' Same extraction as the Line overload; the layer is copied first so every piece inherits
        ' it.
        If TrimedPline.Pts IsNot Nothing AndAlso TrimedPline.Pts.Count > 1 Then     '如果修剪后的多段线存在，则提取有效部分
            TrimedPline.Layer = Pline1.Layer
            MultipleTrimRight = GetEnabledPLines(TrimedPline)
            Trimed = MultipleTrimRight IsNot Nothing AndAlso MultipleTrimRight.Length > 0
        End If

    End Function

    ''' <summary>
    ''' 获得多段线在线右侧的部分
    ''' </summary>
    ''' <param name="Pline1">多段线</param>
    ''' <param name="TrimPline">修剪线</param>
    ''' <param name="Trimed">是否修剪成功</param>
    ''' <returns>修剪后的多段线，不成功则返回空</returns>
    ''' <remarks></remarks>
    Public Shared Function MultipleTrimLeft(ByVal Pline1 As Pline, ByVal TrimPline As Pline, Optional ByRef Trimed As Boolean = False) As Pline()				'获得多段线在线右侧的部分
        ' Mirror of the Pline-based MultipleTrimRight: points AtLeft reports as not left of
        ' TrimPline are kept.
        MultipleTrimLeft = Nothing				'初始化返回值
        Trimed = False

        '检查输入的合法性
        If Pline1 Is Nothing OrElse Pline1.PtNum = 0 Then Return Nothing
        If TrimPline Is Nothing Then
            ReDim MultipleTrimLeft(0)
            MultipleTrimLeft = New Pline() {Pline1}
            Exit Function
        End If

        Dim TrimedPointIndexes((Pline1.PtNum * 2 + 1) + 1) As Boolean       '初始化枚举数组
        Dim Intersections() As Double      '段与修剪线的交点

        Dim TrimedPline As Pline						'修剪后的多段线
        TrimedPline = New Pline							'生成修剪后的Pline

        Dim i As Integer
        Dim SPoint() As Double
        Dim EPoint() As Double
        Dim SOK As Boolean
        Dim EOK As Boolean			'点的位置
        For i = 1 To Pline1.PtNum - 1					'枚举所有段，获得段在直线的左侧，右侧或是相交
            SPoint = Pline1.Pts(i - 1).Pt.Clone		'获得段起始点
            EPoint = Pline1.Pts(i).Pt.Clone				'获得段末点

            SOK = PointDir.AtLeft(SPoint, TrimPline)			'起始点在左边
            EOK = PointDir.AtLeft(EPoint, TrimPline)			'末点在左边

            ' Left-to-right crossing: start off, crossing and end on, so a kept run begins on the
            ' cutter.
            If SOK And Not EOK Then											''如果段为左出右入
                Intersections = Cross.GetIntersection(SPoint, EPoint, TrimPline)	'获得直线的空间相交
                If Intersections Is Nothing Then Continue For
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = False
                TrimedPline.Pts.Add(ptP)					   '(起点)添加左侧部分
                ptP = New Point
                ptP.Pt = Intersections.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)						 '添加交点
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
            ElseIf Not SOK And EOK Then								''如果段为右出左入
                Intersections = Cross.GetIntersection(SPoint, EPoint, TrimPline)	'获得直线的空间相交
                If Intersections Is Nothing Then Continue For
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = Intersections.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)						 '添加交点
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = False
                TrimedPline.Pts.Add(ptP)
            ElseIf Not SOK And Not EOK Then						''如果段在直线的右面
                Dim ptP As New Point
                ptP.Pt = SPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
                ptP = New Point
                ptP.Pt = EPoint.Clone
                ptP.Enabled = True
                TrimedPline.Pts.Add(ptP)
            End If
        Next

        ' With fewer than two collected points the function returns Nothing. Otherwise each
        ' enabled run becomes its own Pline on Pline1's layer.
        If TrimedPline.Pts IsNot Nothing AndAlso TrimedPline.Pts.Count > 1 Then     '如果修剪后的多段线存在，则提取有效部分
            TrimedPline.Layer = Pline1.Layer
            MultipleTrimLeft = GetEnabledPLines(TrimedPline)
            Trimed = MultipleTrimLeft IsNot Nothing AndAlso MultipleTrimLeft.Length > 0
        End If

    End Function

End Class
