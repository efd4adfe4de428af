Imports Resources.StringTable

''' <summary>
''' Only Shared methods and no fields, so callers use TableDim.GetTableDim directly without making
''' an instance. All output goes into the list the caller passes in, and nothing is kept between
''' calls.
''' </summary>
Public Class TableDim

    ''' <summary>
    ''' Appends the whole table to F in one pass. First comes a run of fixed table strings, then
    ''' five groups that each mix fixed strings with values read from CTR, then more fixed entries,
    ''' an optional arrow-block part and sixteen GetD_FAI entries. Nothing is returned and F is
    ''' never cleared, so anything already in F stays ahead of this output. CTR and CTR.SetDWG are
    ''' only read, never changed. If F is Nothing, the first Add throws a NullReferenceException.
    ''' </summary>
    Public Shared Sub GetTableDim(ByVal CTR As SystemData.Datas, ByVal F As List(Of String))
        ' Everything below depends on IsReady(124) returning True. When it returns False, the
        ' method adds nothing and F is left exactly as it was passed in.
        If IsReady(124) Then

            ' Fixed strings from the string table, up to the first ArrowSize value. None of them
            ' depends on CTR, so this part is the same on every call. Each Add becomes the next
            ' entry, so a line's position in this method is its position in F.
            F.Add(GetString(38968))
            F.Add(GetString(38974))
            F.Add(GetString(38988))
            F.Add(GetString(38994))
            F.Add(GetString(39006))
            F.Add(GetString(39012))
            F.Add(GetString(39018))
            F.Add(GetString(39028))
            F.Add(GetString(39034))
            F.Add(GetString(39044))
            F.Add(GetString(39078))
            F.Add(GetString(39086))
            F.Add(GetString(39092))
            F.Add(GetString(39098))
            F.Add(GetString(39114))
            F.Add(GetString(39120))
            F.Add(GetString(39134))
            F.Add(GetString(39140))
            F.Add(GetString(39150))
            F.Add(GetString(39156))
            F.Add(GetString(39162))
            F.Add(GetString(39172))
            F.Add(GetString(39178))
            F.Add(GetString(39188))
            F.Add(GetString(39222))
            F.Add(GetString(39230))
            F.Add(GetString(39236))
            F.Add(GetString(39242))
            F.Add(GetString(39258))
            F.Add(GetString(39264))
            F.Add(GetString(39278))
            F.Add(GetString(39284))
            F.Add(GetString(39298))
            F.Add(GetString(39304))
            F.Add(GetString(39310))
            F.Add(GetString(39320))
            F.Add(GetString(39326))
            F.Add(GetString(39336))
            F.Add(GetString(39370))
            F.Add(GetString(39378))
            F.Add(GetString(39384))
            F.Add(GetString(39390))
            F.Add(GetString(39404))
            F.Add(GetString(39410))
            F.Add(GetString(39418))
            F.Add(GetString(39428))
            F.Add(GetString(39434))
            F.Add(GetString(39444))

            ' Still fixed text with no CTR values. The blank lines only split up the source and
            ' add nothing to F.
            F.Add(GetString(39490))
            F.Add(GetString(39500))
            F.Add(GetString(39546))
            F.Add(GetString(39552))
            F.Add(GetString(39564))
            F.Add(GetString(39572))
            F.Add(GetString(39578))
            F.Add(GetString(39584))
            F.Add(GetString(39600))
            F.Add(GetString(39606))
            F.Add(GetString(39620))
            F.Add(GetString(39626))
            F.Add(GetString(39646))
            F.Add(GetString(39652))
            F.Add(GetString(39658))
            F.Add(GetString(39668))

            F.Add(GetString(39674))
            F.Add(GetString(39684))

            F.Add(GetString(39718))
            F.Add(GetString(39726))
            F.Add(GetString(39732))

            F.Add(GetString(39742))

            F.Add(GetString(39780))
            F.Add(GetString(39788))
            F.Add(GetString(39794))
            F.Add(GetString(39800))
            F.Add(GetString(39820))
            F.Add(GetString(39830))
            F.Add(GetString(39838))
            F.Add(GetString(39848))
            F.Add(GetString(39854))
            F.Add(GetString(39864))

            ' Last fixed strings before the first setting. The first CTR value follows the entry
            ' added at 40006.
            F.Add(GetString(39910))
            F.Add(GetString(39920))
            F.Add(GetString(39970))
            F.Add(GetString(39976))
            F.Add(GetString(39992))
            F.Add(GetString(40000))
            F.Add(GetString(40006))
            ' The first group starts taking values from the settings. Each value is added right
            ' after a fixed string, so a value and the string before it must move together.
            ' Moving, adding or dropping one line shifts every later pairing in F.
            F.Add(CStr(CTR.SetDWG.ArrowSize))
            F.Add(GetString(40014))
            ' DimOffset follows its own fixed string. The same ArrowSize-then-DimOffset order
            ' repeats in all five groups.
            F.Add(CStr(CTR.SetDWG.DimOffset))

            F.Add(GetString(40022))
            F.Add(GetString(40030))
            F.Add(GetString(40042))
            ' DimExtend and DimLineOutExtend are two separate settings, written at two places with
            ' a fixed string between them. The pair appears in this order in every group.
            F.Add(CStr(CTR.SetDWG.DimExtend))
            F.Add(GetString(40050))
            F.Add(CStr(CTR.SetDWG.DimLineOutExtend))
            F.Add(GetString(40058))

            F.Add(GetString(40066))
            F.Add(GetString(40072))
            F.Add(GetString(40080))
            F.Add(GetString(40086))
            F.Add(GetString(40094))
            F.Add(GetString(40100))
            F.Add(GetString(40108))
            F.Add(GetString(40114))
            ' DimTextH is written once per group and converted with CStr, like the other numeric
            ' settings here.
            F.Add(CStr(CTR.SetDWG.DimTextH))

            F.Add(GetString(40124))
            F.Add(GetString(40134))
            F.Add(GetString(40144))
            F.Add(GetString(40154))
            F.Add(GetString(40160))
            ' The scale factor is the only value that differs between the five groups. Groups one
            ' and three read PlaneScaleFactor, group two LongScaleFactor, group four
            ' SectionScaleFactor and group five LateralScaleFactor. Every other value in a group
            ' comes from the same CTR fields.
            F.Add(CStr(CTR.PlaneScaleFactor))
            F.Add(GetString(40170))
            ' TextGap closes the run of size values and is followed only by fixed strings until
            ' the colour indices.
            F.Add(CStr(CTR.SetDWG.TextGap))

            F.Add(GetString(40180))
            F.Add(GetString(40190))
            F.Add(GetString(40196))
            F.Add(GetString(40206))
            F.Add(GetString(40212))
            ' DimIndex is added twice, after two different fixed strings, and TextIndex once after
            ' a third. Unlike the numeric settings, these three go into F without CStr.
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(40222))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(40232))
            F.Add(CTR.SetDWG.TextIndex)

            F.Add(GetString(40242))
            ' DecimalNum is written twice, each time after its own fixed string, so both entries
            ' always carry the same precision value.
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(40252))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(40262))
            F.Add(GetString(40272))
            F.Add(GetString(40278))
            F.Add(GetString(40288))
            F.Add(GetString(40296))
            F.Add(GetString(40306))
            F.Add(GetString(40312))
            F.Add(GetString(40322))
            F.Add(GetString(40328))
            F.Add(GetString(40338))
            F.Add(GetString(40344))
            ' Hex turns 194 into the text "C2". This literal is identical in all five groups and
            ' does not depend on CTR.
            F.Add(Hex(194))

            ' Adds four fixed strings only when ArrowBlock is non-empty. VB's string = and <>
            ' treat Nothing as equal to "", so an ArrowBlock that was never set also skips them.
            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(40354))
                F.Add(GetString(40364))
                F.Add(GetString(40372))
                F.Add(GetString(40382))
            End If

            F.Add(GetString(40390))
            F.Add(GetString(40396))
            F.Add(GetString(40416))
            F.Add(GetString(40426))
            ' This test is not nested inside the non-empty check above, so it runs on every call.
            ' It adds twenty fixed strings only when ArrowBlock equals this string-table entry.
            If CTR.SetDWG.ArrowBlock = GetString(40434) Then
                F.Add(GetString(40448))
                F.Add(GetString(40458))
                F.Add(GetString(40490))
                F.Add(GetString(40500))
                F.Add(GetString(40508))
                F.Add(GetString(40518))
                F.Add(GetString(40526))
                F.Add(GetString(40536))
                F.Add(GetString(40544))
                F.Add(GetString(40554))
                F.Add(GetString(40562))
                F.Add(GetString(40572))
                F.Add(GetString(40580))
                F.Add(GetString(40590))
                F.Add(GetString(40598))
                F.Add(GetString(40608))
                F.Add(GetString(40616))
                F.Add(GetString(40626))
                F.Add(GetString(40634))
                F.Add(GetString(40644))
            End If
            ' From here the group goes on with fixed strings whichever branches ran. The two
            ' optional parts only insert entries, they never replace any.
            F.Add(GetString(40650))
            F.Add(GetString(40660))
            F.Add(GetString(40666))
            F.Add(GetString(40676))
            F.Add(GetString(40722))
            F.Add(GetString(40732))
            F.Add(GetString(40782))
            F.Add(GetString(40788))
            F.Add(GetString(40798))
            F.Add(GetString(40806))
            F.Add(GetString(40812))
            ' The second group has the same layout and reads the same SetDWG values as the first.
            ' Changing one setting therefore changes all five groups together.
            F.Add(CStr(CTR.SetDWG.ArrowSize))

            F.Add(GetString(40820))
            F.Add(CStr(CTR.SetDWG.DimOffset))
            F.Add(GetString(40828))
            F.Add(GetString(40836))
            F.Add(GetString(40848))
            F.Add(CStr(CTR.SetDWG.DimExtend))
            F.Add(GetString(40856))
            F.Add(CStr(CTR.SetDWG.DimLineOutExtend))
            F.Add(GetString(40864))
            F.Add(GetString(40872))
            F.Add(GetString(40878))
            F.Add(GetString(40886))
            F.Add(GetString(40892))
            F.Add(GetString(40900))
            F.Add(GetString(40906))
            F.Add(GetString(40914))
            F.Add(GetString(40920))
            F.Add(CStr(CTR.SetDWG.DimTextH))
            F.Add(GetString(40930))
            F.Add(GetString(40940))
            F.Add(GetString(40950))
            F.Add(GetString(40960))
            F.Add(GetString(40966))
            ' LongScaleFactor sits where PlaneScaleFactor was in the first group; this is the only
            ' CTR field that differs.
            F.Add(CStr(CTR.LongScaleFactor))
            F.Add(GetString(40976))
            F.Add(CStr(CTR.SetDWG.TextGap))
            F.Add(GetString(40986))
            F.Add(GetString(40996))
            F.Add(GetString(41002))
            F.Add(GetString(41012))
            F.Add(GetString(41018))

            ' The same two DimIndex entries and one TextIndex entry as in the first group, added
            ' in the same order.
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(41028))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(41038))
            F.Add(CTR.SetDWG.TextIndex)
            F.Add(GetString(41048))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(41058))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(41068))
            F.Add(GetString(41078))
            F.Add(GetString(41084))
            F.Add(GetString(41094))
            F.Add(GetString(41102))
            F.Add(GetString(41112))
            F.Add(GetString(41118))
            F.Add(GetString(41128))
            F.Add(GetString(41134))
            F.Add(GetString(41144))
            F.Add(GetString(41150))
            ' The same Hex(194) text "C2" as in the first group.
            F.Add(Hex(194))

            ' The same four-string block as in the first group, added only for a non-empty
            ' ArrowBlock.
            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(41160))
                F.Add(GetString(41170))
                F.Add(GetString(41178))
                F.Add(GetString(41188))
            End If

            F.Add(GetString(41196))
            F.Add(GetString(41202))
            F.Add(GetString(41222))
            F.Add(GetString(41232))

            ' Twenty fixed strings again, two and then eighteen. They are guarded by an equality
            ' test against this group's own string-table entry and run whether or not ArrowBlock
            ' is empty.
            If CTR.SetDWG.ArrowBlock = GetString(41240) Then
                F.Add(GetString(41254))
                F.Add(GetString(41264))

                F.Add(GetString(41296))
                F.Add(GetString(41306))
                F.Add(GetString(41314))
                F.Add(GetString(41324))
                F.Add(GetString(41332))
                F.Add(GetString(41342))
                F.Add(GetString(41350))
                F.Add(GetString(41360))
                F.Add(GetString(41368))
                F.Add(GetString(41378))
                F.Add(GetString(41386))
                F.Add(GetString(41396))
                F.Add(GetString(41404))
                F.Add(GetString(41414))
                F.Add(GetString(41422))
                F.Add(GetString(41432))
                F.Add(GetString(41440))
                F.Add(GetString(41450))
            End If
            ' The group continues with fixed strings after the optional parts, matching the
            ' position of the same step in the first group.
            F.Add(GetString(41456))
            F.Add(GetString(41466))
            F.Add(GetString(41472))
            F.Add(GetString(41482))

            F.Add(GetString(41528))
            F.Add(GetString(41538))
            F.Add(GetString(41588))
            F.Add(GetString(41594))
            F.Add(GetString(41602))
            F.Add(GetString(41610))
            F.Add(GetString(41616))
            ' The third group starts. Up to the arrow-block strings, its layout matches the first
            ' two.
            F.Add(CStr(CTR.SetDWG.ArrowSize))
            F.Add(GetString(41624))

            F.Add(CStr(CTR.SetDWG.DimOffset))
            F.Add(GetString(41632))
            F.Add(GetString(41640))
            F.Add(GetString(41652))
            F.Add(CStr(CTR.SetDWG.DimExtend))
            F.Add(GetString(41660))
            F.Add(CStr(CTR.SetDWG.DimLineOutExtend))
            F.Add(GetString(41668))
            F.Add(GetString(41676))
            F.Add(GetString(41682))
            F.Add(GetString(41690))
            F.Add(GetString(41696))
            F.Add(GetString(41704))
            F.Add(GetString(41710))
            F.Add(GetString(41718))
            F.Add(GetString(41724))
            F.Add(CStr(CTR.SetDWG.DimTextH))
            F.Add(GetString(41734))
            F.Add(GetString(41744))
            F.Add(GetString(41754))
            F.Add(GetString(41764))
            F.Add(GetString(41770))
            ' This group reads PlaneScaleFactor, the same property as the first group, so both
            ' groups carry the same value at this spot.
            F.Add(CStr(CTR.PlaneScaleFactor))
            F.Add(GetString(41780))
            F.Add(CStr(CTR.SetDWG.TextGap))
            F.Add(GetString(41790))
            F.Add(GetString(41800))
            F.Add(GetString(41806))
            F.Add(GetString(41816))
            F.Add(GetString(41822))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(41832))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(41842))

            F.Add(CTR.SetDWG.TextIndex)
            F.Add(GetString(41852))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(41862))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(41872))
            F.Add(GetString(41882))
            F.Add(GetString(41888))
            F.Add(GetString(41898))
            F.Add(GetString(41906))
            F.Add(GetString(41916))
            F.Add(GetString(41922))
            F.Add(GetString(41932))
            F.Add(GetString(41938))
            F.Add(GetString(41948))
            F.Add(GetString(41954))
            ' The same Hex(194) entry, "C2", as in the other groups.
            F.Add(Hex(194))

            ' Four fixed strings, added only when ArrowBlock is non-empty, in the same place as in
            ' the earlier groups.
            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(41964))
                F.Add(GetString(41974))
                F.Add(GetString(41982))
                F.Add(GetString(41992))
            End If
            F.Add(GetString(42000))
            F.Add(GetString(42006))
            F.Add(GetString(42026))
            F.Add(GetString(42036))
            ' The same kind of equality test as before. It adds twenty fixed strings and is
            ' independent of the non-empty test above.
            If CTR.SetDWG.ArrowBlock = GetString(42044) Then
                F.Add(GetString(42058))
                F.Add(GetString(42068))

                F.Add(GetString(42100))
                F.Add(GetString(42110))
                F.Add(GetString(42118))
                F.Add(GetString(42128))
                F.Add(GetString(42136))
                F.Add(GetString(42146))
                F.Add(GetString(42154))
                F.Add(GetString(42164))
                F.Add(GetString(42172))
                F.Add(GetString(42182))
                F.Add(GetString(42190))
                F.Add(GetString(42200))
                F.Add(GetString(42208))
                F.Add(GetString(42218))
                F.Add(GetString(42226))
                F.Add(GetString(42236))
                F.Add(GetString(42244))
                F.Add(GetString(42254))
            End If
            F.Add(GetString(42260))
            F.Add(GetString(42270))
            F.Add(GetString(42276))
            F.Add(GetString(42286))

            F.Add(GetString(42332))
            F.Add(GetString(42342))
            F.Add(GetString(42392))
            F.Add(GetString(42398))
            F.Add(GetString(42408))
            F.Add(GetString(42416))
            F.Add(GetString(42422))
            ' The fourth group starts. ArrowSize through DimLineOutExtend are read and paired
            ' exactly as in the other groups.
            F.Add(CStr(CTR.SetDWG.ArrowSize))
            F.Add(GetString(42430))
            F.Add(CStr(CTR.SetDWG.DimOffset))
            F.Add(GetString(42438))
            F.Add(GetString(42446))
            F.Add(GetString(42458))
            F.Add(CStr(CTR.SetDWG.DimExtend))
            F.Add(GetString(42466))
            F.Add(CStr(CTR.SetDWG.DimLineOutExtend))

            F.Add(GetString(42474))
            F.Add(GetString(42482))
            F.Add(GetString(42488))
            F.Add(GetString(42496))
            F.Add(GetString(42502))
            F.Add(GetString(42510))

            F.Add(GetString(42516))
            F.Add(GetString(42524))
            F.Add(GetString(42530))
            F.Add(CStr(CTR.SetDWG.DimTextH))
            F.Add(GetString(42540))
            F.Add(GetString(42550))
            F.Add(GetString(42560))
            F.Add(GetString(42570))
            F.Add(GetString(42576))

            ' SectionScaleFactor is used only in this fourth group.
            F.Add(CStr(CTR.SectionScaleFactor))
            F.Add(GetString(42586))
            F.Add(CStr(CTR.SetDWG.TextGap))
            F.Add(GetString(42596))
            F.Add(GetString(42606))
            F.Add(GetString(42612))
            F.Add(GetString(42622))
            F.Add(GetString(42628))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(42638))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(42648))
            F.Add(CTR.SetDWG.TextIndex)
            F.Add(GetString(42658))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(42668))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(42678))
            F.Add(GetString(42688))
            F.Add(GetString(42694))
            F.Add(GetString(42704))
            F.Add(GetString(42712))
            F.Add(GetString(42722))
            F.Add(GetString(42728))
            F.Add(GetString(42738))
            F.Add(GetString(42744))
            F.Add(GetString(42754))
            F.Add(GetString(42760))
            ' Hex(194) again gives "C2".
            F.Add(Hex(194))

            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(42770))
                F.Add(GetString(42780))
                F.Add(GetString(42788))
                F.Add(GetString(42798))
            End If
            F.Add(GetString(42806))
            F.Add(GetString(42812))
            F.Add(GetString(42832))
            F.Add(GetString(42842))

            ' Twenty fixed strings again, added only when ArrowBlock equals this group's
            ' string-table entry.
            If CTR.SetDWG.ArrowBlock = GetString(42850) Then
                F.Add(GetString(42864))
                F.Add(GetString(42874))
                F.Add(GetString(42906))
                F.Add(GetString(42916))
                F.Add(GetString(42924))
                F.Add(GetString(42934))
                F.Add(GetString(42942))
                F.Add(GetString(42952))
                F.Add(GetString(42960))
                F.Add(GetString(42970))
                F.Add(GetString(42978))
                F.Add(GetString(42988))
                F.Add(GetString(42996))
                F.Add(GetString(43006))
                F.Add(GetString(43014))
                F.Add(GetString(43024))
                F.Add(GetString(43032))
                F.Add(GetString(43042))
                F.Add(GetString(43050))
                F.Add(GetString(43060))
            End If
            F.Add(GetString(43066))
            F.Add(GetString(43076))
            F.Add(GetString(43082))
            F.Add(GetString(43092))

            F.Add(GetString(43138))
            F.Add(GetString(43148))
            F.Add(GetString(43198))
            F.Add(GetString(43204))
            F.Add(GetString(43214))
            F.Add(GetString(43222))
            F.Add(GetString(43228))
            ' The fifth group starts. Up to its arrow-block strings it matches the others, but
            ' after them it has no equality test and goes straight on to the fixed entries below.
            F.Add(CStr(CTR.SetDWG.ArrowSize))
            F.Add(GetString(43236))
            F.Add(CStr(CTR.SetDWG.DimOffset))
            F.Add(GetString(43244))
            F.Add(GetString(43252))
            F.Add(GetString(43264))
            F.Add(CStr(CTR.SetDWG.DimExtend))
            F.Add(GetString(43272))
            F.Add(CStr(CTR.SetDWG.DimLineOutExtend))
            F.Add(GetString(43280))
            F.Add(GetString(43288))
            F.Add(GetString(43294))
            F.Add(GetString(43302))
            F.Add(GetString(43308))
            F.Add(GetString(43316))
            F.Add(GetString(43322))
            F.Add(GetString(43330))
            F.Add(GetString(43336))
            F.Add(CStr(CTR.SetDWG.DimTextH))
            F.Add(GetString(43346))
            F.Add(GetString(43356))
            F.Add(GetString(43366))
            F.Add(GetString(43376))
            F.Add(GetString(43382))
            ' LateralScaleFactor is read only here.
            F.Add(CStr(CTR.LateralScaleFactor))
            F.Add(GetString(43392))
            F.Add(CStr(CTR.SetDWG.TextGap))
            F.Add(GetString(43402))
            F.Add(GetString(43412))
            F.Add(GetString(43418))
            F.Add(GetString(43428))
            F.Add(GetString(43434))

            ' The same index entries as in the other groups, with DimIndex written twice and
            ' TextIndex once.
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(43444))
            F.Add(CTR.SetDWG.DimIndex)
            F.Add(GetString(43454))
            F.Add(CTR.SetDWG.TextIndex)
            F.Add(GetString(43464))
            F.Add(CStr(CTR.DecimalNum))
            F.Add(GetString(43474))
            F.Add(CStr(CTR.DecimalNum))

            F.Add(GetString(43484))
            F.Add(GetString(43494))
            F.Add(GetString(43500))
            F.Add(GetString(43510))
            F.Add(GetString(43518))
            F.Add(GetString(43528))
            F.Add(GetString(43534))
            F.Add(GetString(43544))
            F.Add(GetString(43550))
            F.Add(GetString(43560))
            F.Add(GetString(43566))
            ' The last Hex(194) entry, "C2".
            F.Add(Hex(194))

            ' The last use of the four-string non-empty block inside a group.
            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(43576))
                F.Add(GetString(43586))
                F.Add(GetString(43594))
                F.Add(GetString(43604))
            End If

            ' Fixed strings with no CTR values, the same on every call. They sit between the fifth
            ' group and the final arrow-block part, and they are added even when ArrowBlock is
            ' empty.
            F.Add(GetString(43612))
            F.Add(GetString(43618))
            F.Add(GetString(43634))
            F.Add(GetString(43640))
            F.Add(GetString(43654))
            F.Add(GetString(43660))

            F.Add(GetString(43688))
            F.Add(GetString(43694))
            F.Add(GetString(43700))

            F.Add(GetString(43710))
            F.Add(GetString(43716))
            F.Add(GetString(43726))

            F.Add(GetString(43760))
            F.Add(GetString(43768))
            F.Add(GetString(43774))
            F.Add(GetString(43780))

            F.Add(GetString(43808))
            F.Add(GetString(43814))
            F.Add(GetString(43822))
            F.Add(GetString(43832))
            F.Add(GetString(43838))
            F.Add(GetString(43848))

            F.Add(GetString(43894))
            F.Add(GetString(43904))

            F.Add(GetString(43948))
            F.Add(GetString(43954))

            F.Add(GetString(43982))
            F.Add(GetString(43992))
            F.Add(GetString(44000))
            F.Add(GetString(44006))

            F.Add(GetString(44034))
            F.Add(GetString(44040))
            F.Add(GetString(44048))
            F.Add(GetString(44058))
            F.Add(GetString(44064))
            F.Add(GetString(44074))

            F.Add(GetString(44120))
            F.Add(GetString(44130))
            F.Add(GetString(44174))
            F.Add(GetString(44180))

            F.Add(GetString(44208))
            F.Add(GetString(44218))
            F.Add(GetString(44226))
            F.Add(GetString(44232))

            F.Add(GetString(44260))
            F.Add(GetString(44266))
            F.Add(GetString(44274))
            F.Add(GetString(44284))
            F.Add(GetString(44290))
            F.Add(GetString(44300))

            F.Add(GetString(44346))
            F.Add(GetString(44356))
            F.Add(GetString(44400))
            F.Add(GetString(44406))

            F.Add(GetString(44436))
            F.Add(GetString(44446))
            ' The final arrow-block part holds eleven fixed strings, the block name and two
            ' closing strings, fourteen entries in all. All of them are added only when ArrowBlock
            ' is non-empty, so an empty or Nothing setting leaves none of them in F.
            If CTR.SetDWG.ArrowBlock <> "" Then
                F.Add(GetString(44454))
                F.Add(GetString(44460))
                F.Add(GetString(44488))
                F.Add(GetString(44494))
                F.Add(GetString(44502))
                F.Add(GetString(44512))
                F.Add(GetString(44518))
                F.Add(GetString(44528))

                F.Add(GetString(44574))
                F.Add(GetString(44584))
                F.Add(GetString(44628))
                ' The name is written unchanged when ArrowBlock equals this string-table entry;
                ' any other non-empty name gets a fixed prefix. For example, an ArrowBlock of
                ' "MyArrow" becomes the single entry GetString(44648) & "MyArrow", one
                ' concatenated line rather than two entries.
                If CTR.SetDWG.ArrowBlock = GetString(44634) Then
                    F.Add(CTR.SetDWG.ArrowBlock)
                Else
                    F.Add(GetString(44648) & CTR.SetDWG.ArrowBlock)
                End If
                F.Add(GetString(44654))
                F.Add(GetString(44664))
            End If


            ' Sixteen entries written through GetD_FAI, each with its own name string and integer
            ' id. They come after everything above on every call, whether or not ArrowBlock is
            ' set. Each id is written in hex, so &H2C2 (706) becomes "2C2".
            GetD_FAI(GetString(44670), &H2C2, F)
            GetD_FAI(GetString(44678), &H2C4, F)
            GetD_FAI(GetString(44686), &H2C6, F)
            GetD_FAI(GetString(44696), &H2C8, F)
            GetD_FAI(GetString(44706), &H2CA, F)
            GetD_FAI(GetString(44716), &H2CC, F)
            GetD_FAI(GetString(44726), &H2CE, F)
            GetD_FAI(GetString(44736), &H2D0, F)
            GetD_FAI(GetString(44746), &H2D2, F)
            ' The ids do not rise in even steps (2D2, then 2D5, 2D8, 2DA, 2DC, 2E0, 2E4, 2E9), so
            ' a loop with a fixed step would not reproduce this list.
            GetD_FAI(GetString(44756), &H2D5, F)
            GetD_FAI(GetString(44766), &H2D8, F)
            GetD_FAI(GetString(44776), &H2DA, F)
            GetD_FAI(GetString(44786), &H2DC, F)
            GetD_FAI(GetString(44796), &H2E0, F)
            GetD_FAI(GetString(44806), &H2E4, F)
            GetD_FAI(GetString(44816), &H2E9, F)
        End If
    End Sub

    ''' <summary>
    ''' Adds one fourteen-entry block to F: three fixed strings, mID as hex text, seven fixed
    ''' strings, FAI unchanged, then two fixed strings. It is Public, so it can also be called
    ''' outside GetTableDim, where it appends after whatever F already holds. A Nothing FAI is added
    ''' to the list as a Nothing item.
    ''' </summary>
    Public Shared Sub GetD_FAI(ByVal FAI As String, ByVal mID As Integer, ByVal F As List(Of String))
        ' This method has its own IsReady(128) check. When it is called from GetTableDim, both
        ' IsReady(124) and IsReady(128) must return True for an entry to appear, and a False here
        ' skips only this one entry.
        If IsReady(128) Then
            F.Add(GetString(44826))
            F.Add(GetString(44832))
            F.Add(GetString(44860))
            ' Hex gives uppercase digits with no prefix or padding, so &H2C2 gives "2C2". A
            ' negative mID gives its 32-bit two's-complement form, so -1 would give "FFFFFFFF".
            F.Add(Hex(mID))
            F.Add(GetString(44866))
            F.Add(GetString(44876))
            F.Add(GetString(44882))
            F.Add(GetString(44892))
            F.Add(GetString(44938))
            F.Add(GetString(44948))
            F.Add(GetString(44992))
            ' FAI always lands as the twelfth of the fourteen entries, eight places after the hex
            ' id. Anything that reads F relies on that fixed offset.
            F.Add(FAI)
            F.Add(GetString(44998))
            F.Add(GetString(45008))

        End If
    End Sub

End Class
