Imports Entity

Public Class PierFront

	''' <summary>
	''' Not read or written by any code in this class; the mirroring done in GetGeometry depends
	''' only on which side's file has corners.
	''' </summary>
	Public Mirror As Boolean

#Region "Data"
	''' <summary>
	''' Left and right halves of the outline, loaded by GetGeometry; every other member assumes
	''' both are set.
	''' </summary>
	Public LeftData As Shape.Curve
	Public RightData As Shape.Curve
#End Region

	''' <summary>
	''' Supplies the base data path that the file names below are built on.
	''' </summary>
	Public PierMain As PierMain

	Public Sub New(ByVal PierMain As PierMain)
		Me.PierMain = PierMain
	End Sub

	''' <summary>
	''' The data path with a fixed suffix; PierLateral overrides both names, so the same logic
	''' reads and writes lateral files instead.
	''' </summary>
	Public Overridable ReadOnly Property LeftFileID() As String
		Get
			Return PierMain.GetDataPath() + "_LeftFrontData.Txt"
		End Get
	End Property


	Public Overridable ReadOnly Property RightFileID() As String
		Get
			Return PierMain.GetDataPath() + "_RightFrontData.Txt"
		End Get
	End Property

       ''' <summary>
       ''' Loads both halves; when exactly one file yields corners, the empty half is replaced by
       ''' the other one mirrored, so one stored side is enough to describe a symmetric pier.
       ''' </summary>
       Public Overridable Sub GetGeometry()
           LeftData = New Shape.Curve
           LeftData.Input(LeftFileID)

           RightData = New Shape.Curve
           RightData.Input(RightFileID)

           ' Mirroring happens only when one side is empty and the other is not; when both are
           ' empty or both are filled, the halves stay as read.
           If (RightData.Corner Is Nothing OrElse RightData.Corner.Count = 0) _
           And (LeftData.Corner IsNot Nothing AndAlso LeftData.Corner.Count > 0) Then
               Dim Line = mIni()
               RightData = LeftData.Mirror(Line, False)

           ElseIf (RightData.Corner IsNot Nothing AndAlso RightData.Corner.Count > 0) _
          And (LeftData.Corner Is Nothing OrElse LeftData.Corner.Count = 0) Then
               Dim Line = mIni()
               LeftData = RightData.Mirror(Line, False)
           End If

           Exit Sub
       End Sub

       ''' <summary>
       ''' Builds the vertical line x = 0 from y = -100 to y = 100, used as the mirror axis in
       ''' GetGeometry.
       ''' </summary>
       Private Function mIni() As Line
           Dim Line As New Line
           Line.Pt1(0) = 0
           Line.Pt1(1) = -100
           Line.Pt2(0) = 0
           Line.Pt2(1) = 100
           Return Line
       End Function

       ''' <summary>
       ''' Both halves are flagged as open before saving.
       ''' </summary>
       Public Overridable Sub WriteGeometry()
		LeftData.Closed = False
		LeftData.Write(LeftFileID)
		RightData.Closed = False
		RightData.Write(RightFileID)
	End Sub

	''' <summary>
	''' Needs at least two corners; the height of the second-to-last corner is returned only
	''' when that corner has zero radius, otherwise 0.
	''' </summary>
	Public ReadOnly Property LeftMidY() As Double
           Get
               If LeftData.Corner(LeftData.Corner.Count - 2).Radius = 0 Then
                   Return LeftData.Corner(LeftData.Corner.Count - 2).Pt(1)
               Else
                   Return 0
               End If
           End Get
	End Property

       Public ReadOnly Property RightMidY() As Double
           Get
               If RightData.Corner(RightData.Corner.Count - 2).Radius = 0 Then
                   Return RightData.Corner(RightData.Corner.Count - 2).Pt(1)
               Else
                   Return 0
               End If
           End Get
	End Property

	''' <summary>
	''' GetPLine is called again on every access rather than cached; callers such as GetOutLine
	''' then change the returned point lists.
	''' </summary>
	Public ReadOnly Property LeftSideLine() As Entity.Pline
           Get
               Return LeftData.GetPLine(0.1)
           End Get
	End Property

	Public ReadOnly Property RightSideLine() As Entity.Pline
           Get
               Return RightData.GetPLine(0.1)
           End Get
	End Property

       ''' <summary>
       ''' This value is set by callers and not read in this class; the four below are set by
       ''' callers and read only by GetOutLine.
       ''' </summary>
       Private mTopCenterY As Double
       Public Property TopCenterY() As Double
           Get
               Return mTopCenterY
           End Get
           Set(ByVal value As Double)
               mTopCenterY = value
           End Set
       End Property

       Private mTopLeftY As Double
       Public Property TopLeftY() As Double
           Get
               Return mTopLeftY
           End Get
           Set(ByVal value As Double)
               mTopLeftY = value
           End Set
       End Property

       Private mTopRightY As Double
       Public Property TopRightY() As Double
           Get
               Return mTopRightY
           End Get
           Set(ByVal value As Double)
               mTopRightY = value
           End Set
       End Property

       Private mLeftHalfGap As Double
       Public Property LeftHalfGap() As Double
           Get
               Return mLeftHalfGap
           End Get
           Set(ByVal value As Double)
               mLeftHalfGap = value
           End Set
       End Property

       Private mRightHalfGap As Double
       Public Property RightHalfGap() As Double
           Get
               Return mRightHalfGap
           End Get
           Set(ByVal value As Double)
               mRightHalfGap = value
           End Set
       End Property

       ''' <summary>
       ''' Joins the two halves into one outline: the left half's Opposite followed by a copy of
       ''' the right half, with a step added at the top when the two sides start at different
       ''' heights.
       ''' </summary>
       Public Function GetOutLine() As Pline
           Dim LeftPline = LeftSideLine
           Dim RightPline = RightSideLine

           ' The step is added only when the left top differs from the right top by more than
           ' 0.01.
           If Math.Abs(TopLeftY - TopRightY) > 0.01 Then
               Dim Line As New Line
               Line.Pt1(0) = -100
               ' The trim line is horizontal at minus the height difference; for TopLeftY = 2 and
               ' TopRightY = 1.5 it lies at y = -0.5.
               Line.Pt1(1) = -Math.Abs(TopLeftY - TopRightY)
               Line.Pt2(0) = 100
               Line.Pt2(1) = Line.Pt1(1)

               Dim Pt As Point
               ' Left side higher: the left half gets a point at x = -LeftHalfGap at its own
               ' first height, the right half is trimmed, then gets a point at the same x at its
               ' new first height.
               If TopLeftY > TopRightY Then
                   Pt = New Point
                   Pt.Pt(0) = -LeftHalfGap
                   Pt.Pt(1) = LeftPline.Pts(0).Pt(1)
                   LeftPline.Pts.Insert(0, Pt)

                   RightPline = GetTrim.TrimLeft(RightPline, Line, False)

                   Pt = New Point
                   Pt.Pt(0) = -LeftHalfGap
                   Pt.Pt(1) = RightPline.Pts(0).Pt(1)
                   RightPline.Pts.Insert(0, Pt)

               Else
                   ' Otherwise the same steps run with the roles swapped, using x = RightHalfGap
                   ' and trimming the left half.
                   Pt = New Point
                   Pt.Pt(0) = RightHalfGap
                   Pt.Pt(1) = RightPline.Pts(0).Pt(1)
                   RightPline.Pts.Insert(0, Pt)


                   LeftPline = GetTrim.TrimLeft(LeftPline, Line, False)


                   Pt = New Point
                   Pt.Pt(0) = RightHalfGap
                   Pt.Pt(1) = LeftPline.Pts(0).Pt(1)
                   LeftPline.Pts.Insert(0, Pt)
               End If
           End If

           ' Either half being Nothing gives Nothing instead of an outline.
           If LeftPline Is Nothing Or RightPline Is Nothing Then
               Return Nothing
           End If

           Dim FrontOppPline = LeftPline.Opposite
           Dim LateralOppPline = RightPline.Copy(False)

           Dim i%
           Dim OutLinePline As New Pline
           OutLinePline.Pts = New List(Of Point)
           For i = 0 To FrontOppPline.PtNum - 1
               OutLinePline.Pts.Add(FrontOppPline.Pts(i))
           Next
           For i = 0 To LateralOppPline.PtNum - 1
               OutLinePline.Pts.Add(LateralOppPline.Pts(i))
           Next
           Return OutLinePline
       End Function

	''' <summary>
	''' Walks the right half's segments and returns the horizontal extent of the first one that
	''' is mostly flat, with Dx more than five times Dy; Dx = 3, Dy = 0.4 qualifies because 3
	''' &gt; 2.
	''' </summary>
	Public Function GetAbutmentTopWidth() As Double
           Dim Dx, Dy As Double
           Dim LateralPline = RightSideLine
           For i = 0 To LateralPline.Pts.Count - 2
               Dx = Math.Abs(LateralPline.Pts(i + 1).Pt(0) - LateralPline.Pts(i).Pt(0))
               Dy = Math.Abs(LateralPline.Pts(i + 1).Pt(1) - LateralPline.Pts(i).Pt(1))

               If Dx > Dy * 5 Then
                   Exit For
               End If
           Next

           ' When no segment qualifies, the last segment's Dx is returned; with fewer than two
           ' points the loop never runs and the result is 0.
           Return Dx
       End Function


       ''' <summary>
       ''' Width at height 0: the X that GetMidXFromY gives on the right side minus the X on the
       ''' left side; X values of -1.2 and 1.5 give 2.7.
       ''' </summary>
       Public Function GetTopWidth() As Double
           Dim FrontOppPline = LeftSideLine.Opposite
           Dim LateralOppPline = RightSideLine.Opposite

           Dim X1 = FrontOppPline.GetMidXFromY(0)
           Dim X2 = LateralOppPline.GetMidXFromY(0)

           Return X2 - X1
       End Function

       ''' <summary>
       ''' Same as GetTopWidth, but taken at the given height YI.
       ''' </summary>
       Public Function GetBottomWidth(ByVal YI As Double) As Double
           Dim FrontOppPline = LeftSideLine.Opposite
           Dim LateralOppPline = RightSideLine.Opposite


           Dim X1 = FrontOppPline.GetMidXFromY(YI)
           Dim X2 = LateralOppPline.GetMidXFromY(YI)

           Return X2 - X1
       End Function

       ''' <summary>
       ''' Horizontal line at height PierBottomZ, running from x = -100 to x = 100; the parameter
       ''' has no type, so it takes any value.
       ''' </summary>
       Public Function GetTrimXLine(ByVal PierBottomZ) As Entity.Line
           Dim Line As New Line
           Line.Pt1(0) = -100
           Line.Pt1(1) = PierBottomZ
           Line.Pt2(0) = 100
           Line.Pt2(1) = PierBottomZ
           Return Line
       End Function
   End Class
