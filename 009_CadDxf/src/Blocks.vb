Imports SystemData

Public Class Blocks

    ''' <summary>
    ''' Appends every line to the end of F in call order, so anything F already holds stays ahead of
    ''' this section, and the caller must invoke it exactly where these lines belong. CTR is not
    ''' read here; it is only passed on to the arrow and table builders.
    ''' </summary>
    Public Shared Sub GetBLOCK(CTR As Datas, F As List(Of String))
        ' When this test fails the method adds nothing at all to F, so the fixed lines, the arrow
        ' blocks and every table block are left out together.
        If g("112") Then
            ' Each call adds exactly one entry, so the position of every later line in F depends
            ' on how many entries come before it; inserting or dropping one here shifts everything
            ' after it.
            F.Add(g("20248"))
            F.Add(g("20254"))
            F.Add(g("20270"))
            F.Add(g("20276"))
            F.Add(g("20292"))
            F.Add(g("20298"))
            F.Add(g("20316"))
            F.Add(g("20322"))
            F.Add(g("20338"))
            F.Add(g("20344"))
            F.Add(g("20358"))
            F.Add(g("20364"))
            F.Add(g("20372"))
            F.Add(g("20382"))
            F.Add(g("20390"))
            F.Add(g("20400"))
            F.Add(g("20424"))
            F.Add(g("20430"))
            F.Add(g("20436"))
            F.Add(g("20446"))
            F.Add(g("20478"))
            F.Add(g("20484"))
            F.Add(g("20512"))
            F.Add(g("20520"))
            F.Add(g("20526"))
            F.Add(g("20534"))
            F.Add(g("20540"))
            F.Add(g("20548"))
            F.Add(g("20554"))
            F.Add(g("20562"))
            F.Add(g("20568"))
            F.Add(g("20574"))
            F.Add(g("20602"))
            ' A literal empty string is added here instead of a looked-up value, giving an empty
            ' line. Removing it would move every following line up by one.
            F.Add("")
            F.Add(g("20608"))
            F.Add(g("20614"))
            F.Add(g("20630"))
            F.Add(g("20636"))
            F.Add(g("20644"))
            F.Add(g("20654"))
            F.Add(g("20662"))
            F.Add(g("20672"))
            F.Add(g("20696"))
            F.Add(g("20702"))
            F.Add(g("20708"))
            F.Add(g("20718"))
            F.Add(g("20746"))
            F.Add(g("20752"))
            F.Add(g("20766"))
            F.Add(g("20772"))
            F.Add(g("20780"))
            F.Add(g("20790"))
            F.Add(g("20798"))
            F.Add(g("20808"))
            F.Add(g("20832"))
            F.Add(g("20840"))
            F.Add(g("20846"))
            F.Add(g("20852"))
            F.Add(g("20858"))
            F.Add(g("20868"))
            F.Add(g("20900"))
            F.Add(g("20906"))
            F.Add(g("20934"))
            F.Add(g("20942"))
            F.Add(g("20948"))
            F.Add(g("20956"))
            F.Add(g("20962"))
            F.Add(g("20970"))
            F.Add(g("20976"))
            F.Add(g("20984"))
            F.Add(g("20990"))
            F.Add(g("20996"))
            F.Add(g("21024"))
            ' This is the same empty-line entry, placed between the second and third runs of fixed
            ' lines.
            F.Add("")
            F.Add(g("21030"))
            F.Add(g("21036"))
            F.Add(g("21052"))
            F.Add(g("21058"))
            F.Add(g("21066"))
            F.Add(g("21076"))
            F.Add(g("21084"))
            F.Add(g("21094"))
            F.Add(g("21118"))
            F.Add(g("21126"))
            F.Add(g("21132"))
            F.Add(g("21138"))
            F.Add(g("21144"))
            F.Add(g("21154"))
            F.Add(g("21182"))
            F.Add(g("21188"))
            F.Add(g("21202"))
            F.Add(g("21208"))
            F.Add(g("21216"))
            F.Add(g("21226"))
            F.Add(g("21234"))
            F.Add(g("21244"))
            F.Add(g("21268"))
            F.Add(g("21274"))
            F.Add(g("21280"))
            F.Add(g("21290"))
            F.Add(g("21322"))
            F.Add(g("21328"))
            F.Add(g("21358"))
            F.Add(g("21366"))
            F.Add(g("21372"))
            F.Add(g("21380"))
            F.Add(g("21386"))
            F.Add(g("21394"))
            F.Add(g("21400"))
            F.Add(g("21408"))
            F.Add(g("21414"))
            F.Add(g("21420"))
            F.Add(g("21450"))
            ' This is the third empty-line entry, after which the final short run of fixed lines
            ' follows.
            F.Add("")
            F.Add(g("21456"))
            F.Add(g("21462"))
            F.Add(g("21478"))
            F.Add(g("21484"))
            F.Add(g("21492"))
            F.Add(g("21502"))
            F.Add(g("21510"))
            F.Add(g("21520"))
            F.Add(g("21544"))
            F.Add(g("21550"))
            F.Add(g("21556"))
            F.Add(g("21566"))


            ' The arrow blocks must come after all fixed lines and before the tables, because both
            ' builders append to the same F.
            BlockArrow.GetBlockArrow(CTR, F)


            ' The first three entries go through GetFAI and the other thirteen through
            ' BuildFaiTable. Both take CTR, a value from g, two integers and F.
            Block_FAI.GetFAI(CTR, g("21594"), 935, 900, F)
            Block_FAI.GetFAI(CTR, g("21602"), 940, 902, F)
            Block_FAI.GetFAI(CTR, g("21610"), 945, 904, F)
            ' The last integer rises by 2 per call, from 900 on the first entry to 930 on the
            ' sixteenth, so no two calls share it.
            Block_FAI.BuildFaiTable(CTR, g("21620"), 950, 906, F)
            Block_FAI.BuildFaiTable(CTR, g("21630"), 960, 908, F)
            Block_FAI.BuildFaiTable(CTR, g("21640"), 970, 910, F)
            Block_FAI.BuildFaiTable(CTR, g("21650"), 980, 912, F)
            Block_FAI.BuildFaiTable(CTR, g("21660"), 990, 914, F)
            ' The first integer runs 935, 940, 945, then 950 to 990 in steps of 10. From this call
            ' it restarts at 800 and climbs by 10 to 870, so the two ranges never overlap.
            Block_FAI.BuildFaiTable(CTR, g("21670"), 800, 916, F)
            Block_FAI.BuildFaiTable(CTR, g("21680"), 810, 918, F)
            Block_FAI.BuildFaiTable(CTR, g("21690"), 820, 920, F)
            Block_FAI.BuildFaiTable(CTR, g("21700"), 830, 922, F)
            Block_FAI.BuildFaiTable(CTR, g("21710"), 840, 924, F)
            Block_FAI.BuildFaiTable(CTR, g("21720"), 850, 926, F)
            Block_FAI.BuildFaiTable(CTR, g("21730"), 860, 928, F)
            ' When the method returns, F ends with the lines appended by this last table call.
            Block_FAI.BuildFaiTable(CTR, g("21740"), 870, 930, F)

        End If
    End Sub

End Class
