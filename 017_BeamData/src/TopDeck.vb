Imports DataIO
Imports DataIO.CommandEnum
Imports Entity

''' <summary>
''' Holds an ordered list of cross-sections. The interpolating methods assume Datas is sorted by
''' ascending X0, since they scan consecutive pairs and clamp against the last entry.
''' </summary>
Public Class TopDeck
    ''' <summary>
    ''' Every method reads this one list, which holds the caller's List object as passed to the
    ''' constructor rather than a copy of it.
    ''' </summary>
    Public Datas As List(Of DeckSecData)
    Sub New(ByVal Datas As List(Of DeckSecData))
        Me.Datas = Datas
    End Sub
    ''' <summary>
    ''' Fills two polylines with one point per section, in list order. TopPLine0 traces the middle
    ''' of the deck top at depth -H, and TopPLine1 traces the side, a further SideDY lower. If the
    ''' list is missing or empty, both ByRef arguments are left as they were.
    ''' </summary>
    Public Sub GetTopLine(ByRef TopPLine0 As Pline, ByRef TopPLine1 As Pline)
        Dim aDatas = Me.Datas
        If aDatas Is Nothing OrElse aDatas.Count = 0 Then Exit Sub
        Dim n = aDatas.Count
        TopPLine0 = New Pline : TopPLine1 = New Pline
        For i = 0 To n - 1
            Dim aXk = aDatas(i).X0
            Dim ah = aDatas(i).H
            Dim ahs = ah + aDatas(i).SideDY
            Dim apt As Point
            'mid
            apt = New Point : apt.Pt(0) = aDatas(i).X0 : apt.Pt(1) = -aDatas(i).H
            TopPLine0.Pts.Add(apt)
            'side
            apt = New Point : apt.Pt(0) = aDatas(i).X0 : apt.Pt(1) = TopPLine0.Pts(i).Pt(1) - aDatas(i).SideDY
            ' Index i into TopPLine0 is the point just added for this section, because both lines
            ' gain exactly one point on each pass.
            TopPLine1.Pts.Add(apt)
        Next

    End Sub
    ''' <summary>
    ''' Returns a section linearly interpolated at Xk between the two stored sections that bracket
    ''' it. Positions before the first or after the last section return that end section itself, and
    ''' a missing or empty list returns Nothing.
    ''' </summary>
    Public Function GetMidDeck(ByVal Xk As Double) As DeckSecData
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        GetMidDeck = New DeckSecData
        If Xk < Me.Datas(0).X0 Then
            GetMidDeck = Me.Datas(0) : Exit Function
        ElseIf Xk > Me.Datas(Me.Datas.Count - 1).X0 Then
            GetMidDeck = Me.Datas(Me.Datas.Count - 1) : Exit Function
        End If
        Dim Xi, Xj As Double
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If Xk >= Xi And Xk <= Xj Then
                GetMidDeck = New DeckSecData
                ' The tiny addend keeps the division finite when two sections share an X0.
                ' Example: sections at X0 0 and 10 with H 2 and 3, queried at Xk 4, give coef
                ' about 0.4 and H about 2.4.
                Dim coef = (Xk - Xi) / (Xj - Xi + 0.0000000001)
                ' X0 takes the queried position, while every other numeric field below is blended
                ' with the same coef.
                GetMidDeck.X0 = Xk

                GetMidDeck.H = Me.Datas(i).H + coef * (Me.Datas(i + 1).H - Me.Datas(i).H)

                GetMidDeck.SideDX = Me.Datas(i).SideDX + coef * (Me.Datas(i + 1).SideDX - Me.Datas(i).SideDX)
                GetMidDeck.SideDY = Me.Datas(i).SideDY + coef * (Me.Datas(i + 1).SideDY - Me.Datas(i).SideDY)

                GetMidDeck.MidDX = Me.Datas(i).MidDX + coef * (Me.Datas(i + 1).MidDX - Me.Datas(i).MidDX)
                GetMidDeck.MidDY = Me.Datas(i).MidDY + coef * (Me.Datas(i + 1).MidDY - Me.Datas(i).MidDY)

                GetMidDeck.R = Me.Datas(i).R + coef * (Me.Datas(i + 1).R - Me.Datas(i).R)
                GetMidDeck.Hy = Me.Datas(i).Hy + coef * (Me.Datas(i + 1).Hy - Me.Datas(i).Hy)
                Exit Function
            End If
        Next
        Return GetMidDeck
    End Function
    ''' <summary>
    ''' Returns the section positions in list order, or Nothing when the list is missing or empty.
    ''' </summary>
    Public Function GetDeckSecXi() As Double()
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        Dim Xis(Me.Datas.Count - 1) As Double
        For i = 0 To Me.Datas.Count - 1
            Xis(i) = Me.Datas(i).X0
        Next
        Return Xis
    End Function
    ''' <summary>
    ''' Interpolates H alone. Xk is clamped below to 0, not to the first X0. So if the first section
    ''' lies beyond 0, positions before it match no segment and the result stays 0. A single-section
    ''' list also returns 0, because the loop never runs.
    ''' </summary>
    Public Function GetDeckThickness(ByVal XK As Double) As Double
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Return 0.0
        If XK < 0.0 Then XK = 0.0
        If XK > Me.Datas(Me.Datas.Count - 1).X0 Then XK = Me.Datas(Me.Datas.Count - 1).X0
        Dim Xi, Xj, hi, hj As Double
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If XK >= Xi And XK <= Xj Then
                hi = Me.Datas(i).H : hj = Me.Datas(i + 1).H
                GetDeckThickness = hi + (XK - Xi) * (hj - hi) / (Xj - Xi + 1.0E-20)
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Builds a list whose first and last entries are sections interpolated at Xi and Xj. Between
    ''' them it places every stored section lying strictly inside the range, so a peak between the
    ''' two ends is kept for the maximum searches.
    ''' </summary>
    Public Function GetRangeDeckDatas(ByVal Xi As Double, ByVal Xj As Double) As List(Of DeckSecData)
        If Me.Datas Is Nothing Then Exit Function
        GetRangeDeckDatas = New List(Of DeckSecData)
        Dim BeginDeck = GetMidDeck(Xi)
        GetRangeDeckDatas.Add(BeginDeck)

        For i = 0 To Me.Datas.Count - 1
            If Me.Datas(i).X0 > Xi And Me.Datas(i).X0 < Xj Then
                GetRangeDeckDatas.Add(Me.Datas(i))
            End If
        Next
        Dim EndDeck = GetMidDeck(Xj)
        GetRangeDeckDatas.Add(EndDeck)
    End Function
    ''' <summary>
    ''' The result starts at the function's default of 0. It is therefore never negative, and it is
    ''' 0 when every SideDX in the range is 0 or less.
    ''' </summary>
    Public Function GetSideChamferMaxDX(ByVal Xi As Double, ByVal Xj As Double) As Double
        If Me.Datas Is Nothing Then Exit Function
        Dim DeckDatas = GetRangeDeckDatas(Xi, Xj)
        For i = 0 To DeckDatas.Count - 1
            If GetSideChamferMaxDX < DeckDatas(i).SideDX Then GetSideChamferMaxDX = DeckDatas(i).SideDX
        Next
        Return GetSideChamferMaxDX
    End Function
    ''' <summary>
    ''' Same search as GetSideChamferMaxDX, applied to MidDX, with the same floor of 0.
    ''' </summary>
    Public Function GetMidChamferMaxDX(ByVal Xi As Double, ByVal Xj As Double) As Double
        If Me.Datas Is Nothing Then Exit Function
        Dim DeckDatas = GetRangeDeckDatas(Xi, Xj)
        For i = 0 To DeckDatas.Count - 1
            If GetMidChamferMaxDX < DeckDatas(i).MidDX Then GetMidChamferMaxDX = DeckDatas(i).MidDX
        Next
        Return GetMidChamferMaxDX
    End Function
    ''' <summary>
    ''' Interpolates the slanted chamfer length sqrt(SideDX² + SideDY²) taken at each of the two
    ''' bracketing sections, rather than a length built from interpolated DX and DY. Example: DX 3
    ''' and DY 4 give 5 at a section, so halfway to a section of length 0 the result is 2.5.
    ''' </summary>
    Public Function GetSideChamferLength(ByVal Xk As Double) As Double
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        If Xk < 0.0 Then Xk = 0.0
        If Xk > Me.Datas(Me.Datas.Count - 1).X0 Then Xk = Me.Datas(Me.Datas.Count - 1).X0
        Dim Xi, Xj As Double
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If Xk >= Xi And Xk <= Xj Then
                Dim hi As Double = Math.Pow((Math.Pow(Me.Datas(i).SideDX, 2) + Math.Pow(Me.Datas(i).SideDY, 2)), 0.5)
                Dim hj As Double = Math.Pow((Math.Pow(Me.Datas(i + 1).SideDX, 2) + Math.Pow(Me.Datas(i + 1).SideDY, 2)), 0.5)

                GetSideChamferLength = hi + (Xk - Xi) * (hj - hi) / (Xj - Xi + 1.0E-20)
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Same scheme as GetSideChamferLength, using MidDX and MidDY.
    ''' </summary>
    Public Function GetMidChamferLength(ByVal Xk As Double) As Double
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        If Xk < 0.0 Then Xk = 0.0
        If Xk > Me.Datas(Me.Datas.Count - 1).X0 Then Xk = Me.Datas(Me.Datas.Count - 1).X0
        Dim Xi, Xj As Double
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If Xk >= Xi And Xk <= Xj Then
                Dim hi As Double = Math.Pow((Math.Pow(Me.Datas(i).MidDX, 2) + Math.Pow(Me.Datas(i).MidDY, 2)), 0.5)
                Dim hj As Double = Math.Pow((Math.Pow(Me.Datas(i + 1).MidDX, 2) + Math.Pow(Me.Datas(i + 1).MidDY, 2)), 0.5)

                GetMidChamferLength = hi + (Xk - Xi) * (hj - hi) / (Xj - Xi + 1.0E-20)
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Clamping and segment lookup work as in GetDeckThickness, so the result is 0 whenever no
    ''' segment brackets the clamped Xk.
    ''' </summary>
    Public Function GetSideChamferDX(ByVal Xk As Double) As Double
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        If Xk < 0.0 Then Xk = 0.0
        If Xk > Me.Datas(Me.Datas.Count - 1).X0 Then Xk = Me.Datas(Me.Datas.Count - 1).X0
        Dim Xi, Xj As Double
        GetSideChamferDX = 0.0
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If Xk >= Xi And Xk <= Xj Then
                Dim hi As Double = Me.Datas(i).SideDX
                Dim hj As Double = Me.Datas(i + 1).SideDX

                GetSideChamferDX = hi + (Xk - Xi) * (hj - hi) / (Xj - Xi + 1.0E-20)
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' Same lookup as GetSideChamferDX, interpolating MidDX.
    ''' </summary>
    Public Function GetMidChamferDX(ByVal Xk As Double) As Double
        If Me.Datas Is Nothing OrElse Me.Datas.Count = 0 Then Exit Function
        If Xk < 0.0 Then Xk = 0.0
        If Xk > Me.Datas(Me.Datas.Count - 1).X0 Then Xk = Me.Datas(Me.Datas.Count - 1).X0
        Dim Xi, Xj As Double
        GetMidChamferDX = 0.0
        For i = 0 To Me.Datas.Count - 2
            Xi = Me.Datas(i).X0
            Xj = Me.Datas(i + 1).X0
            If Xk >= Xi And Xk <= Xj Then
                Dim hi As Double = Me.Datas(i).MidDX
                Dim hj As Double = Me.Datas(i + 1).MidDX

                GetMidChamferDX = hi + (Xk - Xi) * (hj - hi) / (Xj - Xi + 1.0E-20)
                Exit Function
            End If
        Next
    End Function
    ''' <summary>
    ''' A chamfer counts only when both legs exceed 0.01. A leg of exactly 0.01 counts as absent.
    ''' </summary>
    Public Function TopSideCharmferExists(ByVal Deck As DeckSecData) As Boolean
        TopSideCharmferExists = False
        If Deck.SideDX > 0.01 And Deck.SideDY > 0.01 Then TopSideCharmferExists = True
    End Function
    ''' <summary>
    ''' Uses the same strict 0.01 threshold as the side check, applied to MidDX and MidDY.
    ''' </summary>
    Public Function TopMidCharmferExists(ByVal Deck As DeckSecData) As Boolean
        TopMidCharmferExists = False
        If Deck.MidDX > 0.01 And Deck.MidDY > 0.01 Then TopMidCharmferExists = True
    End Function
    ''' <summary>
    ''' Compares SideDX, MidDX, SideDY, MidDY and H, each within 0.001. X0, R and Hy are not
    ''' compared, so sections at different positions can still count as the same.
    ''' </summary>
    Public Function TheSame(ByVal InSecI As DeckSecData, ByVal InSecJ As DeckSecData) As Boolean
        Dim bools(1000) As Boolean
        Dim ib As Integer = 0
        bools(ib) = Math.Abs(InSecI.SideDX - InSecJ.SideDX) < 0.001 : ib += 1
        bools(ib) = Math.Abs(InSecI.MidDX - InSecJ.MidDX) < 0.001 : ib += 1
        bools(ib) = Math.Abs(InSecI.SideDY - InSecJ.SideDY) < 0.001 : ib += 1
        bools(ib) = Math.Abs(InSecI.MidDY - InSecJ.MidDY) < 0.001 : ib += 1
        bools(ib) = Math.Abs(InSecI.H - InSecJ.H) < 0.001 : ib += 1
        ' Trims the array to the ib flags actually set. The loop then checks only the five
        ' comparisons, not the unused entries that default to False.
        ReDim Preserve bools(ib - 1)
        TheSame = True
        For i = 0 To UBound(bools)
            If bools(i) = False Then TheSame = False : Exit Function
        Next
    End Function
End Class
