Imports Maths

''' <summary>
''' Holds no instance state; the catalogue lives entirely in the shared GetData method, so callers
''' use SupportData5.GetData() without creating an object.
''' </summary>
Public Class SupportData5

    ''' <summary>
    ''' Builds the catalogue from scratch on every call, so each caller gets its own list and can
    ''' sort, filter or edit it without affecting other callers. The 56 entries come in pairs and
    ''' are listed in ascending Rck order, with the narrower member of each pair first. A scan for
    ''' the first entry whose Rck is at least a target therefore finds the narrower size of the
    ''' lowest qualifying pair. For example, a target of 1100 skips 8110 and 8150 (1000) and stops
    ''' at 8190 (WidthX 480).
    ''' </summary>
    Public Shared Function GetData() As List(Of SpData)
        ' The list starts empty and is filled only by the Add calls below, so its order is exactly
        ' the order in which entries are written.
        Dim es As New List(Of SpData)
        ' One variable is reused for every entry. This works only if SpData is a value type,
        ' because each Add then stores the fields as they stand at that moment. Every field must
        ' be reassigned before each Add, or the previous entry's value carries over. A field added
        ' to SpData later and set on only some entries would silently repeat earlier values.
        Dim e As SpData
        ' ID is a string, so comparing IDs gives text order rather than numeric order. For
        ' example, "10038" sorts before "8110".
        e.ID = "8110"
        e.WidthX = 450
        e.LengthZ = 370
        e.HeightY = 70
        e.Rck = 1000
        es.Add(e)

        ' Each pair shares LengthZ, HeightY and Rck, and the second member's WidthX is 100 more
        ' than the first's. Here 8150 repeats 8110's 370, 70 and 1000 and widens 450 to 550.
        e.ID = "8150"
        e.WidthX = 550
        e.LengthZ = 370
        e.HeightY = 70
        e.Rck = 1000
        es.Add(e)

        e.ID = "8190"
        e.WidthX = 480
        e.LengthZ = 395
        e.HeightY = 75
        e.Rck = 1250
        es.Add(e)

        e.ID = "8230"
        e.WidthX = 580
        e.LengthZ = 395
        e.HeightY = 75
        e.Rck = 1250
        es.Add(e)

        e.ID = "8270"
        e.WidthX = 500
        e.LengthZ = 430
        e.HeightY = 85
        e.Rck = 1500
        es.Add(e)

        e.ID = "8310"
        e.WidthX = 600
        e.LengthZ = 430
        e.HeightY = 85
        e.Rck = 1500
        es.Add(e)

        e.ID = "8350"
        e.WidthX = 560
        e.LengthZ = 480
        e.HeightY = 90
        e.Rck = 2000
        es.Add(e)

        e.ID = "8390"
        e.WidthX = 660
        e.LengthZ = 480
        e.HeightY = 90
        e.Rck = 2000
        es.Add(e)

        e.ID = "8430"
        e.WidthX = 590
        e.LengthZ = 530
        e.HeightY = 100
        e.Rck = 2500
        es.Add(e)

        e.ID = "8470"
        e.WidthX = 690
        e.LengthZ = 530
        e.HeightY = 100
        e.Rck = 2500
        es.Add(e)

        e.ID = "8510"
        e.WidthX = 640
        e.LengthZ = 600
        e.HeightY = 110
        e.Rck = 3000
        es.Add(e)

        e.ID = "8550"
        e.WidthX = 740
        e.LengthZ = 600
        e.HeightY = 110
        e.Rck = 3000
        es.Add(e)

        e.ID = "8590"
        e.WidthX = 770
        e.LengthZ = 630
        e.HeightY = 120
        e.Rck = 3500
        es.Add(e)

        e.ID = "8630"
        e.WidthX = 870
        e.LengthZ = 630
        e.HeightY = 120
        e.Rck = 3500
        es.Add(e)

        e.ID = "8670"
        e.WidthX = 820
        e.LengthZ = 670
        e.HeightY = 130
        e.Rck = 4000
        es.Add(e)

        e.ID = "8710"
        e.WidthX = 920
        e.LengthZ = 670
        e.HeightY = 130
        e.Rck = 4000
        es.Add(e)

        e.ID = "8750"
        e.WidthX = 870
        e.LengthZ = 755
        e.HeightY = 140
        e.Rck = 5000
        es.Add(e)

        e.ID = "8790"
        e.WidthX = 970
        e.LengthZ = 755
        e.HeightY = 140
        e.Rck = 5000
        es.Add(e)

        e.ID = "8830"
        e.WidthX = 920
        e.LengthZ = 815
        e.HeightY = 150
        e.Rck = 6000
        es.Add(e)

        e.ID = "8870"
        e.WidthX = 1020
        e.LengthZ = 815
        e.HeightY = 150
        e.Rck = 6000
        es.Add(e)

        ' The ID step changes here from 40 to 42 (8870 to 8912). IDs cannot be computed from an
        ' entry's position and must be looked up as stored.
        e.ID = "8912"
        e.WidthX = 1000
        e.LengthZ = 885
        e.HeightY = 160
        e.Rck = 7000
        es.Add(e)

        e.ID = "8954"
        e.WidthX = 1100
        e.LengthZ = 885
        e.HeightY = 160
        e.Rck = 7000
        es.Add(e)

        e.ID = "8996"
        e.WidthX = 1040
        e.LengthZ = 925
        e.HeightY = 170
        e.Rck = 8000
        es.Add(e)

        e.ID = "9038"
        e.WidthX = 1140
        e.LengthZ = 925
        e.HeightY = 170
        e.Rck = 8000
        es.Add(e)

        e.ID = "9080"
        e.WidthX = 1090
        e.LengthZ = 975
        e.HeightY = 180
        e.Rck = 9000
        es.Add(e)

        e.ID = "9122"
        e.WidthX = 1190
        e.LengthZ = 975
        e.HeightY = 180
        e.Rck = 9000
        es.Add(e)

        e.ID = "9164"
        e.WidthX = 1230
        e.LengthZ = 1025
        e.HeightY = 190
        e.Rck = 10000
        es.Add(e)

        ' The ID step changes again, from 42 to 46 (9164 to 9210), and stays 46 to the end of the
        ' list.
        e.ID = "9210"
        e.WidthX = 1330
        e.LengthZ = 1025
        e.HeightY = 190
        e.Rck = 10000
        es.Add(e)

        e.ID = "9256"
        e.WidthX = 1330
        e.LengthZ = 1165
        e.HeightY = 200
        e.Rck = 12500
        es.Add(e)

        e.ID = "9302"
        e.WidthX = 1430
        e.LengthZ = 1165
        e.HeightY = 200
        e.Rck = 12500
        es.Add(e)

        e.ID = "9348"
        e.WidthX = 1400
        e.LengthZ = 1256
        e.HeightY = 220
        e.Rck = 15000
        es.Add(e)

        e.ID = "9394"
        e.WidthX = 1500
        e.LengthZ = 1256
        e.HeightY = 220
        e.Rck = 15000
        es.Add(e)

        ' WidthX does not rise steadily along the list: 9394 has 1500 but this entry has 1490. A
        ' search by width must check every entry rather than stop at the first larger one.
        e.ID = "9440"
        e.WidthX = 1490
        e.LengthZ = 1345
        e.HeightY = 230
        e.Rck = 17500
        es.Add(e)

        e.ID = "9486"
        e.WidthX = 1590
        e.LengthZ = 1345
        e.HeightY = 230
        e.Rck = 17500
        es.Add(e)

        e.ID = "9532"
        e.WidthX = 1550
        e.LengthZ = 1425
        e.HeightY = 250
        e.Rck = 20000
        es.Add(e)

        e.ID = "9578"
        e.WidthX = 1650
        e.LengthZ = 1425
        e.HeightY = 250
        e.Rck = 20000
        es.Add(e)

        e.ID = "9624"
        e.WidthX = 1630
        e.LengthZ = 1475
        e.HeightY = 265
        e.Rck = 22500
        es.Add(e)

        e.ID = "9670"
        e.WidthX = 1730
        e.LengthZ = 1475
        e.HeightY = 265
        e.Rck = 22500
        es.Add(e)

        e.ID = "9716"
        e.WidthX = 1680
        e.LengthZ = 1550
        e.HeightY = 270
        e.Rck = 25000
        es.Add(e)

        e.ID = "9762"
        e.WidthX = 1780
        e.LengthZ = 1550
        e.HeightY = 270
        e.Rck = 25000
        es.Add(e)

        e.ID = "9808"
        e.WidthX = 1750
        e.LengthZ = 1610
        e.HeightY = 275
        e.Rck = 27500
        es.Add(e)

        e.ID = "9854"
        e.WidthX = 1850
        e.LengthZ = 1610
        e.HeightY = 275
        e.Rck = 27500
        es.Add(e)

        e.ID = "9900"
        e.WidthX = 1800
        e.LengthZ = 1685
        e.HeightY = 290
        e.Rck = 30000
        es.Add(e)

        e.ID = "9946"
        e.WidthX = 1900
        e.LengthZ = 1685
        e.HeightY = 290
        e.Rck = 30000
        es.Add(e)

        e.ID = "9992"
        e.WidthX = 1950
        e.LengthZ = 1745
        e.HeightY = 295
        e.Rck = 32500
        es.Add(e)

        ' This is the first five-digit ID. Code that assumes four-character IDs or compares them
        ' as text will misplace this entry and the ones after it.
        e.ID = "10038"
        e.WidthX = 2050
        e.LengthZ = 1745
        e.HeightY = 295
        e.Rck = 32500
        es.Add(e)

        e.ID = "10084"
        e.WidthX = 2050
        e.LengthZ = 1820
        e.HeightY = 310
        e.Rck = 35000
        es.Add(e)

        e.ID = "10130"
        e.WidthX = 2150
        e.LengthZ = 1820
        e.HeightY = 310
        e.Rck = 35000
        es.Add(e)

        e.ID = "10176"
        e.WidthX = 2075
        e.LengthZ = 1880
        e.HeightY = 315
        e.Rck = 37500
        es.Add(e)

        e.ID = "10222"
        e.WidthX = 2175
        e.LengthZ = 1880
        e.HeightY = 315
        e.Rck = 37500
        es.Add(e)

        e.ID = "10268"
        e.WidthX = 2125
        e.LengthZ = 1945
        e.HeightY = 320
        e.Rck = 40000
        es.Add(e)

        e.ID = "10314"
        e.WidthX = 2225
        e.LengthZ = 1945
        e.HeightY = 320
        e.Rck = 40000
        es.Add(e)

        e.ID = "10360"
        e.WidthX = 2260
        e.LengthZ = 2080
        e.HeightY = 335
        e.Rck = 45000
        es.Add(e)

        e.ID = "10406"
        e.WidthX = 2360
        e.LengthZ = 2080
        e.HeightY = 335
        e.Rck = 45000
        es.Add(e)

        e.ID = "10452"
        e.WidthX = 2310
        e.LengthZ = 2155
        e.HeightY = 340
        e.Rck = 50000
        es.Add(e)

        e.ID = "10498"
        e.WidthX = 2410
        e.LengthZ = 2155
        e.HeightY = 340
        e.Rck = 50000
        es.Add(e)

        ' Along the returned order, LengthZ, HeightY and Rck never decrease. No two entries share
        ' an ID, so an ID lookup finds at most one match.
        Return es
    End Function

End Class
