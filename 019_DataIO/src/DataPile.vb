Imports SystemData
''' <summary>屯柱资料类</summary>
Public Class DataPile

	''' <summary>建立等资料 MySys，工程等数据</summary>
	Public Sub New(PierMain As PierMain)
		' Builds MySys from the user's ID and loads it at once, because the cover properties below
		' read MySys.SetBar.PierNetCover and need it filled before they are used.
		Me.PierMain = PierMain
		MySys = New SystemData.Datas(PierMain.UserID)
		MySys.GetData()
	End Sub
	'设定资料
	Public Index, DrawingNo, PileType, PierConstruction, BaseLowH As String
	Public Concrete As SystemData.ConcreteID
	Public HeadIn, Diameter, HoleDiameter, CutTopH, MinPileL, MaxPileL As Double
	Public ScrewBarGrade, MainBarDiameter, SecondBarDiameter, HoopDiameter As Short
	''' <summary>
	''' MainBarCount is a String, SecondBarCount and MainBarDouble are Integer, and SecondBarDouble
	''' is Boolean. Input and Write move each one with its declared type.
	''' </summary>
	Public MainBarCount As String, SecondBarCount, MainBarDouble As Integer, SecondBarDouble As Boolean
	''' <summary>
	''' A negative MainBarLength means "pile length minus this amount". The Min and Max length
	''' properties resolve it against MinPileL and MaxPileL.
	''' </summary>
	Public MainBarLength, MainBarHookLength As Double
	Public SecondBarLength, SecondBarHookLength As Double
	''' <summary>主筋起点至顶部的距离</summary>
	Public MainBarToPileTop As Double
	''' <summary>主筋倾斜角 度</summary>
	Public MainBarHeadAngle, MainBarLowDX, MainBarLowDY As Double
	''' <summary>箍筋密集区段间距</summary>
	Public HoopSpace As Double
	Public HoopToPileTop As Double
	Public HoopHeadLength As Double
	Public ScrewBarDiameter As Short, ScrewBarSpace As Double, ScrewBarDenseSpace As Double, ScrewBarDenseRange As Double
	Public NetCoverSet, SecondBarSite As String

	Public Overridable ReadOnly Property FileName() As String
		Get
			Return PierMain.GetDataPath & "DataPile.W"
		End Get
	End Property
	'钢筋面积输入值 mm2
	Public MainBarArea As Double
	Public MainBarIndex, SecondBarIndex, HoopBarIndex As String
	Public ScrewBarIndex, CoverBarIndex As String
	''' <summary>保护筋编号 若是 0 则尚未定义(内部变数 用 CoverBarDiameter )</summary>
	Public CoverBarDiameter As String, UltrasonicPipeType As PipeTypeID
	Public UltrasonicPipeDiameter, UltrasonicPipeThickness As Double

	' 下列全部都是由上列变数 计算出的

	Public MySys As SystemData.Datas
	Public PierMain As PierMain

	''' <summary>
	''' Example: MainBarLength -1.5 and MinPileL 20 give 18.5. A value of zero or above is returned
	''' unchanged.
	''' </summary>
	Public ReadOnly Property MainBarMinLength() As Double
		Get
			If MainBarLength < 0 Then
				Return MinPileL - Math.Abs(MainBarLength)
			Else
				Return MainBarLength
			End If
		End Get
	End Property

	Public ReadOnly Property MainBarMaxLength() As Double
		Get
			If MainBarLength < 0 Then
				Return MaxPileL - Math.Abs(MainBarLength)
			Else
				Return MainBarLength
			End If
		End Get
	End Property

	' 主筋最后一环箍筋，进入屯柱下缘
	Public ReadOnly Property LastHoopToPileBottom() As Double
		Get
			' A positive MainBarLowDY is taken as the bottom distance; otherwise 0.1 m is used.
			If MainBarLowDY > 0 Then
				Return MainBarLowDY
			Else
				Return 0.1
			End If
		End Get
	End Property

	' 主钢筋中心至外缘钢筋保护层的间距(m)
	Public ReadOnly Property MainBarCenterToOutLine() As Double
		Get
			' Bar diameters are in mm, so /2000 gives the radius in m. Example: cover 0.075 and a
			' 25 mm bar give 0.0875.
			Return MySys.SetBar.PierNetCover + (MainBarDiameter / 2000)
		End Get
	End Property

	' 箍筋中心至外缘钢筋保护层的间距(m)
	Public ReadOnly Property HoopBarCenterToOutLine() As Double
		Get
			' Adds the whole main bar diameter plus half the hoop diameter. Example: 0.075 + 0.025
			' + 0.0065 (13 mm hoop) = 0.1065.
			Return MySys.SetBar.PierNetCover + (MainBarDiameter / 1000) + (HoopDiameter / 2000)
		End Get
	End Property

	' 线槽钢筋中心至外缘钢筋保护层的间距(m)
	Public ReadOnly Property ScrewBarCenterToOutLine() As Double
		Get
			' Subtracts the radius, so the bar centre lies inside the cover depth. Example: 0.075
			' - 0.008 (16 mm) = 0.067.
			Return MySys.SetBar.PierNetCover - (ScrewBarDiameter / 2000)
		End Get
	End Property

	' 屯柱上段线槽钢筋间距
	Public ReadOnly Property PileTopScrewBarSpace() As Double
		Get
			' A dense range over 1 mm counts as present, and the top section then uses the dense
			' spacing.
			If ScrewBarDenseRange > 0.001 Then
				Return ScrewBarDenseSpace
			Else
				Return ScrewBarSpace
			End If
		End Get
	End Property

	''' <summary>取得保护筋直径 若是 0 则尚未定义</summary>
	Public ReadOnly Property NetCoverBarDiameter() As Integer
		Get
			Try
				' Drops the first character and converts the rest, so "E0" gives 0. An empty or
				' Nothing setting makes Right get a negative length, and that error, like a
				' non-numeric remainder, falls into the Catch and returns 0.
				Return CInt(Microsoft.VisualBasic.Right(NetCoverSet, Len(NetCoverSet) - 1))
			Catch ex As Exception
				Return 0
			End Try
		End Get
	End Property

	''' <summary>求出线槽总筋位置</summary>
	Public Function GetScrewBarSpace() As Double()
		Dim Tmp As Double, Space As Double
		' The Object returned by GetScrewBarNormalRange is converted to Double here. The positions
		' come from Entity.GetSpread over 0 to that length, with half a space as one of the
		' arguments.
		Tmp = GetScrewBarNormalRange()
		Space = ScrewBarSpace
		Return Entity.GetSpread.GetSpreadSpace(0, Tmp, Space, Space / 2, Space, 0, True, True)
	End Function

	''' <summary> 取得总筋一般区域长度 </summary>
	Public Function GetScrewBarNormalRange() As Object
		Dim Tmp As Double
		' Takes the dense range and at least 0.2 m of bottom off the main bar length.
		Tmp = MainBarMinLength - ScrewBarDenseRange - Math.Max(MainBarLowDY, 0.2)
		' Snaps the length to a whole number of spaces, rounding up once the remainder passes
		' about 0.05 of a space. Example: 16.9 / 0.3 = 56.33, plus 0.45 gives 56.78, rounded to 57
		' spaces = 17.1. A zero ScrewBarSpace makes CInt overflow.
		Tmp = ScrewBarSpace * CInt(Tmp / ScrewBarSpace + 0.45)
		Return Tmp
	End Function

	Public ReadOnly Property HoopBarCount() As Integer
		Get
			' Recomputed on every read.
			Return GetHoopSpaceNum()
		End Get
	End Property

	''' <summary>取得箍筋 条数</summary>
	Public Function GetHoopSpaceNum() As Integer
		Dim L As Double
		L = MainBarMinLength
		' Example: a minimum length of 18.5 with no bottom offset gives L = 18.4. The count is the
		' number of entries returned by GetSpreadSpace.
		If MainBarLowDX > 0 And MainBarLowDY > 0 Then
			L -= MainBarLowDY
		Else
			L -= 0.1
		End If
		Dim a() As Double = Entity.GetSpread.GetSpreadSpace(0, L, HoopSpace, 0.5 * HoopSpace, 0.5 * HoopSpace, 0, True, True)
		Return UBound(a) + 1
	End Function

	''' <summary>读取资料</summary>
	Public Sub Input()
		' Any failed read is skipped and that field keeps its previous value. If the file is
		' missing, nothing changes and GenerateData is not run.
		On Error Resume Next
		If Not IO.File.Exists(FileName) Then Exit Sub
		FileOpen(1, FileName, OpenMode.Binary)
		Seek(1, 1)
		' The order and types must mirror Write field for field, since inserting one shifts every
		' later read. Index is not stored.
		FileGetObject(1, DrawingNo)
		FileGetObject(1, PileType)
		FileGetObject(1, PierConstruction)
		FileGetObject(1, Concrete)
		FileGetObject(1, HeadIn)
		FileGetObject(1, Diameter)
		FileGetObject(1, HoleDiameter)
		FileGetObject(1, BaseLowH)
		FileGetObject(1, CutTopH)
		FileGetObject(1, MinPileL)
		FileGetObject(1, MaxPileL)
		FileGetObject(1, MainBarDiameter)
		FileGetObject(1, MainBarCount)
		FileGetObject(1, MainBarDouble)
		FileGetObject(1, MainBarLength)
		FileGetObject(1, MainBarHookLength)
		FileGetObject(1, SecondBarDiameter)
		FileGetObject(1, SecondBarCount)
		FileGetObject(1, SecondBarDouble)
		FileGetObject(1, SecondBarLength)
		FileGetObject(1, SecondBarHookLength)
		FileGetObject(1, SecondBarSite)
		FileGetObject(1, MainBarToPileTop)
		FileGetObject(1, MainBarHeadAngle)
		FileGetObject(1, MainBarLowDX)
		FileGetObject(1, MainBarLowDY)

		FileGetObject(1, HoopDiameter)
		FileGetObject(1, HoopSpace)
		FileGetObject(1, HoopHeadLength)
		FileGetObject(1, ScrewBarDiameter)
		FileGetObject(1, ScrewBarSpace)
		FileGetObject(1, ScrewBarDenseRange)
		FileGetObject(1, ScrewBarDenseSpace)
		FileGetObject(1, NetCoverSet)
		FileGetObject(1, UltrasonicPipeType)
		FileGetObject(1, UltrasonicPipeDiameter)
		FileGetObject(1, UltrasonicPipeThickness)
		FileGetObject(1, HoopToPileTop)
		' Also replaces the zero left when no spacing was read. The corrected value is saved only
		' on the next Write.
		If HoopSpace < 0.5 Then HoopSpace = 2.0
		FileClose(1)
		GenerateData()
	End Sub

	''' <summary>产生资料</summary>
	Private Sub GenerateData()
		' Reads SetBar fresh instead of using MySys.SetBar.
		Dim SysBar As New SystemData.SetBar(PierMain.UserID)
		SysBar.Input()
		If SysBar.IndexStyle = BarIndexStyle.N字头 Then
			MainBarIndex = "A"
			SecondBarIndex = "B"
			HoopBarIndex = "C"
			ScrewBarIndex = "D"
			CoverBarIndex = "E"
		Else
			MainBarIndex = "(1)"
			SecondBarIndex = "(2)"
			HoopBarIndex = "(3)"
			ScrewBarIndex = "(4)"
			CoverBarIndex = "(5)"
		End If
		' Errors here, such as an empty NetCoverSet, return to Input's On Error Resume Next, which
		' leaves CoverBarDiameter as it was.
		If NetCoverSet = "E0" Then
			CoverBarDiameter = 0
		Else
			CoverBarDiameter = Microsoft.VisualBasic.Right(NetCoverSet, Len(NetCoverSet) - 1)
		End If
	End Sub

	''' <summary>写入资料</summary>
	Public Sub Write()
		On Error Resume Next
		' Binary mode writes from the start of an existing file without truncating it, and it uses
		' file number 11 where Input uses 1.
		FileOpen(11, FileName, OpenMode.Binary)
		FilePutObject(11, DrawingNo)
		FilePutObject(11, PileType)
		FilePutObject(11, PierConstruction)
		FilePutObject(11, Concrete)
		FilePutObject(11, HeadIn)
		FilePutObject(11, Diameter)
		FilePutObject(11, HoleDiameter)
		FilePutObject(11, BaseLowH)
		FilePutObject(11, CutTopH)
		FilePutObject(11, MinPileL)
		FilePutObject(11, MaxPileL)
		FilePutObject(11, MainBarDiameter)
		FilePutObject(11, MainBarCount)
		FilePutObject(11, MainBarDouble)
		FilePutObject(11, MainBarLength)
		FilePutObject(11, MainBarHookLength)
		FilePutObject(11, SecondBarDiameter)
		FilePutObject(11, SecondBarCount)
		FilePutObject(11, SecondBarDouble)
		FilePutObject(11, SecondBarLength)
		FilePutObject(11, SecondBarHookLength)
		FilePutObject(11, SecondBarSite)
		FilePutObject(11, MainBarToPileTop)
		FilePutObject(11, MainBarHeadAngle)
		FilePutObject(11, MainBarLowDX)
		FilePutObject(11, MainBarLowDY)
		FilePutObject(11, HoopDiameter)
		FilePutObject(11, HoopSpace)
		FilePutObject(11, HoopHeadLength)
		FilePutObject(11, ScrewBarDiameter)
		FilePutObject(11, ScrewBarSpace)
		FilePutObject(11, ScrewBarDenseRange)
		FilePutObject(11, ScrewBarDenseSpace)

		FilePutObject(11, NetCoverSet)

		FilePutObject(11, UltrasonicPipeType)
		FilePutObject(11, UltrasonicPipeDiameter)
		FilePutObject(11, UltrasonicPipeThickness)
		FilePutObject(11, HoopToPileTop)
		FileClose(11)
	End Sub

	'2015-7-7****************************************************
	''' <summary> 屯柱主筋的弯钩角度 </summary>
	Public ReadOnly Property MainBarHeadAngleR As Double
		Get
			' 4·Atan(1) is π, so this converts degrees to radians. Example: 90 gives about 1.5708.
			Return MainBarHeadAngle * 4 * Math.Atan(1) / 180
		End Get
	End Property
End Class
