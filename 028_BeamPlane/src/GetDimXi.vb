Imports DataIO
Imports BeamData
Imports Block

''' <summary>
''' Finds, within the segment from Xi to Xj, the stations where plate thickness changes: for the
''' first web line, the top deck and the bottom deck. Each function follows the same steps. It
''' collects Xi, Xj and every record's X0 lying strictly between them. It drops stations closer than
''' 0.01 to one another and sorts them ascending. It then keeps each interior station whose
''' thickness differs by more than 0.01 from the station before or after it. The segment ends are
''' never returned, and the result is Nothing when no station qualifies, so callers must test for
''' Nothing. The functions share no state.
''' </summary>
Public Class GetDimXi
	''' <summary>
	''' 获取当前段梁顶腹板所有降坡的里程
	''' </summary>
	Shared Function GetTopWebDimX(ByVal Beam As BeamData.Datas, ByVal Xi As Double, ByVal Xj As Double) As Double()
		Dim DimXL(1000) As Double
		Dim DimWidth(1000) As Double
		Dim DimI As Integer
		Dim vWi, vWj, vWk As Double
		DimI = 0
		DimXL(0) = Xi
		DimI = DimI + 1
		' Only the first web line, Webs(0), is searched, and every one of its records is read by
		' this loop.
		For i As Integer = 0 To Beam.Web.Webs(0).Count - 1
			If Beam.Web.Webs(0)(i).X0 > Xi And Beam.Web.Webs(0)(i).X0 < Xj Then
				DimXL(DimI) = Beam.Web.Webs(0)(i).X0
				DimI = DimI + 1
			End If
		Next
		DimXL(DimI) = Xj
		DimI = DimI + 1
		' Trims the 1001-slot buffer to the stations actually filled before de-duplicating.
		ReDim Preserve DimXL(0 To DimI - 1)
		DimXL = Maths.Array.RejectSame(DimXL, 0.01)

		Maths.Array.MintoMax(DimXL)
		DimI = 0

		' At least three stations are needed, so there is an interior station with a neighbour on
		' each side.
		If UBound(DimXL) > 1 Then
			For i As Integer = 1 To UBound(DimXL) - 1
				vWi = BeamData.Web.GetWebThickness(DimXL(i - 1), Beam.Web.Webs(0))
				vWj = BeamData.Web.GetWebThickness(DimXL(i), Beam.Web.Webs(0))
				vWk = BeamData.Web.GetWebThickness(DimXL(i + 1), Beam.Web.Webs(0))
				' Example: thicknesses 12, 16, 16 at stations 0, 4, 7 keep 4 because it differs
				' from 0, while 7 is kept only if the next station's thickness is not 16.
				If Math.Abs(vWj - vWi) > 0.01 Or Math.Abs(vWj - vWk) > 0.01 Then
					DimWidth(DimI) = DimXL(i)
					DimI = DimI + 1
				End If
			Next
		End If
		' An empty result becomes Nothing, not a zero-length array.
		If DimI > 0 Then
			ReDim Preserve DimWidth(0 To DimI - 1)
		Else
			DimWidth = Nothing
		End If
		Return DimWidth
	End Function
	''' <summary>
	''' 获取当前段梁顶周板厚变化的所有里程
	''' </summary>
	Shared Function GetTopDeckDimX(ByVal Beam As BeamData.Datas, ByVal Xi As Double, ByVal Xj As Double) As Double()
		Dim DimXL(1000) As Double
		Dim DimDeckH(1000) As Double
		Dim DimHj, DimHA, DimHB As Double
		Dim DimI As Integer
		Dim DimT As DeckSecData
		Dim DimA, DimB, DimD As DeckSecData
		DimI = 0
		DimXL(0) = Xi
		DimI = DimI + 1
		' Every top deck record is scanned; only X0 strictly inside (Xi, Xj) becomes a candidate.
		For i As Integer = 0 To Beam.TopDeck.Datas.Count - 1
			DimT = Beam.TopDeck.Datas(i)
			If DimT.X0 > Xi And Beam.TopDeck.Datas(i).X0 < Xj Then
				DimXL(DimI) = Beam.TopDeck.Datas(i).X0
				DimI = DimI + 1
			End If
		Next
		DimXL(DimI) = Xj
		DimI = DimI + 1
		ReDim Preserve DimXL(0 To DimI - 1)
		DimXL = Maths.Array.RejectSame(DimXL, 0.01)

		Maths.Array.MintoMax(DimXL)
		DimI = 0

		If UBound(DimXL) > 1 Then
			For i As Integer = 1 To UBound(DimXL) - 1
				' Thickness at each station is read from the H of GetMidDeck, so stations are
				' compared by looked-up section, not by record index.
				DimA = Beam.TopDeck.GetMidDeck(DimXL(i - 1))
				DimB = Beam.TopDeck.GetMidDeck(DimXL(i))
				DimD = Beam.TopDeck.GetMidDeck(DimXL(i + 1))
				DimHj = DimD.H
				DimHA = DimA.H
				DimHB = DimB.H
				If Math.Abs(DimHB - DimHj) > 0.01 Or Math.Abs(DimHB - DimHA) > 0.01 Then
					DimDeckH(DimI) = DimXL(i)
					DimI = DimI + 1
				End If
			Next
		End If
		If DimI > 0 Then
			ReDim Preserve DimDeckH(0 To DimI - 1)
		Else
			DimDeckH = Nothing
		End If
		Return DimDeckH
	End Function
	''' <summary>
	''' 获取当前段梁底周板厚变化的所有里程
	''' </summary>
	Shared Function GetLowDeckDimX(ByVal Beam As BeamData.Datas, ByVal Xi As Double, ByVal Xj As Double) As Double()
		Dim DimXL(1000) As Double
		Dim DimDeckH(1000) As Double
		Dim DimHj, DimHA, DimHB As Double
		Dim DimI As Integer
		Dim DimT As DeckSecData
		Dim DimA, DimB, DimD As DeckSecData
		DimI = 0
		DimXL(0) = Xi
		DimI = DimI + 1
		' LowDeck is cast to TopDeck so the same Datas list and GetMidDeck lookup serve the bottom
		' deck; the cast throws if LowDeck is another type.
		For i As Integer = 0 To CType(Beam.LowDeck, BeamData.TopDeck).Datas.Count - 1
			DimT = CType(Beam.LowDeck, BeamData.TopDeck).Datas(i)
			If DimT.X0 > Xi And CType(Beam.LowDeck, BeamData.TopDeck).Datas(i).X0 < Xj Then
				DimXL(DimI) = CType(Beam.LowDeck, BeamData.TopDeck).Datas(i).X0
				DimI = DimI + 1
			End If
		Next
		DimXL(DimI) = Xj
		DimI = DimI + 1
		ReDim Preserve DimXL(0 To DimI - 1)
		DimXL = Maths.Array.RejectSame(DimXL, 0.01)

		Maths.Array.MintoMax(DimXL)
		DimI = 0

		If UBound(DimXL) > 1 Then
			For i As Integer = 1 To UBound(DimXL) - 1
				DimA = CType(Beam.LowDeck, BeamData.TopDeck).GetMidDeck(DimXL(i - 1))
				DimB = CType(Beam.LowDeck, BeamData.TopDeck).GetMidDeck(DimXL(i))
				DimD = CType(Beam.LowDeck, BeamData.TopDeck).GetMidDeck(DimXL(i + 1))
				DimHj = DimD.H
				DimHA = DimA.H
				DimHB = DimB.H
				' Same neighbour test as the top deck: more than 0.01 of difference on either side
				' marks the station.
				If Math.Abs(DimHB - DimHj) > 0.01 Or Math.Abs(DimHB - DimHA) > 0.01 Then
					DimDeckH(DimI) = DimXL(i)
					DimI = DimI + 1
				End If
			Next
		End If
		If DimI > 0 Then
			ReDim Preserve DimDeckH(0 To DimI - 1)
		Else
			DimDeckH = Nothing
		End If
		Return DimDeckH
	End Function
End Class
