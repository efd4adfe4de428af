Imports Entity
Imports SystemData

Partial Public Class AddDxf

    ''' <summary>
    ''' Appends one dimension record and then four further records to dxf, each carrying its own
    ''' handle and the layer name. Every value line follows the table string written just before it,
    ''' so adding or dropping a single line shifts every later pair. StPt, EndPt and DimLinePt must
    ''' each have at least three elements. DefPt is accepted but never written.
    ''' </summary>
    Private Sub WriteDimensionEntity(ByVal LayerName As String, ByVal PrefixNo As String, ByVal Scale As Double, _
     ByVal StPt() As Double, ByVal DefPt() As Double, ByVal EndPt() As Double, ByVal DimLinePt() As Double, _
      ByRef dxf As List(Of String))
        ' When table flag 32 is set, the method returns before appending anything, so dxf is left
        ' exactly as it was passed in.
        If Resources.StringTable.GetFlag(32) Then Exit Sub
        dxf.Add(Resources.StringTable.GetString(1802)) '//TipoEntidad
        dxf.Add(Resources.StringTable.GetString(1808)) '//Dimension
        dxf.Add(Resources.StringTable.GetString(1822)) '//Handle
        ' Each handle is the counter plus a fixed offset, converted by Hex to uppercase digits
        ' with no prefix. For example, with _handleCounter = 25 this line writes "1A", and the
        ' later records in this method write "1B", "1C", "1D" and "1E".
        dxf.Add(Hex(_handleCounter + 1)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(1828))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(1838))
        dxf.Add(Resources.StringTable.GetString(1848))
        dxf.Add(Resources.StringTable.GetString(1872))
        dxf.Add(Resources.StringTable.GetString(1878))
        dxf.Add(Resources.StringTable.GetString(1890))
        ' Taken from the drawing settings rather than from a parameter, so every dimension written
        ' for one drawing gets the same style entry.
        dxf.Add(DrawingData.SetDWG.TextIndex) 'Dimension style(DIMTXSTY) code 3
        dxf.Add(Resources.StringTable.GetString(1898))
        dxf.Add(Resources.StringTable.GetString(1908))
        dxf.Add(Resources.StringTable.GetString(1930)) 'x 10
        ' CStr formats the Double in the invariant culture that New and AddList set, so 1.5 is
        ' written as "1.5" whatever the machine's settings.
        dxf.Add(CStr(StPt(0)))
        dxf.Add(Resources.StringTable.GetString(1938)) 'y 20
        dxf.Add(CStr(StPt(1))) 'y
        dxf.Add(Resources.StringTable.GetString(1946)) 'z 30
        dxf.Add(CStr(StPt(2))) 'z
        dxf.Add(Resources.StringTable.GetString(1954))
        ' The text height comes from the drawing settings, so every dimension in the drawing
        ' shares it regardless of the Scale argument.
        dxf.Add(CStr(DrawingData.SetDWG.DimTextH))
        dxf.Add(Resources.StringTable.GetString(1962))
        dxf.Add(Resources.StringTable.GetString(1970))
        dxf.Add(Resources.StringTable.GetString(1976))
        ' Scale is written exactly as passed, with the same number formatting as the coordinates.
        dxf.Add(CStr(Scale))
        dxf.Add(Resources.StringTable.GetString(1984))
        dxf.Add(Resources.StringTable.GetString(1992))
        dxf.Add(Resources.StringTable.GetString(1998))
        dxf.Add(Resources.StringTable.GetString(2006))
        dxf.Add(Resources.StringTable.GetString(2012))
        ' PrefixNo is written verbatim, so an empty string produces an empty value line at this
        ' position rather than being skipped.
        dxf.Add(PrefixNo)
        dxf.Add(Resources.StringTable.GetString(2018))
        dxf.Add(Resources.StringTable.GetString(2024))
        dxf.Add(Resources.StringTable.GetString(2034))
        dxf.Add(Resources.StringTable.GetString(2042))
        dxf.Add(Resources.StringTable.GetString(2048))
        dxf.Add(Resources.StringTable.GetString(2056))
        dxf.Add(Resources.StringTable.GetString(2062))
        dxf.Add(Resources.StringTable.GetString(2068))
        dxf.Add(Resources.StringTable.GetString(2082))

        ' The second record begins here. Handles in this method run from counter+1 to counter+5 in
        ' the order the records are written.
        dxf.Add(Hex(_handleCounter + 2)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2088))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(2098))
        dxf.Add(Resources.StringTable.GetString(2108))
        dxf.Add(Resources.StringTable.GetString(2132))
        dxf.Add(Resources.StringTable.GetString(2138))
        dxf.Add(Resources.StringTable.GetString(2160))
        dxf.Add(Resources.StringTable.GetString(2168))
        dxf.Add(Resources.StringTable.GetString(2174))
        dxf.Add(Resources.StringTable.GetString(2184))
        dxf.Add(Resources.StringTable.GetString(2206))
        ' EndPt is written in this record and written again in the next record, so each of the two
        ' records gets its own copy of the same coordinates.
        dxf.Add(CStr(EndPt(0)))
        dxf.Add(Resources.StringTable.GetString(2214))
        dxf.Add(CStr(EndPt(1)))
        dxf.Add(Resources.StringTable.GetString(2222))
        dxf.Add(CStr(EndPt(2)))
        dxf.Add(Resources.StringTable.GetString(2230))
        dxf.Add(Resources.StringTable.GetString(2236))
        dxf.Add(Resources.StringTable.GetString(2250))
        dxf.Add(Hex(_handleCounter + 3)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2256))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(2266))
        dxf.Add(Resources.StringTable.GetString(2276))
        dxf.Add(Resources.StringTable.GetString(2300))
        dxf.Add(Resources.StringTable.GetString(2306))
        dxf.Add(Resources.StringTable.GetString(2328))
        dxf.Add(Resources.StringTable.GetString(2336))
        dxf.Add(Resources.StringTable.GetString(2342))
        dxf.Add(Resources.StringTable.GetString(2352))
        dxf.Add(Resources.StringTable.GetString(2374))
        dxf.Add(CStr(EndPt(0)))
        dxf.Add(Resources.StringTable.GetString(2382))
        dxf.Add(CStr(EndPt(1)))
        dxf.Add(Resources.StringTable.GetString(2390))
        dxf.Add(CStr(EndPt(2)))
        dxf.Add(Resources.StringTable.GetString(2398))
        dxf.Add(Resources.StringTable.GetString(2404))
        dxf.Add(Resources.StringTable.GetString(2418))
        dxf.Add(Hex(_handleCounter + 4)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2424))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(2434))
        dxf.Add(Resources.StringTable.GetString(2444))
        dxf.Add(Resources.StringTable.GetString(2468))
        dxf.Add(Resources.StringTable.GetString(2474))
        dxf.Add(Resources.StringTable.GetString(2496))
        dxf.Add(Resources.StringTable.GetString(2504))
        dxf.Add(Resources.StringTable.GetString(2510))
        dxf.Add(Resources.StringTable.GetString(2520))
        dxf.Add(Resources.StringTable.GetString(2542))
        ' This is the only record that uses DimLinePt. Its three coordinates follow the same
        ' string-then-value pattern as the other points.
        dxf.Add(CStr(DimLinePt(0)))
        dxf.Add(Resources.StringTable.GetString(2550))
        dxf.Add(CStr(DimLinePt(1)))
        dxf.Add(Resources.StringTable.GetString(2558))
        dxf.Add(CStr(DimLinePt(2)))
        dxf.Add(Resources.StringTable.GetString(2566))
        dxf.Add(Resources.StringTable.GetString(2572))
        dxf.Add(Resources.StringTable.GetString(2588))
        ' The final record carries a handle and the layer name but no coordinates; the method ends
        ' after its last table string.
        dxf.Add(Hex(_handleCounter + 5)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2594))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(2604))
        dxf.Add(Resources.StringTable.GetString(2614))
        dxf.Add(Resources.StringTable.GetString(2638))
        dxf.Add(Resources.StringTable.GetString(2644))
        dxf.Add(Resources.StringTable.GetString(2650))
        dxf.Add(Resources.StringTable.GetString(2660))
    End Sub

    ''' <summary>
    ''' Appends two handled records built from six points: the first record from Pt and the second
    ''' from Pt2. It then advances the counter past the two handles it used. dxf is passed ByVal,
    ''' but List is a reference type, so the appended lines still reach the caller's list.
    ''' </summary>
    Private Sub WriteSolidEntity(ByVal LayerName As String, _
        ByVal Pt() As Entity.Point, ByVal Pt2() As Entity.Point, ByVal dxf As List(Of String))

        ' Runs only when table flag 36 is set. Otherwise it returns with both dxf and
        ' _handleCounter unchanged.
        If Not Resources.StringTable.GetFlag(36) Then Exit Sub

        Dim StPt(2) As Double
        Dim DefPt(2) As Double
        Dim EndPt(2) As Double
        Dim DimLinePtStart(2) As Double
        Dim DimLinePtEnd(2) As Double
        Dim DimLineOffset(2) As Double


        ' Pt and Pt2 must each hold at least three points, and each point's Pt must have indices 0
        ' to 2, or an IndexOutOfRangeException is thrown. The array position decides each point's
        ' role: Pt(0) is the start, Pt(1) the definition point and Pt(2) the end.
        StPt = Pt(0).Pt
        DefPt = Pt(1).Pt
        EndPt = Pt(2).Pt
        DimLinePtStart = Pt2(0).Pt
        DimLinePtEnd = Pt2(1).Pt
        DimLineOffset = Pt2(2).Pt

        dxf.Add(Resources.StringTable.GetString(2688)) '//TipoEntidad
        dxf.Add(Resources.StringTable.GetString(2694)) '//Dimension
        dxf.Add(Resources.StringTable.GetString(2708)) '//Handle
        dxf.Add(Hex(_handleCounter + 1)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2714))
        dxf.Add(LayerName) 'Primary Layer Name code 8
        dxf.Add(Resources.StringTable.GetString(2724))
        dxf.Add(Resources.StringTable.GetString(2734))
        dxf.Add(Resources.StringTable.GetString(2758))
        dxf.Add(Resources.StringTable.GetString(2764))
        dxf.Add(Resources.StringTable.GetString(2786))
        dxf.Add(Resources.StringTable.GetString(2794))
        dxf.Add(Resources.StringTable.GetString(2800))
        dxf.Add(Resources.StringTable.GetString(2810))
        dxf.Add(Resources.StringTable.GetString(2832))
        ' The first record writes DefPt, then EndPt, then StPt twice, so the start point fills two
        ' consecutive coordinate groups.
        dxf.Add(CStr(DefPt(0)))
        dxf.Add(Resources.StringTable.GetString(2840))
        dxf.Add(CStr(DefPt(1))) 'y
        dxf.Add(Resources.StringTable.GetString(2848))
        dxf.Add(CStr(DefPt(2))) 'z
        dxf.Add(Resources.StringTable.GetString(2856))
        dxf.Add(CStr(EndPt(0)))
        dxf.Add(Resources.StringTable.GetString(2864))
        dxf.Add(CStr(EndPt(1))) 'y
        dxf.Add(Resources.StringTable.GetString(2872))
        dxf.Add(CStr(EndPt(2))) 'z
        dxf.Add(Resources.StringTable.GetString(2880))
        dxf.Add(CStr(StPt(0)))
        dxf.Add(Resources.StringTable.GetString(2888))
        dxf.Add(CStr(StPt(1))) 'y
        dxf.Add(Resources.StringTable.GetString(2896))
        dxf.Add(CStr(StPt(2))) 'z
        dxf.Add(Resources.StringTable.GetString(2904))
        dxf.Add(CStr(StPt(0)))
        dxf.Add(Resources.StringTable.GetString(2912))
        dxf.Add(CStr(StPt(1))) 'y
        dxf.Add(Resources.StringTable.GetString(2920))
        dxf.Add(CStr(StPt(2))) 'z
        dxf.Add(Resources.StringTable.GetString(2928))
        dxf.Add(Resources.StringTable.GetString(2934))
        dxf.Add(Resources.StringTable.GetString(2948))
        ' The second record uses handle counter+2. Unlike the first record, it writes table
        ' strings where the first record writes the layer name.
        dxf.Add(Hex(_handleCounter + 2)) 'Entity Handle 'code 5
        dxf.Add(Resources.StringTable.GetString(2954))
        dxf.Add(Resources.StringTable.GetString(2964))
        dxf.Add(Resources.StringTable.GetString(2974))
        dxf.Add(Resources.StringTable.GetString(2984))
        dxf.Add(Resources.StringTable.GetString(3008))
        dxf.Add(Resources.StringTable.GetString(3014))
        dxf.Add(Resources.StringTable.GetString(3036))
        dxf.Add(Resources.StringTable.GetString(3044))
        dxf.Add(Resources.StringTable.GetString(3050))
        dxf.Add(Resources.StringTable.GetString(3060))
        dxf.Add(Resources.StringTable.GetString(3082))
        ' This record writes the points in the order DimLinePtEnd, DimLineOffset, then
        ' DimLinePtStart twice, mirroring the first record's doubled final point.
        dxf.Add(CStr(DimLinePtEnd(0)))
        dxf.Add(Resources.StringTable.GetString(3090))
        dxf.Add(CStr(DimLinePtEnd(1))) 'y
        dxf.Add(Resources.StringTable.GetString(3098))
        dxf.Add(CStr(DimLinePtEnd(2))) 'z
        dxf.Add(Resources.StringTable.GetString(3106))
        dxf.Add(CStr(DimLineOffset(0)))
        dxf.Add(Resources.StringTable.GetString(3114))
        dxf.Add(CStr(DimLineOffset(1))) 'y
        dxf.Add(Resources.StringTable.GetString(3122))
        dxf.Add(CStr(DimLineOffset(2))) 'z
        dxf.Add(Resources.StringTable.GetString(3130))
        dxf.Add(CStr(DimLinePtStart(0)))
        dxf.Add(Resources.StringTable.GetString(3138))
        dxf.Add(CStr(DimLinePtStart(1))) 'y
        dxf.Add(Resources.StringTable.GetString(3146))
        dxf.Add(CStr(DimLinePtStart(2))) 'z
        dxf.Add(Resources.StringTable.GetString(3154))
        dxf.Add(CStr(DimLinePtStart(0)))
        dxf.Add(Resources.StringTable.GetString(3162))
        dxf.Add(CStr(DimLinePtStart(1))) 'y
        dxf.Add(Resources.StringTable.GetString(3170))
        dxf.Add(CStr(DimLinePtStart(2))) 'z

        ' Advances the counter by exactly the two handles used. With a counter of 10, the records
        ' get "B" and "C", the counter becomes 12, and the next writer's first handle is "D".
        _handleCounter = _handleCounter + 2

    End Sub

End Class
