Public Class ForceT2

	'Particular for stage,
	Public Count As Integer
	''' <summary>
	''' One list per input row, built by GetElementT2 from the parsed strings, holding one entry per
	''' element named in that row.
	''' </summary>
	Public ForceI() As List(Of ElementT2)
	Public EleSTR() As String
	Public TiSTR() As String
	Public YiSTR() As String
	Public ForceID() As String
	Public GroupSTR() As String
	Public GroupID() As Integer
	Public StageID As Integer
	Public Size As DataIO.BeamSize
	''' <summary>
	''' T0 and Y0 form the interpolation table for GetMidTemperature: T0(k) is the temperature at
	''' position Y0(k), so both need the same length.
	''' </summary>
	Public T0() As Double
	Public Y0() As Double


	Public Sub New(ByVal Size As DataIO.BeamSize, ByVal StageID As Integer)
		Me.Size = Size
		Me.StageID = StageID
	End Sub
	Public Sub New()

	End Sub

	Public ReadOnly Property LoadType() As String
        Get
			Return "荷载数据"
		End Get
	End Property

	Public ReadOnly Property DataIndex() As String
		Get
			' Each stage has its own file, named after StageID with the extension .FXD, in the
			' force-input folder of the beam described by Size.
			Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\" & StageID & ".FXD"
		End Get
	End Property

	''' <summary>
	''' Interpolates linearly between neighbouring points, and outside the table returns the end
	''' temperature. Example: Y0 = {0, 2}, T0 = {10, 20}, YM = 0.5 gives 10 + 0.5 * 10 / 2 = 12.5.
	''' </summary>
	Public Function GetMidTemperature(ByVal YM As Double) As Double
		Dim I As Integer
		Dim tmp As Double
		If YM < Y0(0) Then Return T0(0)
		If YM > Y0(UBound(Y0)) Then Return T0(UBound(Y0))
		For I = 0 To UBound(Y0) - 1
			If (YM >= Y0(I) And YM <= Y0(I + 1)) Then
				tmp = T0(I) + (YM - Y0(I)) * (T0(I + 1) - T0(I)) / (Y0(I + 1) - Y0(I))
				Exit For
			End If
		Next
		Return tmp
	End Function

	''' <summary>
	''' Each row holds ForceID, element text, depth text and temperature text, in that order, and
	''' GetData reads rows in the same order. Returns Nothing when EleSTR is empty.
	''' </summary>
	Public Function GetArray() As List(Of String)()
		Dim I As Integer
		Dim arr() As List(Of String)
		arr = Nothing
		If Not (EleSTR Is Nothing) AndAlso EleSTR.Length > 0 Then
			ReDim arr(UBound(EleSTR))
			For I = 0 To UBound(EleSTR)
				arr(I) = New List(Of String)
				arr(I).Add(ForceID(I))
				arr(I).Add(EleSTR(I))
				arr(I).Add(YiSTR(I))
				arr(I).Add(TiSTR(I))
			Next
		End If
		Return arr
	End Function

	''' <summary>
	''' Count is left unchanged here, and GroupSTR is only resized, not filled; Write recomputes
	''' Count from EleSTR.
	''' </summary>
	Public Sub GetData(ByVal Arr() As List(Of String))
		Dim N As Integer, I As Integer
		If Arr Is Nothing OrElse Arr.Length <= 0 Then Return
		N = UBound(Arr) + 1
		ReDim EleSTR(N - 1)
		ReDim TiSTR(N - 1)
		ReDim YiSTR(N - 1)
		ReDim ForceID(N - 1)
		ReDim GroupSTR(N - 1)
		For I = 0 To UBound(Arr)
			ForceID(I) = Arr(I)(0)
			EleSTR(I) = Arr(I)(1)
			YiSTR(I) = Arr(I)(2)
			TiSTR(I) = Arr(I)(3)
		Next
	End Sub

	Public Sub Input()

		Dim I As Integer

		If Not IO.File.Exists(DataIndex) Then Exit Sub
		' Errors from here on are skipped, so a damaged file can leave the arrays partly filled.
		On Error Resume Next
		FileOpen(2, DataIndex, OpenMode.Binary)
		Seek(2, 1)

		FileGetObject(2, Me.Count)
		If Me.Count > 0 Then
			ReDim EleSTR(Count - 1)
			ReDim TiSTR(Count - 1)
			ReDim YiSTR(Count - 1)
			ReDim ForceID(Count - 1)
			ReDim GroupSTR(Count - 1)
			ReDim GroupID(Count - 1)

			For I = 0 To Count - 1
				' The five strings are read in the same order that Write puts them, so the two
				' methods must change together.
				FileGetObject(2, EleSTR(I))
				FileGetObject(2, TiSTR(I))
				FileGetObject(2, YiSTR(I))
				FileGetObject(2, ForceID(I))
				FileGetObject(2, GroupSTR(I))
			Next
		End If
		FileClose(2)
		' ForceI is rebuilt after every load, so it always matches the strings just read.
		Me.ForceI = Me.GetElementT2

	End Sub

	Public Sub Write()
		Dim I As Integer
		Count = 0
		If Not (EleSTR Is Nothing) AndAlso EleSTR.Length > 0 Then
			Count = UBound(EleSTR) + 1
		End If
		FileOpen(3, DataIndex, OpenMode.Binary)
		FilePutObject(3, Me.Count)
		If Count > 0 Then
			' Resizes the other string arrays to the length of EleSTR, so the loop below cannot
			' run past their ends.
			ReDim Preserve EleSTR(Count - 1)
			ReDim Preserve TiSTR(Count - 1)
			ReDim Preserve YiSTR(Count - 1)
			ReDim Preserve ForceID(Count - 1)
			ReDim Preserve GroupSTR(Count - 1)
			For I = 0 To Count - 1
				FilePutObject(3, EleSTR(I))
				FilePutObject(3, TiSTR(I))
				FilePutObject(3, YiSTR(I))
				FilePutObject(3, ForceID(I))
				FilePutObject(3, GroupSTR(I))
			Next
		End If
		FileClose(3)

	End Sub

	Public Structure ElementT2
		Public EleID As Integer
		Public FxI As Maths.Fx
		Public FxJ As Maths.Fx

		Public ForceID As String
	End Structure

	Public Function GetElementT2() As List(Of ElementT2)()

		Dim N() As Integer, I As Integer, J As Integer, fl As ElementT2
		Dim fxI() As List(Of ElementT2)
		Dim YI() As Double, TI() As Double

		fxI = Nothing
		If Not EleSTR Is Nothing Then
            Dim K As Integer
			ReDim fxI(UBound(EleSTR))
			For I = 0 To Count - 1
				fxI(I) = New List(Of ElementT2)
				fl = New ElementT2
				' Each row carries a list of element IDs plus one depth list and one temperature
				' list, which are shared by all of those elements.
				N = Maths.Array.ApartInteger(EleSTR(I), True)
				YI = Maths.Array.ApartDouble(YiSTR(I), False)
				TI = Maths.Array.ApartDouble(TiSTR(I), False)
				' A bad row stops the whole build and returns Nothing, so ForceI gets no partial
				' result.
				If YI Is Nothing Or TI Is Nothing Then
					MsgBox("温度或者高度数据设置不完整，请重新设置！")
					Return Nothing
				End If

				If (UBound(YI) <> UBound(TI)) Then
					MsgBox("深度、温度数据的个数不一致,请检查！")
					Return Nothing
				End If

				'Revise the sign of YI
				For J = 0 To UBound(TI)
					YI(J) = Math.Abs(YI(J))
				Next
				For J = 0 To UBound(N)
					fl.FxI = New Maths.Fx
					fl.EleID = N(J)
                    fl.FxI.Xi = New Double(UBound(YI)) {}
                    fl.FxI.Yi = New Double(UBound(YI)) {}
                    For K = 0 To UBound(YI)
                        ' Depths are stored as negative coordinates, so a depth of 0.3 becomes Xi
                        ' = -0.3.
                        fl.FxI.Xi(K) = -Math.Abs(YI(K))
                    Next

                    fl.FxI.Yi = TI.Clone()
                    fl.FxI.OrderXi()
					' Both ends use the same gradient.
					fl.FxJ = fl.FxI
					fxI(I).Add(fl)
				Next
			Next
		End If
		Return fxI

	End Function

	'Default nodes
    Public Shared Function GetElementNodeForces(ByVal ForceI As List(Of ElementT2), ByVal Eles As List(Of Element2D)) As List(Of Force)
		Dim fl As Force, Fls As List(Of Force)
		Dim V0 As Double, M0 As Double, W0 As Double, W1 As Double
		Dim I As Integer

		If Not (ForceI Is Nothing) AndAlso ForceI.Count > 0 Then

			Dim EleI As Element2D
            Dim E As Double, Arf As Double
			Fls = New List(Of Force)
            For I = 0 To ForceI.Count - 1
                ' Element IDs start at 1, while the Eles list starts at 0.
                EleI = Eles(ForceI(I).EleID - 1)

                Dim secI, secJ As SecProperty
                secI = EleI.SectionI.SecV : secJ = EleI.SectionJ.SecV

                E = EleI.MainMat.E : Arf = EleI.MainMat.Alf
                SecTemperatureForce(secI, Arf, E, ForceI(I).FxI, W0, V0)
                ' Both ends use FxI; only the section differs between them.
                SecTemperatureForce(secJ, Arf, E, ForceI(I).FxI, W1, M0)

				fl = New Force
                fl.EleID = ForceI(I).EleID
                fl.NI = Eles(fl.EleID - 1).NI
                fl.NJ = Eles(fl.EleID - 1).NJ
                fl.Fij = New Double(5) {}
                ' Slot 0 takes the axial force and slot 2 the moment at end I. Slots 3 and 5 take
                ' the negated values for end J, and slots 1 and 4 stay zero.
                fl.Fij(0) = W0
                fl.Fij(2) = V0
                fl.Fij(3) = -W1
                fl.Fij(5) = -M0

                fl.RT = Eles(fl.EleID - 1).RT6
                fl.R = Eles(fl.EleID - 1).R6

                Fls.Add(fl)

			Next
		Else
			Return Nothing
		End If
		Return Fls
	End Function

	'Default node forces
    Private Shared Sub SecTemperatureForce(ByVal sec As SecProperty, Arf As Double, E As Double, ByVal F As Maths.Fx, ByRef N0 As Double, ByRef M0 As Double)

        Dim I As Integer, tTI As Integer
        Dim Ai As Double, Ci As Double, di As Double
        Dim n1 As Double
		Dim c0 As Double = sec.Y0

		N0 = 0 : M0 = 0
		' The section is cut into horizontal bands, both at its trapezoid edges and at the points
		' of the gradient. Each band adds a force n1 = -E * Ci * Ai * 1000 * Arf, where Ci is the
		' temperature at the band centroid, and it adds a moment n1 * (c0 - di) about sec.Y0.
		' Example: E = 3.45e4, Ci = 10, Ai = 0.5, Arf = 1e-5 gives n1 = -1725. With c0 - di = 0.3,
		' the moment is -517.5.
		For I = 0 To sec.Trapezoids.Count - 1
			'temperature by every node
            'Check whether to be in the upper or lower spander
            For tTI = 0 To UBound(F.Xi) - 1
                Dim tYU, tYL As Double
                Dim tTop, tLow As Double
                tYL = F.Xi(tTI) : tYU = F.Xi(tTI + 1)
                tTop = Math.Min(tYU, sec.Trapezoids(I).TopY0)
                tLow = Math.Max(tYL, sec.Trapezoids(I).LowY0)
                ' Overlaps thinner than 0.001 are ignored, which skips bands that only touch.
                If tTop - tLow > 0.001 Then
                    Dim tAi As Shape.Trapezoid
                    tAi = Shape.Trapezoid.GetMidLowTrapezoid(sec.Trapezoids(I), tTop)
                    tAi = Shape.Trapezoid.GetMidTopTrapezoid(tAi, tLow)
                    di = tAi.CentroidY0 : Ai = tAi.Area
                    Ci = Math.Abs(F.GetMidY(di))

                    n1 = -E * Ci * Ai * 1000 * Arf
                    N0 = N0 + n1
                    M0 = M0 + n1 * (c0 - di)
                End If
            Next
		Next
	End Sub

End Class
