Partial Public Class AddDxf
    ''' <summary>
    ''' Walks every hatch and every non-null outline inside it, and appends one HATCH entity per
    ''' outline to F as alternating code and value lines. Each entity takes the next value of the
    ''' class-level _handleCounter. It then writes a block of fixed lines from the string table, the
    ''' pattern name, one boundary built from straight segments between consecutive outline points,
    ''' and a tail chosen by the pattern name. That tail is either a long fixed block when the name
    ''' is SOLID, or one pattern line derived from PatternAngle and PatternScale. Output order
    ''' follows list order exactly, hatches first and outlines second, and nothing already in F is
    ''' changed.
    ''' </summary>
    Public Sub AddHatch(ByVal Hatchs As List(Of Entity.Hatch), ByVal F As List(Of String))
        ' Hatches are handled in list order, and their entities land in F in that same order, so
        ' the position in the output mirrors the position in Hatchs.
        For i As Integer = 0 To Hatchs.Count - 1
            Dim Hat As Entity.Hatch = Hatchs(i)
            ' A null hatch is skipped before any line is written or any handle is used, so it
            ' leaves no trace in F and does not move the counter.
            If Hat Is Nothing Then Continue For
            ' A hatch with no outline list is skipped the same way; an empty list writes nothing
            ' either, because the inner loop runs from 0 to -1.
            If Hat.OutPline Is Nothing Then Continue For
            ' Each outline becomes its own entity, so one hatch with three outlines yields three
            ' entities that share the same PatternName, PatternAngle and PatternScale but get
            ' three different handles.
            For c As Integer = 0 To Hat.OutPline.Count - 1
                ' This check comes before the counter increment, so null outlines consume no
                ' handle and the handles that are written stay consecutive.
                If Hat.OutPline(c) Is Nothing Then Continue For
                ' The counter is raised before use and is never reset here, so handles keep rising
                ' across outlines, hatches and repeated calls; if it starts at 25, the first
                ' entity gets 26.
                _handleCounter += 1
                ' Code 0 followed by the entity name opens a new entity; every line after this
                ' belongs to it until the next 0 line.
                F.Add("0")
                F.Add("HATCH")
                F.Add("5")
                ' Hex gives uppercase digits with no prefix, so a counter of 26 is written as "1A"
                ' and 255 as "FF".
                F.Add(Hex(_handleCounter))
                ' These twenty fixed lines come from the string table by index and carry no data
                ' from Hat; their count and order matter, because the output alternates codes and
                ' values and one extra or missing line would shift every later pair.
                F.Add(Resources.StringTable.GetString(7698))
                F.Add(Resources.StringTable.GetString(7708))
                F.Add(Resources.StringTable.GetString(7716))
                F.Add(Resources.StringTable.GetString(7726))
                F.Add(Resources.StringTable.GetString(7750))
                F.Add(Resources.StringTable.GetString(7756))
                F.Add(Resources.StringTable.GetString(7770))
                F.Add(Resources.StringTable.GetString(7780))
                F.Add(Resources.StringTable.GetString(7802))
                F.Add(Resources.StringTable.GetString(7810))
                F.Add(Resources.StringTable.GetString(7816))
                F.Add(Resources.StringTable.GetString(7824))
                F.Add(Resources.StringTable.GetString(7830))
                F.Add(Resources.StringTable.GetString(7838))
                F.Add(Resources.StringTable.GetString(7844))
                F.Add(Resources.StringTable.GetString(7854))
                F.Add(Resources.StringTable.GetString(7860))
                F.Add(Resources.StringTable.GetString(7870))
                F.Add(Resources.StringTable.GetString(7876))
                F.Add(Resources.StringTable.GetString(7886))
                F.Add(Resources.StringTable.GetString(7892))
                ' The pattern name is written as given and is also the value that picks the branch
                ' further down, so the same text controls both the header and the tail.
                F.Add(Hat.PatternName)
                ' Code 70 is written as 1 when the pattern name is SOLID, and 0 otherwise.
                F.Add("70")
                F.Add(If(Hat.PatternName = "SOLID", "1", "0"))
                ' In the DXF convention, code 71 is the associativity flag, and 0 leaves the hatch
                ' unlinked to any boundary object.
                F.Add("71")
                F.Add("0")
                ' Exactly one boundary path is declared because each outline is emitted as a
                ' separate entity, so the path count never depends on Hat.
                F.Add("91")
                F.Add("  1") '这一行是hatch的边缘的数量
                ' In DXF, a path type flag of 1 marks the path as external; it is fixed for every
                ' outline.
                F.Add("92")
                F.Add("   1")
                ' The edge count is one less than the point count, because each edge joins point
                ' ze to point ze+1; five points give "4". A PtNum of 1 writes "0" and a PtNum of 0
                ' writes "-1", and in both cases no edge lines follow.
                F.Add("93")
                F.Add(CStr(Hat.OutPline(c).PtNum - 1))
                ' With PtNum 5 the loop runs ze = 0 to 3 and pairs points (0,1), (1,2), (2,3) and
                ' (3,4). Pts must hold at least PtNum entries or Pts(ze + 1) fails on the last
                ' pass. The last point is never paired back to the first, so a closed boundary
                ' needs its first point repeated at the end.
                For ze As Integer = 0 To Hat.OutPline(c).PtNum - 2
                    ' In DXF, an edge type of 1 is a straight line segment, and each edge writes
                    ' five code and value pairs, which matches the count given under 93.
                    F.Add("72")
                    F.Add("1")
                    ' The start point writes Pt(0) under code 10 and Pt(1) under code 20, which
                    ' DXF reads as X and Y; no Z value is written for edges.
                    F.Add("10")
                    F.Add(Convert.ToString(Hat.OutPline(c).Pts(ze).Pt(0), System.Globalization.CultureInfo.InvariantCulture))
                    F.Add("20")
                    F.Add(Convert.ToString(Hat.OutPline(c).Pts(ze).Pt(1), System.Globalization.CultureInfo.InvariantCulture))
                    ' The end point is the next point in the outline, so every interior point
                    ' appears twice in the output, once as an end and once as a start. These
                    ' numbers are formatted with the invariant culture's number settings.
                    F.Add("11")
                    F.Add(Convert.ToString(Hat.OutPline(c).Pts(ze + 1).Pt(0), System.Globalization.CultureInfo.InvariantCulture))
                    F.Add("21")
                    F.Add(Convert.ToString(Hat.OutPline(c).Pts(ze + 1).Pt(1), System.Globalization.CultureInfo.InvariantCulture))
                Next
                ' The comparison is against the exact text SOLID, and any other name, including
                ' Nothing, takes the pattern branch.
                If Hat.PatternName = "SOLID" Then
                    ' This long run of fixed string table lines is the whole tail of a SOLID
                    ' entity; nothing in it comes from Hat, so PatternAngle and PatternScale have
                    ' no effect on solid entities. The same rule about keeping the line count and
                    ' order applies here.
                    F.Add(Resources.StringTable.GetString(8026))
                    F.Add(Resources.StringTable.GetString(8034))
                    F.Add(Resources.StringTable.GetString(8040))
                    F.Add(Resources.StringTable.GetString(8048))
                    F.Add(Resources.StringTable.GetString(8054))
                    F.Add(Resources.StringTable.GetString(8062))
                    F.Add(Resources.StringTable.GetString(8068))
                    F.Add(Resources.StringTable.GetString(8076))
                    F.Add(Resources.StringTable.GetString(8082))
                    F.Add(Resources.StringTable.GetString(8090))
                    F.Add(Resources.StringTable.GetString(8102))
                    F.Add(Resources.StringTable.GetString(8110))
                    F.Add(Resources.StringTable.GetString(8116))
                    F.Add(Resources.StringTable.GetString(8124))
                    F.Add(Resources.StringTable.GetString(8132))
                    F.Add(Resources.StringTable.GetString(8140))
                    F.Add(Resources.StringTable.GetString(8148))
                    F.Add(Resources.StringTable.GetString(8156))
                    F.Add(Resources.StringTable.GetString(8162))
                    F.Add(Resources.StringTable.GetString(8170))
                    F.Add(Resources.StringTable.GetString(8176))
                    F.Add(Resources.StringTable.GetString(8184))
                    F.Add(Resources.StringTable.GetString(8208))
                    F.Add(Resources.StringTable.GetString(8216))
                    F.Add(Resources.StringTable.GetString(8244))
                    F.Add(Resources.StringTable.GetString(8252))
                    F.Add(Resources.StringTable.GetString(8258))
                    F.Add(Resources.StringTable.GetString(8266))
                    F.Add(Resources.StringTable.GetString(8280))
                    F.Add(Resources.StringTable.GetString(8288))
                    F.Add(Resources.StringTable.GetString(8304))
                    F.Add(Resources.StringTable.GetString(8312))
                    F.Add(Resources.StringTable.GetString(8322))
                    F.Add(Resources.StringTable.GetString(8330))
                    F.Add(Resources.StringTable.GetString(8336))
                    F.Add(Resources.StringTable.GetString(8344))
                    F.Add(Resources.StringTable.GetString(8350))
                    F.Add(Resources.StringTable.GetString(8358))
                    F.Add(Resources.StringTable.GetString(8384))
                    F.Add(Resources.StringTable.GetString(8392))
                    F.Add(Resources.StringTable.GetString(8418))
                    F.Add(Resources.StringTable.GetString(8426))
                    F.Add(Resources.StringTable.GetString(8432))
                    F.Add(Resources.StringTable.GetString(8440))
                    F.Add(Resources.StringTable.GetString(8456))
                    F.Add(Resources.StringTable.GetString(8464))
                    F.Add(Resources.StringTable.GetString(8482))
                    F.Add(Resources.StringTable.GetString(8490))
                    F.Add(Resources.StringTable.GetString(8508))
                    F.Add(Resources.StringTable.GetString(8516))
                    F.Add(Resources.StringTable.GetString(8534))
                    F.Add(Resources.StringTable.GetString(8542))
                    F.Add(Resources.StringTable.GetString(8564))
                    F.Add(Resources.StringTable.GetString(8572))
                    F.Add(Resources.StringTable.GetString(8598))
                    F.Add(Resources.StringTable.GetString(8606))
                    F.Add(Resources.StringTable.GetString(8632))
                    F.Add(Resources.StringTable.GetString(8640))
                    F.Add(Resources.StringTable.GetString(8646))
                    F.Add(Resources.StringTable.GetString(8654))
                    F.Add(Resources.StringTable.GetString(8670))
                    F.Add(Resources.StringTable.GetString(8678))
                    F.Add(Resources.StringTable.GetString(8696))
                    F.Add(Resources.StringTable.GetString(8704))
                    F.Add(Resources.StringTable.GetString(8722))
                    F.Add(Resources.StringTable.GetString(8730))
                    F.Add(Resources.StringTable.GetString(8736))
                    F.Add(Resources.StringTable.GetString(8744))
                    F.Add(Resources.StringTable.GetString(8758))
                    F.Add(Resources.StringTable.GetString(8766))
                    F.Add(Resources.StringTable.GetString(8792))
                    F.Add(Resources.StringTable.GetString(8800))
                    F.Add(Resources.StringTable.GetString(8828))
                    F.Add(Resources.StringTable.GetString(8836))
                    F.Add(Resources.StringTable.GetString(8842))
                    F.Add(Resources.StringTable.GetString(8850))
                    F.Add(Resources.StringTable.GetString(8866))
                    F.Add(Resources.StringTable.GetString(8874))
                    F.Add(Resources.StringTable.GetString(8892))
                    F.Add(Resources.StringTable.GetString(8900))
                    F.Add(Resources.StringTable.GetString(8918))
                    F.Add(Resources.StringTable.GetString(8926))
                    F.Add(Resources.StringTable.GetString(8946))
                    F.Add(Resources.StringTable.GetString(8954))
                    F.Add(Resources.StringTable.GetString(8972))
                    F.Add(Resources.StringTable.GetString(8980))
                    F.Add(Resources.StringTable.GetString(9006))
                    F.Add(Resources.StringTable.GetString(9014))
                    F.Add(Resources.StringTable.GetString(9040))
                    F.Add(Resources.StringTable.GetString(9048))
                    F.Add(Resources.StringTable.GetString(9054))
                    F.Add(Resources.StringTable.GetString(9062))
                    F.Add(Resources.StringTable.GetString(9078))
                    F.Add(Resources.StringTable.GetString(9086))
                    F.Add(Resources.StringTable.GetString(9104))
                    F.Add(Resources.StringTable.GetString(9112))
                    F.Add(Resources.StringTable.GetString(9130))
                    F.Add(Resources.StringTable.GetString(9138))
                    F.Add(Resources.StringTable.GetString(9144))
                    F.Add(Resources.StringTable.GetString(9152))
                    F.Add(Resources.StringTable.GetString(9166))
                    F.Add(Resources.StringTable.GetString(9174))
                    F.Add(Resources.StringTable.GetString(9200))
                    F.Add(Resources.StringTable.GetString(9208))
                    F.Add(Resources.StringTable.GetString(9234))
                    F.Add(Resources.StringTable.GetString(9242))
                    F.Add(Resources.StringTable.GetString(9248))
                    F.Add(Resources.StringTable.GetString(9256))
                    F.Add(Resources.StringTable.GetString(9272))
                    F.Add(Resources.StringTable.GetString(9280))
                    F.Add(Resources.StringTable.GetString(9298))
                    F.Add(Resources.StringTable.GetString(9306))
                    F.Add(Resources.StringTable.GetString(9314))
                    F.Add(Resources.StringTable.GetString(9322))
                    F.Add(Resources.StringTable.GetString(9336))
                    F.Add(Resources.StringTable.GetString(9344))
                    F.Add(Resources.StringTable.GetString(9358))
                    F.Add(Resources.StringTable.GetString(9366))
                    F.Add(Resources.StringTable.GetString(9392))
                    F.Add(Resources.StringTable.GetString(9400))
                    F.Add(Resources.StringTable.GetString(9426))
                    F.Add(Resources.StringTable.GetString(9434))
                    F.Add(Resources.StringTable.GetString(9440))
                    F.Add(Resources.StringTable.GetString(9448))
                    F.Add(Resources.StringTable.GetString(9462))
                    F.Add(Resources.StringTable.GetString(9470))
                    F.Add(Resources.StringTable.GetString(9486))
                    F.Add(Resources.StringTable.GetString(9494))
                    F.Add(Resources.StringTable.GetString(9504))
                    F.Add(Resources.StringTable.GetString(9512))
                    F.Add(Resources.StringTable.GetString(9526))
                    F.Add(Resources.StringTable.GetString(9534))
                    F.Add(Resources.StringTable.GetString(9548))
                    F.Add(Resources.StringTable.GetString(9556))
                    F.Add(Resources.StringTable.GetString(9582))
                    F.Add(Resources.StringTable.GetString(9590))
                    F.Add(Resources.StringTable.GetString(9616))
                    F.Add(Resources.StringTable.GetString(9624))
                    F.Add(Resources.StringTable.GetString(9630))
                    F.Add(Resources.StringTable.GetString(9638))
                    F.Add(Resources.StringTable.GetString(9654))
                    F.Add(Resources.StringTable.GetString(9662))
                    F.Add(Resources.StringTable.GetString(9680))
                    F.Add(Resources.StringTable.GetString(9688))
                    F.Add(Resources.StringTable.GetString(9706))
                    F.Add(Resources.StringTable.GetString(9714))
                    F.Add(Resources.StringTable.GetString(9732))
                    F.Add(Resources.StringTable.GetString(9740))
                    F.Add(Resources.StringTable.GetString(9760))
                    F.Add(Resources.StringTable.GetString(9768))
                    F.Add(Resources.StringTable.GetString(9794))
                    F.Add(Resources.StringTable.GetString(9802))
                    F.Add(Resources.StringTable.GetString(9828))
                    F.Add(Resources.StringTable.GetString(9836))
                    F.Add(Resources.StringTable.GetString(9842))
                    F.Add(Resources.StringTable.GetString(9850))
                    F.Add(Resources.StringTable.GetString(9866))
                    F.Add(Resources.StringTable.GetString(9874))
                    F.Add(Resources.StringTable.GetString(9892))
                    F.Add(Resources.StringTable.GetString(9900))
                    F.Add(Resources.StringTable.GetString(9912))
                    F.Add(Resources.StringTable.GetString(9920))
                    F.Add(Resources.StringTable.GetString(9926))
                    F.Add(Resources.StringTable.GetString(9934))
                    F.Add(Resources.StringTable.GetString(9940))
                    F.Add(Resources.StringTable.GetString(9948))
                    F.Add(Resources.StringTable.GetString(9974))
                    F.Add(Resources.StringTable.GetString(9982))
                    F.Add(Resources.StringTable.GetString(10008))
                    F.Add(Resources.StringTable.GetString(10016))
                    F.Add(Resources.StringTable.GetString(10022))
                    F.Add(Resources.StringTable.GetString(10030))
                    F.Add(Resources.StringTable.GetString(10036))
                    F.Add(Resources.StringTable.GetString(10044))
                    F.Add(Resources.StringTable.GetString(10064))
                    F.Add(Resources.StringTable.GetString(10072))
                    F.Add(Resources.StringTable.GetString(10078))
                    F.Add(Resources.StringTable.GetString(10086))
                    F.Add(Resources.StringTable.GetString(10104))
                    F.Add(Resources.StringTable.GetString(10112))
                    F.Add(Resources.StringTable.GetString(10118))
                    F.Add(Resources.StringTable.GetString(10126))
                    F.Add(Resources.StringTable.GetString(10144))
                    F.Add(Resources.StringTable.GetString(10152))
                    F.Add(Resources.StringTable.GetString(10162))
                    F.Add(Resources.StringTable.GetString(10170))
                    F.Add(Resources.StringTable.GetString(10176))
                    F.Add(Resources.StringTable.GetString(10184))
                    F.Add(Resources.StringTable.GetString(10190))
                    F.Add(Resources.StringTable.GetString(10198))
                    F.Add(Resources.StringTable.GetString(10222))
                    F.Add(Resources.StringTable.GetString(10230))
                    F.Add(Resources.StringTable.GetString(10256))
                    F.Add(Resources.StringTable.GetString(10264))
                    F.Add(Resources.StringTable.GetString(10270))
                    F.Add(Resources.StringTable.GetString(10278))
                    F.Add(Resources.StringTable.GetString(10284))
                    F.Add(Resources.StringTable.GetString(10292))
                    F.Add(Resources.StringTable.GetString(10312))
                    F.Add(Resources.StringTable.GetString(10320))
                    F.Add(Resources.StringTable.GetString(10326))
                    F.Add(Resources.StringTable.GetString(10334))
                    F.Add(Resources.StringTable.GetString(10354))
                    F.Add(Resources.StringTable.GetString(10362))
                    F.Add(Resources.StringTable.GetString(10368))
                    F.Add(Resources.StringTable.GetString(10376))
                    F.Add(Resources.StringTable.GetString(10394))
                    F.Add(Resources.StringTable.GetString(10402))
                    F.Add(Resources.StringTable.GetString(10416))
                    F.Add(Resources.StringTable.GetString(10424))
                    F.Add(Resources.StringTable.GetString(10444))
                    F.Add(Resources.StringTable.GetString(10452))
                    F.Add(Resources.StringTable.GetString(10458))
                    F.Add(Resources.StringTable.GetString(10466))
                    F.Add(Resources.StringTable.GetString(10492))
                    F.Add(Resources.StringTable.GetString(10500))
                    F.Add(Resources.StringTable.GetString(10526))
                    F.Add(Resources.StringTable.GetString(10534))
                    F.Add(Resources.StringTable.GetString(10540))
                    F.Add(Resources.StringTable.GetString(10548))
                    F.Add(Resources.StringTable.GetString(10554))
                    F.Add(Resources.StringTable.GetString(10562))
                    F.Add(Resources.StringTable.GetString(10576))
                    F.Add(Resources.StringTable.GetString(10584))
                    F.Add(Resources.StringTable.GetString(10590))
                    F.Add(Resources.StringTable.GetString(10598))
                    F.Add(Resources.StringTable.GetString(10616))
                    F.Add(Resources.StringTable.GetString(10624))
                    F.Add(Resources.StringTable.GetString(10630))
                    F.Add(Resources.StringTable.GetString(10638))
                    F.Add(Resources.StringTable.GetString(10656))
                    F.Add(Resources.StringTable.GetString(10664))
                    F.Add(Resources.StringTable.GetString(10678))
                    F.Add(Resources.StringTable.GetString(10686))
                    F.Add(Resources.StringTable.GetString(10706))
                    F.Add(Resources.StringTable.GetString(10714))
                    F.Add(Resources.StringTable.GetString(10720))
                    F.Add(Resources.StringTable.GetString(10728))
                    F.Add(Resources.StringTable.GetString(10754))
                    F.Add(Resources.StringTable.GetString(10762))
                    F.Add(Resources.StringTable.GetString(10788))
                    F.Add(Resources.StringTable.GetString(10796))
                    F.Add(Resources.StringTable.GetString(10802))
                    F.Add(Resources.StringTable.GetString(10810))
                    F.Add(Resources.StringTable.GetString(10816))
                    F.Add(Resources.StringTable.GetString(10824))
                    F.Add(Resources.StringTable.GetString(10840))
                    F.Add(Resources.StringTable.GetString(10848))
                    F.Add(Resources.StringTable.GetString(10854))
                    F.Add(Resources.StringTable.GetString(10862))
                    F.Add(Resources.StringTable.GetString(10882))
                    F.Add(Resources.StringTable.GetString(10890))
                    F.Add(Resources.StringTable.GetString(10896))
                    F.Add(Resources.StringTable.GetString(10904))
                    F.Add(Resources.StringTable.GetString(10922))
                    F.Add(Resources.StringTable.GetString(10930))
                    F.Add(Resources.StringTable.GetString(10936))
                    F.Add(Resources.StringTable.GetString(10944))
                    F.Add(Resources.StringTable.GetString(10970))
                    F.Add(Resources.StringTable.GetString(10978))
                    F.Add(Resources.StringTable.GetString(11004))
                    F.Add(Resources.StringTable.GetString(11016))
                    F.Add(Resources.StringTable.GetString(11028))
                    F.Add(Resources.StringTable.GetString(11040))
                    F.Add(Resources.StringTable.GetString(11046))
                    F.Add(Resources.StringTable.GetString(11058))
                    F.Add(Resources.StringTable.GetString(11064))
                    F.Add(Resources.StringTable.GetString(11076))
                Else
                    ' The pattern tail opens with nine fixed lines, and the odd count means the
                    ' last one acts as the code whose value is the angle written next.
                    F.Add(Resources.StringTable.GetString(11082))
                    F.Add(Resources.StringTable.GetString(11090))
                    F.Add(Resources.StringTable.GetString(11096))
                    F.Add(Resources.StringTable.GetString(11106))
                    F.Add(Resources.StringTable.GetString(11114))
                    F.Add(Resources.StringTable.GetString(11122))
                    F.Add(Resources.StringTable.GetString(11128))
                    F.Add(Resources.StringTable.GetString(11136))
                    F.Add(Resources.StringTable.GetString(11142))
                    ' PatternAngle is written unchanged; the same value is reused below, offset by
                    ' 45, as the angle of the pattern line itself.
                    F.Add(Convert.ToString(Hat.PatternAngle, System.Globalization.CultureInfo.InvariantCulture))
                    ' Code 41 carries PatternScale as written, and the scale also multiplies the
                    ' line offset below.
                    F.Add("41")
                    F.Add(Convert.ToString(Hat.PatternScale, System.Globalization.CultureInfo.InvariantCulture))
                    ' In the DXF convention, code 77 is the pattern double flag, and 0 means the
                    ' lines are not crossed with a second set.
                    F.Add("77")
                    F.Add("0")
                    ' Exactly one pattern definition line is declared, so the angle, base point
                    ' and offset that follow describe that single line family.
                    F.Add("78")
                    F.Add("1")
                    ' The line angle is PatternAngle plus 45, so an angle of 0 gives "45" and an
                    ' angle of 30 gives "75".
                    F.Add("53")
                    F.Add(Convert.ToString(45.0 + Hat.PatternAngle, System.Globalization.CultureInfo.InvariantCulture))
                    ' The base point is fixed at the origin for every entity, so pattern placement
                    ' does not follow the outline's position.
                    F.Add("43")    '窗帘布线
                    F.Add("0.0")
                    F.Add("44")    '窗帘布线
                    F.Add("0.0")
                    ' The offset between parallel lines is (-5 × scale, 5 × scale), so a scale of
                    ' 2 gives -10 and 10. At PatternAngle 0 this vector points at 135 degrees,
                    ' square to the 45 degree lines, so they sit 5√2 × scale apart, about 7.07
                    ' when the scale is 1.
                    F.Add("45")    '窗帘布线
                    F.Add(Convert.ToString(-5 * Hat.PatternScale, System.Globalization.CultureInfo.InvariantCulture))
                    F.Add("46")    '窗帘布线
                    F.Add(Convert.ToString(5 * Hat.PatternScale, System.Globalization.CultureInfo.InvariantCulture))
                    ' Eight fixed lines finish the pattern entity, and the next entity, if any,
                    ' starts with the following 0 line.
                    F.Add(Resources.StringTable.GetString(11238))
                    F.Add(Resources.StringTable.GetString(11246))
                    F.Add(Resources.StringTable.GetString(11252))
                    F.Add(Resources.StringTable.GetString(11260))
                    F.Add(Resources.StringTable.GetString(11266))
                    F.Add(Resources.StringTable.GetString(11274))
                    F.Add(Resources.StringTable.GetString(11280))
                    F.Add(Resources.StringTable.GetString(11288))
                End If
            Next
        Next
    End Sub

End Class
