Public Class PadData
	Public Sub New()

	End Sub
	''' <summary>
	''' HeightY is the cap thickness in m and is used by PadBottomY.
	''' </summary>
	Public WidthX, LengthZ, HeightY, Xi, Zi As Double
	''' <summary>
	''' SupportType selects the list in Sp.Data, and SupportID is matched within that list.
	''' </summary>
	Public SupportType As Integer, SupportID As String
	Public SupportData As SystemData.SpData

	''' <summary>承台外观编号：A-1~Z-1</summary>
	Public Property Index() As String
		Get
			Return M_Index
		End Get
		Set(ByVal value As String)
			M_Index = value
		End Set
	End Property
	Private M_Index As String

	Public Sub GetSupportData(ByVal Sp As SystemData.Support)
		' Linear search that keeps the first match. If nothing matches, SupportData keeps its
		' earlier value.
		For I = 0 To Sp.Data(SupportType).Count - 1
			If SupportID = Sp.Data(SupportType)(I).ID Then
				SupportData = Sp.Data(SupportType)(I)
				Exit For
			End If
		Next
	End Sub

	''' <summary> 支承垫石高度(公尺) </summary>
	Public ReadOnly Property SupportHeight As Double
		Get
			' The pad height is stored in mm and returned in m.
			Return SupportData.HeightY / 1000
		End Get
	End Property

	''' <summary> 承台下缘Y </summary>
	Public ReadOnly Property PadBottomY As Double
		Get
			' Example: SupportTopY 10.0 with a 200 mm pad gives a cap top of 9.8, and a 1.5 m cap
			' gives a bottom of 8.3.
			Return SupportTopY - SupportHeight - HeightY
		End Get
	End Property

	''' <summary> 承台上缘Y </summary>
	Public ReadOnly Property PadTopY As Double
		Get
			Return SupportTopY - SupportHeight
		End Get
	End Property

	'''<summary>最上面的支承垫石高度</summary>
	Public Property SupportTopY As Double
		Get
			Return m_SupportTopY
		End Get
		Set(value As Double)
			m_SupportTopY = value
		End Set
	End Property
	Dim m_SupportTopY As Double
End Class
