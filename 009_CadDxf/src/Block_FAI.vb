Imports System.Globalization

Public Class Block_FAI
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Appends the marker's records to F as strings, reading only the marker height from Ctr. It
    ''' uses handles Hex(N0) through Hex(N0 + 6), so a following entity written with the same
    ''' counter needs N0 + 7 or higher. Every owner entry is Hex(M0).
    ''' </summary>
    Public Shared Sub BuildFaiTable(Ctr As SystemData.Datas, FID As String, N0 As Integer, M0 As Integer, F As List(Of String))

        ' h is the marker height that scales every offset below. c is FID without its first
        ' character.
        Dim h As Double
        Dim c As String

        Dim l As Double
        Dim t As Double

        ' l and t are the fixed X and Y origin of the symbol, so all coordinates are offsets from
        ' (1, 0).
        l = 1
        t = 0

        With Ctr
            h = .SetDWG.FaiHeight
            ' Heights below 1.5 are replaced by 2. For example, 1.2 becomes 2, while 1.5 stays
            ' 1.5.
            If h < 1.5 Then
                h = 2
            End If

            ' Right with length Len(FID) - 1 drops the first character, so "A12" gives "12". An
            ' empty or Nothing FID makes the length -1, and Right then throws an
            ' ArgumentException.
            c = Right(FID, Len(FID) - 1)

            F.Add("70")
            F.Add("90")
            F.Add("43")
            ' Hex gives upper-case hexadecimal with no prefix, so N0 = 255 is written as "FF".
            F.Add(Hex(N0))
            F.Add("67")
            F.Add(Hex(M0))
            F.Add("5")
            F.Add("330")
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("91")
            F.Add("8")
            ' The full FID is used as the layer name, not the shortened c.
            F.Add(FID)
            F.Add("62")
            F.Add("256")
            F.Add("48")
            F.Add("370")
            F.Add("50")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("91")
            F.Add("8")
            F.Add(FID)
            F.Add("90")
            F.Add("")
            F.Add("0")
            F.Add("LWPOLYLINE")
            F.Add("5")
            F.Add(Hex(N0 + 1))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
            F.Add("10")
            ' Double values added to the list of strings are converted with the invariant
            ' culture, so the decimal separator is always a point.
            F.Add(l.ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            ' With h = 2, this Y is 1, the symbol's mid height, and the width on the next line is
            ' 0.6.
            F.Add((t + h / 2).ToString(CultureInfo.InvariantCulture))
            F.Add("30")
            F.Add("0")
            F.Add("40")
            F.Add((0.3 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("42")
            F.Add("0")
            F.Add("5")
            F.Add(Hex(N0 + 2))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
            F.Add("10")
            ' This is the left vertical stroke at X = l - 0.08h, running from t to t + h. With h =
            ' 2 it is X = 0.84 from Y = 0 to Y = 2.
            F.Add((l - 0.08 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add(t)
            F.Add("40")
            F.Add("0")
            F.Add("10")
            F.Add((l - 0.08 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add((t + h).ToString(CultureInfo.InvariantCulture))
            F.Add("40")
            F.Add("0")
            F.Add("42")
            F.Add("0")
            F.Add("5")
            F.Add(Hex(N0 + 3))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
            F.Add("10")
            ' This is the mirror of the left stroke. With h = 2 it sits at X = 1.16.
            F.Add((l + 0.08 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add(t)
            F.Add("40")
            F.Add("0")
            F.Add("10")
            F.Add((l + 0.08 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add((t + h).ToString(CultureInfo.InvariantCulture))
            F.Add("40")
            F.Add("0")
            F.Add("42")
            F.Add("0")
            F.Add("5")
            F.Add(Hex(N0 + 4))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
            F.Add("10")
            ' This is a horizontal base line from l - 0.2h to l + 0.2h at Y = t, which is X 0.6 to
            ' 1.4 when h = 2.
            F.Add((l - 0.2 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add(t)
            F.Add("40")
            F.Add("0")
            F.Add("10")
            F.Add((l + 0.2 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add(t)
            F.Add("40")
            F.Add("0")
            F.Add("42")
            F.Add("0")
            F.Add("5")
            F.Add(Hex(N0 + 5))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("70")
            F.Add("90")
            F.Add("10")
            ' These values are absolute, not offset by l or t. With h = 2 they are 1.6 and then 2.
            F.Add((0.8 * h).ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            F.Add(0)
            F.Add("40")
            F.Add("0")
            F.Add("10")
            F.Add(h.ToString(CultureInfo.InvariantCulture))
            F.Add("20")
            ' The shortened identifier c is written where the other records place a Y value.
            F.Add(c)
            F.Add("1")
            F.Add("40")
            F.Add("0")
            F.Add("42")
            F.Add("1")
            F.Add("0")
            F.Add("LWPOLYLINE")
            F.Add("100")
            F.Add("5")
            ' N0 + 6 is the last handle this method uses.
            F.Add(Hex(N0 + 6))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("43")
            F.Add("48")

        End With

    End Sub
    ''' <summary>
    ''' Writes a shorter set of records that carries the full FID as text. It uses handles Hex(N0)
    ''' through Hex(N0 + 2) and owner Hex(M0).
    ''' </summary>
    Public Shared Sub GetFAI(Ctr As SystemData.Datas, FID As String, N0 As Integer, M0 As Integer, F As List(Of String))
        With Ctr

            F.Add("70")
            F.Add("90")
            F.Add("43")
            F.Add(Hex(N0))
            F.Add("67")
            F.Add(Hex(M0))
            F.Add("5")
            F.Add("330")
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("91")
            F.Add("8")
            F.Add(FID)
            F.Add("62")
            F.Add("256")
            F.Add("48")
            F.Add("370")
            F.Add("50")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("91")
            F.Add("8")
            F.Add(FID)
            F.Add("90")
            F.Add("")
            F.Add("0")
            F.Add("LWPOLYLINE")
            F.Add("5")
            F.Add(Hex(N0 + 1))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
            F.Add("10")
            F.Add("0")
            F.Add("20")
            F.Add("0")
            F.Add("30")
            F.Add("0")
            F.Add("40")
            ' FaiHeight is written as it is stored, without the 1.5 minimum that BuildFaiTable
            ' applies.
            F.Add(Convert.ToString(.SetDWG.FaiHeight, CultureInfo.InvariantCulture))
            F.Add("1")
            ' Unlike c in BuildFaiTable, the whole FID is written here, first character included.
            F.Add(FID)
            F.Add("30")
            F.Add("0")
            F.Add("42")
            F.Add("0")
            F.Add("50")
            F.Add("0")
            F.Add("0")
            F.Add("LWPOLYLINE")
            F.Add("5")
            ' N0 + 2 is the last handle this method uses.
            F.Add(Hex(N0 + 2))
            F.Add("330")
            F.Add(Hex(M0))
            F.Add("100")
            F.Add("AcDbEntity")
            F.Add("100")
            F.Add("AcDbPolyline")
            F.Add("90")
            F.Add("70")
        End With

    End Sub

End Class
