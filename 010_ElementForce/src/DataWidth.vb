Imports System.IO

Public Class DataWidth
    Inherits DataMain
    ''' <summary>宽度总值、分段数、顶板(t)与底板(d)的中、左、右有效宽度</summary>
    Public SumWidth As Double
    Public ID As Integer
    Public Count As Integer
    Public tB0() As Double, tBmL() As Double, tBmR() As Double
    Public dB0() As Double, dBmL() As Double, dBmR() As Double
    ''' <summary>
    ''' Stores Size through the base constructor; SecFileIndex and GetKB read the beam's identity
    ''' and geometry from it.
    ''' </summary>
    Sub New(ByVal Size As DataIO.BeamSize)
        MyBase.New(Size)
    End Sub
    ''' <summary>
    ''' Builds the path as the beam's force-input folder plus DataID and ".ejx". Input and Write
    ''' both use it, so an empty DataID gives a file named only ".ejx".
    ''' </summary>
    ReadOnly Property SecFileIndex As String
        Get
            Return DataIO.BeamMain.GetForceInputPath(Size.UserID, Size.BeamDir, Size.BeamID, Size.RailWay) & "\" & DataID & ".ejx"
        End Get
    End Property
    ''' <summary>
    ''' Recomputed on every read as the sum of tB0, tBmL and tBmR over all Count entries. Nothing is
    ''' cached.
    ''' </summary>
    ReadOnly Property TopWidth As Double
        Get
            Return SumTopWidth()
        End Get
    End Property
    ReadOnly Property LowWidth As Double
        Get
            Return SumLowWidth()
        End Get
    End Property
    ''' <summary>
    ''' Fills one row per entry as [1-based number, left, centre, right]: t-values go into ArrayA
    ''' and d-values into ArrayB. GetData reads columns 1 to 3 back in the same order, so the two
    ''' methods must keep the same column layout. Array is always returned as Nothing.
    ''' </summary>
    Public Overrides Sub GetArray(ByRef Array As List(Of String), ByRef ArrayA() As List(Of String), Optional ByRef ArrayB() As List(Of String) = Nothing)
        Array = Nothing
        If Count > 0 Then
            ReDim ArrayA(Count - 1), ArrayB(Count - 1)
            For i = 0 To Count - 1
                ArrayA(i) = New List(Of String) : ArrayB(i) = New List(Of String)
                ArrayA(i).Add(i + 1) : ArrayA(i).Add(tBmL(i)) : ArrayA(i).Add(tB0(i)) : ArrayA(i).Add(tBmR(i))
                ArrayB(i).Add(i + 1) : ArrayB(i).Add(dBmL(i)) : ArrayB(i).Add(dB0(i)) : ArrayB(i).Add(dBmR(i))
            Next
        End If
    End Sub
    Public Overrides Sub GetData(ByVal Array As List(Of String), ByVal ArrayA() As List(Of String), Optional ByVal ArrayB() As List(Of String) = Nothing)
        ' Any conversion or indexing error skips to the next statement. A malformed row therefore
        ' leaves its entries at their defaults instead of stopping the load.
        On Error Resume Next
        If ArrayA IsNot Nothing Then
            ' Count follows the number of ArrayA rows. ArrayB is expected to have at least as many
            ' rows.
            Count = UBound(ArrayA) + 1
            ReDim tB0(Count - 1), tBmL(Count - 1), tBmR(Count - 1), dB0(Count - 1), dBmL(Count - 1), dBmR(Count - 1)
            For i = 0 To UBound(ArrayA)
                tBmL(i) = ArrayA(i)(1) : tB0(i) = ArrayA(i)(2) : tBmR(i) = ArrayA(i)(3)
                dBmL(i) = ArrayB(i)(1) : dB0(i) = ArrayB(i)(2) : dBmR(i) = ArrayB(i)(3)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Cloning the six arrays lets the copy be edited without changing this instance. Size is
    ''' shared, not cloned.
    ''' </summary>
    Function Copy() As DataWidth
        Copy = New DataWidth(Size)
        Copy.DataID = DataID : Copy.Count = Count
        Copy.tB0 = tB0.Clone : Copy.tBmL = tBmL.Clone : Copy.tBmR = tBmR.Clone
        Copy.dB0 = dB0.Clone : Copy.dBmL = dBmL.Clone : Copy.dBmR = dBmR.Clone
    End Function
    ''' <summary>
    ''' Returns Object, so the additions are late-bound. With Count = 0 the sum is 0.
    ''' </summary>
    Private Function SumTopWidth() As Object
        SumTopWidth = 0
        For i = 0 To Count - 1
            SumTopWidth = SumTopWidth + tB0(i) + tBmL(i) + tBmR(i)
        Next
    End Function
    Private Function SumLowWidth() As Object
        SumLowWidth = 0
        For i = 0 To Count - 1
            SumLowWidth = SumLowWidth + dB0(i) + dBmL(i) + dBmR(i)
        Next
    End Function

    Overrides Sub Input()
        ' With no DataID or no file, the method returns and leaves the current widths unchanged.
        If DataID = "" Or File.Exists(SecFileIndex) = False Then Exit Sub
        Dim OldSumWidth = SumWidth, OldCount = Count
        Dim OldtB0 = tB0, OldtBmL = tBmL, OldtBmR = tBmR, OlddB0 = dB0, OlddBmL = dBmL, OlddBmR = dBmR
        On Error Resume Next
        FileOpen(2, SecFileIndex, OpenMode.Binary)
        Seek(2, 1)
        ' The fields are read in the exact order Write stores them: SumWidth, Count, then six
        ' values per entry in the order tB0, tBmL, tBmR, dB0, dBmL, dBmR.
        FileGetObject(2, SumWidth)
        FileGetObject(2, Count)
        ReDim tB0(Count - 1), tBmL(Count - 1), tBmR(Count - 1)
        ReDim dB0(Count - 1), dBmL(Count - 1), dBmR(Count - 1)
        For i = 0 To Count - 1
            FileGetObject(2, tB0(i))
            FileGetObject(2, tBmL(i))
            FileGetObject(2, tBmR(i))
            FileGetObject(2, dB0(i))
            FileGetObject(2, dBmL(i))
            FileGetObject(2, dBmR(i))
        Next
        If Err.Number <> 0 Then
            SumWidth = OldSumWidth : Count = OldCount
            tB0 = OldtB0 : tBmL = OldtBmL : tBmR = OldtBmR
            dB0 = OlddB0 : dBmL = OlddBmL : dBmR = OlddBmR
        End If
        FileClose(2)
    End Sub
    Overrides Sub Write()
        ' Count is taken from the length of tB0 when that array exists, so the stored count
        ' matches the arrays actually written.
        If tB0 IsNot Nothing Then Count = UBound(tB0) + 1
        FileOpen(3, SecFileIndex, OpenMode.Binary)
        FilePutObject(3, SumWidth)
        FilePutObject(3, Count)
        For i = 0 To Count - 1
            ' Each value is stored as a FormatNumber string with three decimals, so saving and
            ' reloading rounds widths to 0.001.
            FilePutObject(3, FormatNumber(tB0(i), 3))
            FilePutObject(3, FormatNumber(tBmL(i), 3))
            FilePutObject(3, FormatNumber(tBmR(i), 3))
            FilePutObject(3, FormatNumber(dB0(i), 3))
            FilePutObject(3, FormatNumber(dBmL(i), 3))
            FilePutObject(3, FormatNumber(dBmR(i), 3))
        Next
        FileClose(3)
    End Sub
    ''' <summary>
    ''' Picks an effective span length Laverage, an edge zone d0 and the distance da from XK to the
    ''' nearer end of its span. It then reads WidthData.Ps and Pf at Bi / Laverage, chooses or
    ''' blends them by da, and scales the result by Bi.
    ''' </summary>
    Overloads Shared Function GetKB(ByVal Size As DataIO.BeamSize, ByVal WidthData As SystemData.ValidWidth, ByVal Bi As Double, ByVal XK As Double) As Double
        If Size Is Nothing Then Return 0
        Dim d0, da, Laverage As Double, PierCenterX() As Double = Size.PierCenterX.Clone

        If Size.SpanNum = 1 Then
            ' Example for one span: SumL = 30 with 0.5 at each side gives Laverage = 29. At XK = 5
            ' this gives da = min(4.5, 24.5) = 4.5.
            Laverage = Size.SumL - Size.LeftSupportToSide - Size.RightSupportToSide
            d0 = Bi : da = Math.Min(XK - Size.LeftSupportToSide, Size.SumL - Size.RightSupportToSide - XK)
        Else
            Dim LEH(Size.SpanNum - 1), xA(Size.SpanNum - 1), xB(Size.SpanNum - 1) As Double
            For i = 0 To Size.SpanNum - 1
                If i = 0 Then
                    LEH(i) = Size.SpansL(i) - Size.LeftSupportToSide - Size.LeftGap
                    ' The first interval stops 0.001 short of the first pier and the next one starts
                    ' 0.001 before it, so a point on that pier matches the next span in the search
                    ' below and no point near a pier is left without a span.
                    xA(i) = -0.001 : xB(i) = Size.PierCenterX(1) - 0.001
                ElseIf i = Size.SpanNum - 1 Then
                    LEH(i) = Size.SpansL(i) - Size.RightSupportToSide - Size.RightGap
                    xA(i) = Size.PierCenterX(i) - 0.001 : xB(i) = Size.SumL + 0.001
                Else
                    LEH(i) = Size.SpansL(i)
                    xA(i) = Size.PierCenterX(i) - 0.001 : xB(i) = Size.PierCenterX(i + 1) + 0.001
                End If
            Next

            Dim L0 As Double, LL As Double
            For i = 0 To Size.SpanNum - 1
                If XK >= xA(i) And XK < xB(i) Then
                    L0 = xA(i) : LL = xB(i)
                    If i = 0 Then
                        Laverage = 0.8 * LEH(i)
                        L0 = Size.LeftSupportToSide
                        d0 = Math.Min(Bi, 0.25 * LEH(i))
                    ElseIf i = Size.SpanNum - 1 Then
                        d0 = Math.Min(Bi, 0.25 * LEH(i))
                        Laverage = 0.8 * LEH(i)
                        LL = Size.SumL - Size.RightSupportToSide
                    Else
                        d0 = 0.1 * LEH(i)
                        Laverage = 0.6 * LEH(i)
                        ' Within 0.01 of a pier, the average of both neighbouring spans is used.
                        ' For example, LEH values of 30 and 40 give Laverage = 0.2 × 70 = 14.
                        If Math.Abs(XK - xA(i)) < 0.01 Then Laverage = 0.2 * (LEH(i - 1) + LEH(i))
                        If Math.Abs(XK - xB(i)) < 0.01 Then Laverage = 0.2 * (LEH(i) + LEH(i + 1))
                    End If
                    ' L0 and LL are the ends of the span measured from. End spans use the beam's
                    ' support position instead of the interval edge.
                    da = Math.Min(XK - L0, LL - XK)
                    Exit For
                End If
            Next
        End If

        Dim rZ As Double = Bi / Laverage
        Dim Size2, Size1 As Double
        ' Up to 0.002 from the end, only Ps is used. Between that and d0, the value blends from Ps
        ' at 0 to Pf at d0. In the middle zone, only Pf is used. Within d0 of the far end, it
        ' blends back toward Ps. In the single-span example with Bi = 2, da = 4.5 lies between 2
        ' and 27, so Pf is used.
        If da <= 0.002 Then
            Size1 = WidthData.Ps.GetMidValue(rZ)
        ElseIf da > 0.002 And da <= d0 Then
            Dim Size20, Size0, d02 As Double
            Size20 = WidthData.Ps.GetMidValue(rZ) : Size0 = WidthData.Pf.GetMidValue(rZ) : d02 = d0
            Size1 = Maths.Geometry.MidValue(0, Size20, d02, Size0, da)
        ElseIf da >= d0 And da < Laverage - d0 Then
            Size1 = WidthData.Pf.GetMidValue(rZ)
        Else
            Dim Size00, Size01, Laverage2 As Double
            Size00 = WidthData.Pf.GetMidValue(rZ) : Size01 = WidthData.Ps.GetMidValue(rZ)
            Laverage2 = Laverage
            Size1 = Maths.Geometry.MidValue(Laverage2 - d0, Size00, Laverage2, Size01, da)
        End If
        ' The coefficient is multiplied by Bi. The absolute value makes the returned width
        ' non-negative.
        Size2 = Math.Abs(Size1 * Bi)
        Return Size2
    End Function
    Shared Function TheSame(ByVal WI As DataWidth, ByVal WJ As DataWidth) As Boolean
        Dim ArrayB(6 * WI.Count) As Boolean, i As Integer
        If WI.Count <> WJ.Count Then Return False
        ' Compares Count, then the total top width, then every entry. A 0.001 tolerance matches
        ' the three-decimal storage. Any mismatch returns False.
        i = 0 : ArrayB(i) = Math.Abs(WI.TopWidth - WJ.TopWidth) < 0.001 : i = i + 1
        For j = 0 To WI.Count - 1
            ArrayB(i) = Math.Abs(WI.dB0(j) - WJ.dB0(j)) < 0.001 : i = i + 1
            ArrayB(i) = Math.Abs(WI.dBmL(j) - WJ.dBmL(j)) < 0.001 : i = i + 1
            ArrayB(i) = Math.Abs(WI.dBmR(j) - WJ.dBmR(j)) < 0.001 : i = i + 1
            ArrayB(i) = Math.Abs(WI.tB0(j) - WJ.tB0(j)) < 0.001 : i = i + 1
            ArrayB(i) = Math.Abs(WI.tBmL(j) - WJ.tBmL(j)) < 0.001 : i = i + 1
            ArrayB(i) = Math.Abs(WI.tBmR(j) - WJ.tBmR(j)) < 0.001 : i = i + 1
        Next
        ReDim Preserve ArrayB(i - 1)
        TheSame = True
        For j = 0 To UBound(ArrayB)
            If ArrayB(j) = False Then TheSame = False : Exit Function
        Next
    End Function
End Class
