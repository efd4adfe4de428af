Public Class Fx

''' <summary>
''' Number of stored points; Input reads it and Write uses it as the loop bound, and Copy leaves it
''' at zero.
''' </summary>
Public Count As Integer
''' <summary>
''' Abscissas matched by index with Yi; the lookup methods assume they ascend, as OrderXi
''' leaves them.
''' </summary>
Public Xi() As Double
Public Yi() As Double

Property K As Double
Property Area As Double
Property Index As String

''' <summary>
''' Exchange sort, ascending by X, done in place; each swap moves the Y with its X so the pairs stay
''' intact.
''' </summary>
Sub OrderXi()

    Dim i As Integer, j As Integer
    Dim Tempx As Double, Tempy As Double

    For i = 0 To UBound(Xi) - 1
        For j = i + 1 To UBound(Xi)
            If Xi(j) < Xi(i) Then
                Tempx = Xi(i)
                Tempy = Yi(i)
                Xi(i) = Xi(j)
                Xi(j) = Tempx
                Yi(i) = Yi(j)
                Yi(j) = Tempy
            End If
        Next j
    Next i

End Sub


''' <summary>
''' Same exchange sort keyed on Y, which GetMidX needs so that Y ascends before it inverts the
''' curve.
''' </summary>
Sub OrderYi()

    Dim i As Integer, j As Integer
    Dim Tempx As Double, Tempy As Double

    For i = 0 To UBound(Yi) - 1
        For j = i + 1 To UBound(Yi)
            If Yi(j) < Yi(i) Then
                Tempx = Xi(i)
                Xi(i) = Xi(j)
                Xi(j) = Tempx
                Tempy = Yi(i)
                Yi(i) = Yi(j)
                Yi(j) = Tempy
            End If
        Next j
    Next i


End Sub
''' <summary>
''' Linear interpolation of Y at Xk, with a 0.0005 tolerance at every knot; it returns 0 when there
''' are no points or Xk is outside the range. Example: X {0,2}, Y {1,5}, Xk=1 gives 1+4*1/2=3.
''' </summary>
Function GetMidY(Xk As Double) As Double

    If Xi Is Nothing Then
        GetMidY = 0
        Exit Function
    End If

    ' Out of range counts as zero, so the area methods add nothing beyond the curve's ends.
    If Xk < Xi(0) - 0.0005 Or Xk > Xi(UBound(Xi)) + 0.0005 Then
        GetMidY = 0
        Exit Function
    End If

    Dim i As Integer

    For i = 0 To UBound(Xi) - 1
        If Xk >= Xi(i) - 0.0005 And Xk <= Xi(i + 1) + 0.0005 Then
            ' Adding 1E-20 keeps a segment of zero width from dividing by zero.
            GetMidY = Yi(i) + (Yi(i + 1) - Yi(i)) * (Xk - Xi(i)) / (Xi(i + 1) - Xi(i) + 1E-20)
            Exit Function
        End If
    Next i

End Function

''' <summary>
''' Midpoint-rule area: the breakpoints from GetMidXi cut the range into pieces, and each piece adds
''' its width times the height at its centre.
''' </summary>
Function GetArea(StartX As Double, EndX As Double) As Double

    Dim tmpXi() As Double, tmpYi As Double
    Dim i As Integer
    Dim MidXi As Double

    tmpXi = GetMidXi(StartX, EndX)

    For i = 0 To UBound(tmpXi) - 1
        MidXi = (tmpXi(i) + tmpXi(i + 1)) / 2
        tmpYi = GetMidY(MidXi)
        GetArea = GetArea + (tmpXi(i + 1) - tmpXi(i)) * tmpYi
    Next i

End Function


''' <summary>
''' Trapezoid areas of only the parts of this curve above zero, clipped to the range, in element 0.
''' Elements 1 and 2 add FA and FB over the same widths, with the same AmplifyK factors.
''' </summary>
Function GetMaxArea(AmplifyK As Fx, ByRef FA As Fx, ByRef FB As Fx, StartX As Double, EndX As Double) As Double()

    Dim i As Integer
    Dim x As Double
    Dim AreaA As Double, AreaB As Double
    Dim tmpK As Double
    Dim Areat As Double, AreaA0 As Double
    Dim tmpStartX As Double, tmpEndX As Double
    Dim Axi As Double, tmpK1 As Double
    Dim tmpArea() As Double

    ' The range is clamped to the curve's own ends, so nothing is counted outside them.
    tmpStartX = System.Math.Max(StartX, Xi(0))
    tmpEndX = System.Math.Min(EndX, Xi(UBound(Xi)))

    ReDim tmpArea(2)

    For i = 0 To UBound(Xi) - 1

        AreaA = System.Math.Max(Xi(i), tmpStartX)
        AreaB = System.Math.Min(Xi(i + 1), tmpEndX)

        Areat = GetMidY(AreaA)
        AreaA0 = GetMidY(AreaB)

        ' Only segments that overlap the clamped range are counted, and only those with an end
        ' above zero.
        If AreaA < AreaB And Not (Areat <= 0 And AreaA0 <= 0) Then

            x = AreaA

            Axi = AreaB

            If Areat > 0 And AreaA0 < 0 Then

                ' If the segment goes from positive to negative, it is cut at the zero crossing.
                ' Example: ends 2 and -2 over [0,1] cross at 0.5, giving 0.5*(2+0)/2=0.5.
                Axi = AreaA + (Areat / (Areat - AreaA0 + 1E-20)) * (AreaB - AreaA)

                AreaA0 = 0

            ElseIf Areat < 0 And AreaA0 > 0 Then

                ' If it goes from negative to positive, the start moves forward to the crossing
                ' and the start height becomes zero.
                x = AreaA + System.Math.Abs(Areat / (Areat - AreaA0 + 1E-20)) * (AreaB - AreaA)

                Areat = 0

            End If

            tmpK = 1

            tmpK1 = 1

            ' Without AmplifyK both factors stay 1; with it, the factors are read at the clipped
            ' ends x and Axi.
            If Not AmplifyK Is Nothing Then

                tmpK = AmplifyK.GetMidY(x)

                tmpK1 = AmplifyK.GetMidY(Axi)

            End If

            Areat = Areat * tmpK

            AreaA0 = AreaA0 * tmpK1

            tmpArea(0) = tmpArea(0) + (Axi - x) * (Areat + AreaA0) / 2

            If Not FA Is Nothing Then

                ' FA is read at the segment ends AreaA and AreaB, not at the clipped ends, but it
                ' uses the clipped width.
                Areat = FA.GetMidY(AreaA) * tmpK

                AreaA0 = FA.GetMidY(AreaB) * tmpK1

                tmpArea(1) = tmpArea(1) + (Axi - x) * (Areat + AreaA0) / 2

            End If

            If Not FB Is Nothing Then

                Areat = FB.GetMidY(AreaA) * tmpK

                AreaA0 = FB.GetMidY(AreaB) * tmpK1

                tmpArea(2) = tmpArea(2) + (Axi - x) * (Areat + AreaA0) / 2

            End If

        End If

    Next i

    GetMaxArea = tmpArea

End Function

''' <summary>
''' Counterpart of GetMaxArea for the parts below zero, so element 0 comes out zero or negative.
''' </summary>
Function GetMinArea(AmplifyK As Fx, ByRef FA As Fx, ByRef FB As Fx, StartX As Double, EndX As Double) As Double()

    Dim i As Integer
    Dim x As Double
    Dim AreaA As Double, AreaB As Double
    Dim tmpK As Double
    Dim Areat As Double, AreaA0 As Double
    Dim tmpStartX As Double, tmpEndX As Double
    Dim Axi As Double, tmpK1 As Double
    Dim tmpArea() As Double

    tmpStartX = System.Math.Max(StartX, Xi(0))

    tmpEndX = System.Math.Min(EndX, Xi(UBound(Xi)))

    ReDim tmpArea(2)

    For i = 0 To UBound(Xi) - 1

        AreaA = System.Math.Max(Xi(i), tmpStartX)

        AreaB = System.Math.Min(Xi(i + 1), tmpEndX)

        Areat = GetMidY(AreaA)

        AreaA0 = GetMidY(AreaB)

        If AreaA < AreaB And Not (Areat >= 0 And AreaA0 >= 0) Then

            x = AreaA

            Axi = AreaB

            ' Positive to negative: the start moves to the crossing. Negative to positive: the end
            ' moves back to it.
            If Areat > 0 And AreaA0 < 0 Then

                x = AreaA + Areat / (Areat - AreaA0 + 1E-20) * (AreaB - AreaA)

                Areat = 0

            ElseIf Areat < 0 And AreaA0 > 0 Then

                Axi = AreaA + System.Math.Abs(Areat / (Areat - AreaA0 + 1E-20)) * (AreaB - AreaA)

                AreaA0 = 0

            End If

            tmpK = 1

            tmpK1 = 1

            ' Here the factors are read at the segment ends AreaA and AreaB, not at the clipped
            ' ends.
            If Not AmplifyK Is Nothing Then

                tmpK = AmplifyK.GetMidY(AreaA)

                tmpK1 = AmplifyK.GetMidY(AreaB)

            End If

            Areat = Areat * tmpK

            AreaA0 = AreaA0 * tmpK1

            tmpArea(0) = tmpArea(0) + (Axi - x) * (Areat + AreaA0) / 2

            If Not FA Is Nothing Then

                Areat = FA.GetMidY(AreaA) * tmpK

                AreaA0 = FA.GetMidY(AreaB) * tmpK1

                tmpArea(1) = tmpArea(1) + (Axi - x) * (Areat + AreaA0) / 2

            End If

            If Not FB Is Nothing Then

                Areat = FB.GetMidY(AreaA) * tmpK

                AreaA0 = FB.GetMidY(AreaB) * tmpK1

                tmpArea(2) = tmpArea(2) + (Axi - x) * (Areat + AreaA0) / 2

            End If

        End If

    Next i

    GetMinArea = tmpArea

End Function
''' <summary>
''' Builds the sorted breakpoints for GetArea: StartX if it is not before the first knot, each knot
''' strictly inside (StartX, EndX), then EndX if it is not past the last knot.
''' </summary>
Public Function GetMidXi(StartX As Double, EndX As Double) As Double()

    Dim i, i0 As Integer

    Dim tmpArray() As Double

    ' Room for one entry per knot; i0 counts the entries filled so far.
    ReDim tmpArray(UBound(Xi))

    If StartX >= Xi(0) Then

        tmpArray(i0) = StartX

        i0 += 1
    End If

    For i = 0 To UBound(Xi)

        If Xi(i) > StartX And Xi(i) < EndX Then

            tmpArray(i0) = Xi(i)

            i0 += 1

        End If

    Next i

    If EndX <= Xi(UBound(Xi)) Then

        tmpArray(i0) = EndX

        i0 += 1

    End If


    ' The array is cut down to the entries filled; it is Nothing when none were.
    If i0 > 0 Then

        ReDim Preserve tmpArray(i0 - 1)

        GetMidXi = tmpArray

    Else

        GetMidXi = Nothing

    End If

End Function
''' <summary>
''' Inverse lookup: the X where the curve reaches Yk, found by interpolating along ascending
''' Yi. It returns 0 when Yk is outside the Y range.
''' </summary>
Function GetMidX(Yk As Double) As Double

    If Yk < Yi(0) Or Yk > Yi(UBound(Yi)) Then

        GetMidX = 0
    Else
        Dim i As Integer

        For i = 0 To UBound(Yi) - 1

            If Yk >= Yi(i) And Yk <= Yi(i + 1) Then

                GetMidX = Xi(i) + (Xi(i + 1) - Xi(i)) * (Yk - Yi(i)) / (Yi(i + 1) - Yi(i) + 1E-20)
                Exit Function

            End If
        Next i
    End If
End Function

''' <summary>
''' Clones only the two arrays; Count, K, Area and Index keep their default values.
''' </summary>
Function Copy() As Fx

    Copy = New Fx

    If Not Xi Is Nothing Then Copy.Xi = Xi.Clone
    If Not Yi Is Nothing Then Copy.Yi = Yi.Clone

End Function

''' <summary>
''' Reads, on file number 2, Index, Count and then Count interleaved X,Y pairs. The layout matches
''' Write, and the method returns quietly if the path is empty or the file is missing.
''' </summary>
Sub Input(FileIndex As String)

    Dim i As Integer

    If FileIndex Is Nothing Then Exit Sub

    If FileIndex = "" Then Exit Sub

    If Not System.IO.File.Exists(FileIndex) Then Exit Sub

    ' From here on, a failing statement is skipped and the next one runs, so a short file leaves
    ' values partly read.
    On Error Resume Next

    FileOpen(2, FileIndex, OpenMode.Binary)
    Seek(2, 1)
    FileGetObject(2, Index)
    FileGetObject(2, Count)

    ' A count of zero or less clears both arrays.
    If Count > 0 Then
        ReDim Xi(Count - 1)
        ReDim Yi(Count - 1)
        For i = 0 To Count - 1
            FileGetObject(2, Xi(i))
            FileGetObject(2, Yi(i))
        Next
    Else
        Erase Xi
        Erase Yi
    End If
    FileClose(2)

End Sub

''' <summary>
''' Writes the layout Input reads, on file number 3; the pairs written are governed by Count, not by
''' the array lengths.
''' </summary>
Sub Write(FileIndex As String)

    Dim i As Integer

    FileOpen(3, FileIndex, OpenMode.Binary)
    FilePutObject(3, Index)
    FilePutObject(3, Count)
    If Count > 0 Then
        For i = 0 To Count - 1
            FilePutObject(3, Xi(i))
            FilePutObject(3, Yi(i))
        Next
    End If
    FileClose(3)

End Sub
End Class
