''' <summary>
''' Builds the catalogue of support sizes as a new list of SpData rows, each holding an ID code, a
''' WidthX, a LengthZ, a HeightY and an Rck value, and returns it. GetData is the only member and is
''' Shared, so it is called on the class itself. Each call builds the list again from the literal
''' values below, and nothing is kept between calls. Rows are added grouped by footprint: WidthX
''' rises from 100 to 700, LengthZ rises within each width, and the heights offered for that
''' footprint come last. Every row of one footprint carries the same Rck, and IDs rise row by row,
''' so the list's insertion order is also ascending ID order as long as new rows are added in
''' sequence.
''' </summary>
Public Class SupportData4
    ''' <summary>
    ''' Takes no arguments and returns 205 rows on every call. Because the list is created fresh
    ''' each time, a caller that sorts, filters or removes items changes only its own copy, and the
    ''' next call returns the full catalogue again.
    ''' </summary>
    Public Shared Function GetData() As List(Of SpData)
        ' sl collects the rows in the order they are added. List(Of T).Add appends at the end, so
        ' index 0 holds ID 1852 and the last index, 204, holds ID 8078.
        Dim sl As List(Of SpData)
        sl = New List(Of SpData)
        ' sVa is one local variable reused for every row. Each block assigns a New SpData to it
        ' before setting fields, so each Add stores a separate instance. If SpData is a reference
        ' type and that New were left out, later assignments would change rows that were already
        ' added.
        Dim sVa As SpData
        sVa = New SpData
        ' Most consecutive IDs differ by 30 (1852, 1882, 1912 and so on), but some later gaps are
        ' 32. A row's ID therefore cannot be computed from its position and has to be matched by
        ' value.
        sVa.ID = 1852
        ' In every row of this list WidthX is less than or equal to LengthZ, so each footprint is
        ' stored shorter side first. A 150 by 100 pair as written matches no WidthX/LengthZ pair
        ' here.
        sVa.WidthX = 100
        sVa.LengthZ = 150
        sVa.HeightY = 21
        ' Both 100 by 150 rows, heights 21 and 28, carry Rck 101. Throughout the list Rck changes
        ' only with the footprint, so a taller support of the same footprint has the same Rck.
        sVa.Rck = 101
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 1882
        sVa.WidthX = 100
        sVa.LengthZ = 150
        sVa.HeightY = 28
        sVa.Rck = 101
        sl.Add(sVa)

        ' The 100 by 200 footprint offers the same two heights, 21 and 28, as 100 by 150. Its Rck
        ' is 137, against 101 for the 50-shorter length.
        sVa = New SpData
        sVa.ID = 1912
        sVa.WidthX = 100
        sVa.LengthZ = 200
        sVa.HeightY = 21
        sVa.Rck = 137
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 1942
        sVa.WidthX = 100
        sVa.LengthZ = 200
        sVa.HeightY = 28
        sVa.Rck = 137
        sl.Add(sVa)


        ' The 150-wide rows start here. The square 150 footprint has four heights in steps of 7
        ' (21, 28, 35, 42), extending the two 100-wide heights upward.
        sVa = New SpData
        sVa.ID = 1972
        sVa.WidthX = 150
        sVa.LengthZ = 150
        sVa.HeightY = 21
        ' For width 150, each extra 50 of LengthZ adds 70 to Rck: 196 at length 150, 266 at 200,
        ' 336 at 250 and 406 at 300.
        sVa.Rck = 196
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2002
        sVa.WidthX = 150
        sVa.LengthZ = 150
        sVa.HeightY = 28
        sVa.Rck = 196
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2032
        sVa.WidthX = 150
        sVa.LengthZ = 150
        sVa.HeightY = 35
        sVa.Rck = 196
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2062
        sVa.WidthX = 150
        sVa.LengthZ = 150
        sVa.HeightY = 42
        sVa.Rck = 196
        sl.Add(sVa)

        ' The 150 by 200 footprint keeps all four heights of the square 150 footprint, from 21 to
        ' 42, with Rck 266 = 196 + 70.
        sVa = New SpData
        sVa.ID = 2092
        sVa.WidthX = 150
        sVa.LengthZ = 200
        sVa.HeightY = 21
        sVa.Rck = 266
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2122
        sVa.WidthX = 150
        sVa.LengthZ = 200
        sVa.HeightY = 28
        sVa.Rck = 266
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2152
        sVa.WidthX = 150
        sVa.LengthZ = 200
        sVa.HeightY = 35
        sVa.Rck = 266
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2182
        sVa.WidthX = 150
        sVa.LengthZ = 200
        sVa.HeightY = 42
        sVa.Rck = 266
        sl.Add(sVa)


        ' From 150 by 250 the 21 height is dropped, so this footprint and 150 by 300 offer only
        ' 28, 35 and 42. Rck 336 = 266 + 70.
        sVa = New SpData
        sVa.ID = 2212
        sVa.WidthX = 150
        sVa.LengthZ = 250
        sVa.HeightY = 28
        sVa.Rck = 336
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2242
        sVa.WidthX = 150
        sVa.LengthZ = 250
        sVa.HeightY = 35
        sVa.Rck = 336
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2272
        sVa.WidthX = 150
        sVa.LengthZ = 250
        sVa.HeightY = 42
        sVa.Rck = 336
        sl.Add(sVa)

        ' 150 by 300 is the last 150-wide footprint. Its Rck is 406 = 336 + 70, the largest Rck
        ' among the 150-wide rows.
        sVa = New SpData
        sVa.ID = 2302
        sVa.WidthX = 150
        sVa.LengthZ = 300
        sVa.HeightY = 28
        sVa.Rck = 406
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2332
        sVa.WidthX = 150
        sVa.LengthZ = 300
        sVa.HeightY = 35
        sVa.Rck = 406
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2362
        sVa.WidthX = 150
        sVa.LengthZ = 300
        sVa.HeightY = 42
        sVa.Rck = 406
        sl.Add(sVa)


        ' The 200-wide rows start with the square 200 footprint, Rck 361. Its heights run from 35
        ' to 56 in steps of 7, so its lowest support is taller than any 100-wide one, whose
        ' tallest is 28.
        sVa = New SpData
        sVa.ID = 2392
        sVa.WidthX = 200
        sVa.LengthZ = 200
        sVa.HeightY = 35
        ' For width 200 the Rck step per 50 of LengthZ is 95: 361, 456, 551, 646 and 741 for
        ' lengths 200 to 400.
        sVa.Rck = 361
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2422
        sVa.WidthX = 200
        sVa.LengthZ = 200
        sVa.HeightY = 42
        sVa.Rck = 361
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2452
        sVa.WidthX = 200
        sVa.LengthZ = 200
        sVa.HeightY = 49
        sVa.Rck = 361
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2482
        sVa.WidthX = 200
        sVa.LengthZ = 200
        sVa.HeightY = 56
        sVa.Rck = 361
        sl.Add(sVa)


        ' 200 by 250 offers 42, 49 and 56, the top three heights of the square 200 footprint. Its
        ' Rck is 456 = 361 + 95.
        sVa = New SpData
        sVa.ID = 2512
        sVa.WidthX = 200
        sVa.LengthZ = 250
        sVa.HeightY = 42
        sVa.Rck = 456
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2542
        sVa.WidthX = 200
        sVa.LengthZ = 250
        sVa.HeightY = 49
        sVa.Rck = 456
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2572
        sVa.WidthX = 200
        sVa.LengthZ = 250
        sVa.HeightY = 56
        sVa.Rck = 456
        sl.Add(sVa)


        ' From 200 by 300 the heights change to 30, 41 and 52, a step of 11. Code that walks
        ' heights must not assume they are multiples of 7. Rck 551 = 456 + 95.
        sVa = New SpData
        sVa.ID = 2602
        sVa.WidthX = 200
        sVa.LengthZ = 300
        sVa.HeightY = 30
        sVa.Rck = 551
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2632
        sVa.WidthX = 200
        sVa.LengthZ = 300
        sVa.HeightY = 41
        sVa.Rck = 551
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2662
        sVa.WidthX = 200
        sVa.LengthZ = 300
        sVa.HeightY = 52
        sVa.Rck = 551
        sl.Add(sVa)


        ' 200 by 350 repeats the 30, 41 and 52 heights of 200 by 300, with Rck 646 = 551 + 95.
        sVa = New SpData
        sVa.ID = 2692
        sVa.WidthX = 200
        sVa.LengthZ = 350
        sVa.HeightY = 30
        sVa.Rck = 646
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2722
        sVa.WidthX = 200
        sVa.LengthZ = 350
        sVa.HeightY = 41
        sVa.Rck = 646
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2752
        sVa.WidthX = 200
        sVa.LengthZ = 350
        sVa.HeightY = 52
        sVa.Rck = 646
        sl.Add(sVa)


        ' 200 by 400 is the longest 200-wide footprint. Its three heights share Rck 741 = 646 +
        ' 95.
        sVa = New SpData
        sVa.ID = 2782
        sVa.WidthX = 200
        sVa.LengthZ = 400
        sVa.HeightY = 30
        sVa.Rck = 741
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2812
        sVa.WidthX = 200
        sVa.LengthZ = 400
        sVa.HeightY = 41
        sVa.Rck = 741
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2842
        sVa.WidthX = 200
        sVa.LengthZ = 400
        sVa.HeightY = 52
        sVa.Rck = 741
        sl.Add(sVa)


        ' The 250-wide rows start here. All six 250-wide footprints, lengths 250 to 500, use the
        ' same four heights 41, 52, 63 and 74 (step 11), which gives 24 rows with IDs from 2872 to
        ' 3562.
        sVa = New SpData
        sVa.ID = 2872
        sVa.WidthX = 250
        sVa.LengthZ = 250
        sVa.HeightY = 41
        ' For width 250 each extra 50 of LengthZ adds 120 to Rck: 576, 696, 816, 936, 1056 and
        ' 1176 for lengths 250 to 500.
        sVa.Rck = 576
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2902
        sVa.WidthX = 250
        sVa.LengthZ = 250
        sVa.HeightY = 52
        sVa.Rck = 576
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2932
        sVa.WidthX = 250
        sVa.LengthZ = 250
        sVa.HeightY = 63
        sVa.Rck = 576
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 2962
        sVa.WidthX = 250
        sVa.LengthZ = 250
        sVa.HeightY = 74
        sVa.Rck = 576
        sl.Add(sVa)


        ' 250 by 300 has Rck 696, which is 576 + 120.
        sVa = New SpData
        sVa.ID = 2992
        sVa.WidthX = 250
        sVa.LengthZ = 300
        sVa.HeightY = 41
        sVa.Rck = 696
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3022
        sVa.WidthX = 250
        sVa.LengthZ = 300
        sVa.HeightY = 52
        sVa.Rck = 696
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3052
        sVa.WidthX = 250
        sVa.LengthZ = 300
        sVa.HeightY = 63
        sVa.Rck = 696
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3082
        sVa.WidthX = 250
        sVa.LengthZ = 300
        sVa.HeightY = 74
        sVa.Rck = 696
        sl.Add(sVa)


        ' 250 by 350 has Rck 816, which is 696 + 120, with the same four heights.
        sVa = New SpData
        sVa.ID = 3112
        sVa.WidthX = 250
        sVa.LengthZ = 350
        sVa.HeightY = 41
        sVa.Rck = 816
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3142
        sVa.WidthX = 250
        sVa.LengthZ = 350
        sVa.HeightY = 52
        sVa.Rck = 816
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3172
        sVa.WidthX = 250
        sVa.LengthZ = 350
        sVa.HeightY = 63
        sVa.Rck = 816
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3202
        sVa.WidthX = 250
        sVa.LengthZ = 350
        sVa.HeightY = 74
        sVa.Rck = 816
        sl.Add(sVa)


        ' 250 by 400 has Rck 936, which is 816 + 120.
        sVa = New SpData
        sVa.ID = 3232
        sVa.WidthX = 250
        sVa.LengthZ = 400
        sVa.HeightY = 41
        sVa.Rck = 936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3262
        sVa.WidthX = 250
        sVa.LengthZ = 400
        sVa.HeightY = 52
        sVa.Rck = 936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3292
        sVa.WidthX = 250
        sVa.LengthZ = 400
        sVa.HeightY = 63
        sVa.Rck = 936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3322
        sVa.WidthX = 250
        sVa.LengthZ = 400
        sVa.HeightY = 74
        sVa.Rck = 936
        sl.Add(sVa)


        ' 250 by 450 has Rck 1056, which is 936 + 120.
        sVa = New SpData
        sVa.ID = 3352
        sVa.WidthX = 250
        sVa.LengthZ = 450
        sVa.HeightY = 41
        sVa.Rck = 1056
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3382
        sVa.WidthX = 250
        sVa.LengthZ = 450
        sVa.HeightY = 52
        sVa.Rck = 1056
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3412
        sVa.WidthX = 250
        sVa.LengthZ = 450
        sVa.HeightY = 63
        sVa.Rck = 1056
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3442
        sVa.WidthX = 250
        sVa.LengthZ = 450
        sVa.HeightY = 74
        sVa.Rck = 1056
        sl.Add(sVa)


        ' 250 by 500 is the last 250-wide footprint, with Rck 1176 = 1056 + 120. The next row
        ' switches to WidthX 300.
        sVa = New SpData
        sVa.ID = 3472
        sVa.WidthX = 250
        sVa.LengthZ = 500
        sVa.HeightY = 41
        sVa.Rck = 1176
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3502
        sVa.WidthX = 250
        sVa.LengthZ = 500
        sVa.HeightY = 52
        sVa.Rck = 1176
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3532
        sVa.WidthX = 250
        sVa.LengthZ = 500
        sVa.HeightY = 63
        sVa.Rck = 1176
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3562
        sVa.WidthX = 250
        sVa.LengthZ = 500
        sVa.HeightY = 74
        sVa.Rck = 1176
        sl.Add(sVa)


        ' The 300-wide rows start here. The square 300 footprint and lengths 350 and 400 each
        ' offer 52, 63, 74 and 85 (step 11).
        sVa = New SpData
        sVa.ID = 3592
        sVa.WidthX = 300
        sVa.LengthZ = 300
        sVa.HeightY = 52
        ' For width 300, Rck rises by 145 per 50 of LengthZ: 841, 986, 1131, 1276, 1421, 1566 and
        ' 1711 for lengths 300 to 600.
        sVa.Rck = 841
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3622
        sVa.WidthX = 300
        sVa.LengthZ = 300
        sVa.HeightY = 63
        sVa.Rck = 841
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3652
        sVa.WidthX = 300
        sVa.LengthZ = 300
        sVa.HeightY = 74
        sVa.Rck = 841
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3682
        sVa.WidthX = 300
        sVa.LengthZ = 300
        sVa.HeightY = 85
        sVa.Rck = 841
        sl.Add(sVa)


        ' 300 by 350 has Rck 986, which is 841 + 145.
        sVa = New SpData
        sVa.ID = 3712
        sVa.WidthX = 300
        sVa.LengthZ = 350
        sVa.HeightY = 52
        sVa.Rck = 986
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3742
        sVa.WidthX = 300
        sVa.LengthZ = 350
        sVa.HeightY = 63
        sVa.Rck = 986
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3772
        sVa.WidthX = 300
        sVa.LengthZ = 350
        sVa.HeightY = 74
        sVa.Rck = 986
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3802
        sVa.WidthX = 300
        sVa.LengthZ = 350
        sVa.HeightY = 85
        sVa.Rck = 986
        sl.Add(sVa)


        ' 300 by 400 has Rck 1131, which is 986 + 145. It is the last 300-wide footprint with four
        ' heights.
        sVa = New SpData
        sVa.ID = 3832
        sVa.WidthX = 300
        sVa.LengthZ = 400
        sVa.HeightY = 52
        sVa.Rck = 1131
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3862
        sVa.WidthX = 300
        sVa.LengthZ = 400
        sVa.HeightY = 63
        sVa.Rck = 1131
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3892
        sVa.WidthX = 300
        sVa.LengthZ = 400
        sVa.HeightY = 74
        sVa.Rck = 1131
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3922
        sVa.WidthX = 300
        sVa.LengthZ = 400
        sVa.HeightY = 85
        sVa.Rck = 1131
        sl.Add(sVa)


        ' 300 by 450 offers only 63, 74 and 85, so unlike the shorter 300-wide footprints it has
        ' no 52-high row. Rck 1276 = 1131 + 145.
        sVa = New SpData
        sVa.ID = 3952
        sVa.WidthX = 300
        sVa.LengthZ = 450
        sVa.HeightY = 63
        sVa.Rck = 1276
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 3982
        sVa.WidthX = 300
        sVa.LengthZ = 450
        sVa.HeightY = 74
        sVa.Rck = 1276
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4012
        sVa.WidthX = 300
        sVa.LengthZ = 450
        sVa.HeightY = 85
        sVa.Rck = 1276
        sl.Add(sVa)


        ' From 300 by 500 the heights change to 54, 69 and 84, a step of 15. Rck 1421 = 1276 +
        ' 145.
        sVa = New SpData
        sVa.ID = 4042
        sVa.WidthX = 300
        sVa.LengthZ = 500
        sVa.HeightY = 54
        sVa.Rck = 1421
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4072
        sVa.WidthX = 300
        sVa.LengthZ = 500
        sVa.HeightY = 69
        sVa.Rck = 1421
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4102
        sVa.WidthX = 300
        sVa.LengthZ = 500
        sVa.HeightY = 84
        sVa.Rck = 1421
        sl.Add(sVa)


        ' 300 by 550 keeps the 54, 69 and 84 heights, with Rck 1566 = 1421 + 145.
        sVa = New SpData
        sVa.ID = 4132
        sVa.WidthX = 300
        sVa.LengthZ = 550
        sVa.HeightY = 54
        sVa.Rck = 1566
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4162
        sVa.WidthX = 300
        sVa.LengthZ = 550
        sVa.HeightY = 69
        sVa.Rck = 1566
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4192
        sVa.WidthX = 300
        sVa.LengthZ = 550
        sVa.HeightY = 84
        sVa.Rck = 1566
        sl.Add(sVa)


        ' 300 by 600 is the longest 300-wide footprint, with Rck 1711 = 1566 + 145.
        sVa = New SpData
        sVa.ID = 4222
        sVa.WidthX = 300
        sVa.LengthZ = 600
        sVa.HeightY = 54
        sVa.Rck = 1711
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4252
        sVa.WidthX = 300
        sVa.LengthZ = 600
        sVa.HeightY = 69
        sVa.Rck = 1711
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4282
        sVa.WidthX = 300
        sVa.LengthZ = 600
        sVa.HeightY = 84
        sVa.Rck = 1711
        sl.Add(sVa)

        ' The 350-wide rows start with the square 350 footprint. Its heights are 63, 74, 85 and 96
        ' (step 11) and its Rck is 1156.
        sVa = New SpData
        sVa.ID = 4312
        sVa.WidthX = 350
        sVa.LengthZ = 350
        sVa.HeightY = 63
        sVa.Rck = 1156
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4342
        sVa.WidthX = 350
        sVa.LengthZ = 350
        sVa.HeightY = 74
        sVa.Rck = 1156
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4372
        sVa.WidthX = 350
        sVa.LengthZ = 350
        sVa.HeightY = 85
        sVa.Rck = 1156
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4402
        sVa.WidthX = 350
        sVa.LengthZ = 350
        sVa.HeightY = 96
        sVa.Rck = 1156
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 4432
        sVa.WidthX = 350
        sVa.LengthZ = 400
        sVa.HeightY = 54
        ' The longer 350-wide footprints use 54, 69, 84 and 99 (step 15). For width 350, Rck rises
        ' by 170 per 50 of LengthZ: 1156, 1326, 1496, 1666, 1836 and 2006.
        sVa.Rck = 1326
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4462
        sVa.WidthX = 350
        sVa.LengthZ = 400
        sVa.HeightY = 69
        sVa.Rck = 1326
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4492
        sVa.WidthX = 350
        sVa.LengthZ = 400
        sVa.HeightY = 84
        sVa.Rck = 1326
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4522
        sVa.WidthX = 350
        sVa.LengthZ = 400
        sVa.HeightY = 99
        sVa.Rck = 1326
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 4552
        sVa.WidthX = 350
        sVa.LengthZ = 450
        sVa.HeightY = 54
        ' 350 by 450 has Rck 1496, which is 1326 + 170.
        sVa.Rck = 1496
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4582
        sVa.WidthX = 350
        sVa.LengthZ = 450
        sVa.HeightY = 69
        sVa.Rck = 1496
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4612
        sVa.WidthX = 350
        sVa.LengthZ = 450
        sVa.HeightY = 84
        sVa.Rck = 1496
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4642
        sVa.WidthX = 350
        sVa.LengthZ = 450
        sVa.HeightY = 99
        sVa.Rck = 1496
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 4672
        sVa.WidthX = 350
        sVa.LengthZ = 500
        sVa.HeightY = 54
        ' 350 by 500 has Rck 1666, which is 1496 + 170.
        sVa.Rck = 1666
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4702
        sVa.WidthX = 350
        sVa.LengthZ = 500
        sVa.HeightY = 69
        sVa.Rck = 1666
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4732
        sVa.WidthX = 350
        sVa.LengthZ = 500
        sVa.HeightY = 84
        sVa.Rck = 1666
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4762
        sVa.WidthX = 350
        sVa.LengthZ = 500
        sVa.HeightY = 99
        sVa.Rck = 1666
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 4792
        sVa.WidthX = 350
        sVa.LengthZ = 550
        sVa.HeightY = 54
        ' 350 by 550 has Rck 1836, which is 1666 + 170.
        sVa.Rck = 1836
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4822
        sVa.WidthX = 350
        sVa.LengthZ = 550
        sVa.HeightY = 69
        sVa.Rck = 1836
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4852
        sVa.WidthX = 350
        sVa.LengthZ = 550
        sVa.HeightY = 84
        sVa.Rck = 1836
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4882
        sVa.WidthX = 350
        sVa.LengthZ = 550
        sVa.HeightY = 99
        sVa.Rck = 1836
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 4912
        sVa.WidthX = 350
        sVa.LengthZ = 600
        sVa.HeightY = 54
        ' 350 by 600 is the longest 350-wide footprint, with Rck 2006 = 1836 + 170, the largest
        ' Rck so far.
        sVa.Rck = 2006
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4942
        sVa.WidthX = 350
        sVa.LengthZ = 600
        sVa.HeightY = 69
        sVa.Rck = 2006
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 4972
        sVa.WidthX = 350
        sVa.LengthZ = 600
        sVa.HeightY = 84
        sVa.Rck = 2006
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5002
        sVa.WidthX = 350
        sVa.LengthZ = 600
        sVa.HeightY = 99
        sVa.Rck = 2006
        sl.Add(sVa)


        ' The 400-wide rows start with the square 400 footprint, heights 54 to 99 in steps of 15
        ' and Rck 1521. The longer 400-wide footprints begin at 69.
        sVa = New SpData
        sVa.ID = 5032
        sVa.WidthX = 400
        sVa.LengthZ = 400
        sVa.HeightY = 54
        sVa.Rck = 1521
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5062
        sVa.WidthX = 400
        sVa.LengthZ = 400
        sVa.HeightY = 69
        sVa.Rck = 1521
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5092
        sVa.WidthX = 400
        sVa.LengthZ = 400
        sVa.HeightY = 84
        sVa.Rck = 1521
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5122
        sVa.WidthX = 400
        sVa.LengthZ = 400
        sVa.HeightY = 99
        sVa.Rck = 1521
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5152
        sVa.WidthX = 400
        sVa.LengthZ = 450
        sVa.HeightY = 69
        ' For width 400, Rck rises by 195 per 50 of LengthZ through length 600: 1521, 1716, 1911,
        ' 2106 and 2301.
        sVa.Rck = 1716
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5182
        sVa.WidthX = 400
        sVa.LengthZ = 450
        sVa.HeightY = 84
        sVa.Rck = 1716
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5212
        sVa.WidthX = 400
        sVa.LengthZ = 450
        sVa.HeightY = 99
        sVa.Rck = 1716
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5242
        sVa.WidthX = 400
        sVa.LengthZ = 450
        sVa.HeightY = 114
        sVa.Rck = 1716
        sl.Add(sVa)


        sVa = New SpData
        ' The gap from the previous ID, 5242, is 32 rather than 30. From this row on, IDs no
        ' longer sit on the 1852 + 30 × n sequence. Rck 1911 = 1716 + 195.
        sVa.ID = 5274
        sVa.WidthX = 400
        sVa.LengthZ = 500
        sVa.HeightY = 69
        sVa.Rck = 1911
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5304
        sVa.WidthX = 400
        sVa.LengthZ = 500
        sVa.HeightY = 84
        sVa.Rck = 1911
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5334
        sVa.WidthX = 400
        sVa.LengthZ = 500
        sVa.HeightY = 99
        sVa.Rck = 1911
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5364
        sVa.WidthX = 400
        sVa.LengthZ = 500
        sVa.HeightY = 114
        sVa.Rck = 1911
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5396
        sVa.WidthX = 400
        sVa.LengthZ = 550
        sVa.HeightY = 69
        ' 400 by 550 offers three heights, 69, 84 and 99, with Rck 2106 = 1911 + 195.
        sVa.Rck = 2106
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5426
        sVa.WidthX = 400
        sVa.LengthZ = 550
        sVa.HeightY = 84
        sVa.Rck = 2106
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5456
        sVa.WidthX = 400
        sVa.LengthZ = 550
        sVa.HeightY = 99
        sVa.Rck = 2106
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5486
        sVa.WidthX = 400
        sVa.LengthZ = 600
        sVa.HeightY = 69
        ' 400 by 600 has Rck 2301, which is 2106 + 195.
        sVa.Rck = 2301
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5516
        sVa.WidthX = 400
        sVa.LengthZ = 600
        sVa.HeightY = 84
        sVa.Rck = 2301
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5546
        sVa.WidthX = 400
        sVa.LengthZ = 600
        sVa.HeightY = 99
        sVa.Rck = 2301
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5576
        sVa.WidthX = 400
        sVa.LengthZ = 650
        sVa.HeightY = 69
        ' 400 by 650 is the longest 400-wide footprint, and its three heights all share Rck 2496.
        sVa.Rck = 2496
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5606
        sVa.WidthX = 400
        sVa.LengthZ = 650
        sVa.HeightY = 84
        sVa.Rck = 2496
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5636
        sVa.WidthX = 400
        sVa.LengthZ = 650
        sVa.HeightY = 99
        sVa.Rck = 2496
        sl.Add(sVa)


        ' The 450-wide rows start with the square 450 footprint, heights 69 to 114 in steps of 15
        ' and Rck 1936.
        sVa = New SpData
        sVa.ID = 5666
        sVa.WidthX = 450
        sVa.LengthZ = 450
        sVa.HeightY = 69
        sVa.Rck = 1936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5696
        sVa.WidthX = 450
        sVa.LengthZ = 450
        sVa.HeightY = 84
        sVa.Rck = 1936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5726
        sVa.WidthX = 450
        sVa.LengthZ = 450
        sVa.HeightY = 99
        sVa.Rck = 1936
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5756
        sVa.WidthX = 450
        sVa.LengthZ = 450
        sVa.HeightY = 114
        sVa.Rck = 1936
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5788
        sVa.WidthX = 450
        sVa.LengthZ = 500
        sVa.HeightY = 84
        ' For width 450, Rck rises by 220 per 50 of LengthZ: 1936, 2156, 2376, 2596 and 2816 for
        ' lengths 450 to 650.
        sVa.Rck = 2156
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5818
        sVa.WidthX = 450
        sVa.LengthZ = 500
        sVa.HeightY = 99
        sVa.Rck = 2156
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5848
        sVa.WidthX = 450
        sVa.LengthZ = 500
        sVa.HeightY = 114
        sVa.Rck = 2156
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 5880
        sVa.WidthX = 450
        sVa.LengthZ = 550
        sVa.HeightY = 84
        ' 450 by 550 has Rck 2376, which is 2156 + 220, with heights 84, 99 and 114.
        sVa.Rck = 2376
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5910
        sVa.WidthX = 450
        sVa.LengthZ = 550
        sVa.HeightY = 99
        sVa.Rck = 2376
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 5940
        sVa.WidthX = 450
        sVa.LengthZ = 550
        sVa.HeightY = 114
        sVa.Rck = 2376
        sl.Add(sVa)


        ' From 450 by 600 the heights change to 70, 90 and 110, a step of 20. Rck 2596 = 2376 +
        ' 220.
        sVa = New SpData
        sVa.ID = 5972
        sVa.WidthX = 450
        sVa.LengthZ = 600
        sVa.HeightY = 70
        sVa.Rck = 2596
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6002
        sVa.WidthX = 450
        sVa.LengthZ = 600
        sVa.HeightY = 90
        sVa.Rck = 2596
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6032
        sVa.WidthX = 450
        sVa.LengthZ = 600
        sVa.HeightY = 110
        sVa.Rck = 2596
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6064
        sVa.WidthX = 450
        sVa.LengthZ = 650
        sVa.HeightY = 70
        ' 450 by 650 is the longest 450-wide footprint, with Rck 2816 = 2596 + 220.
        sVa.Rck = 2816
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6094
        sVa.WidthX = 450
        sVa.LengthZ = 650
        sVa.HeightY = 90
        sVa.Rck = 2816
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6124
        sVa.WidthX = 450
        sVa.LengthZ = 650
        sVa.HeightY = 110
        sVa.Rck = 2816
        sl.Add(sVa)


        ' The 500-wide rows start here. The square 500 footprint offers 70, 90, 110 and 130 (step
        ' 20), with Rck 2401.
        sVa = New SpData
        sVa.ID = 6156
        sVa.WidthX = 500
        sVa.LengthZ = 500
        sVa.HeightY = 70
        ' For width 500, Rck rises by 245 per 50 of LengthZ: 2401, 2646, 2891, 3136 and 3381 for
        ' lengths 500 to 700.
        sVa.Rck = 2401
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6186
        sVa.WidthX = 500
        sVa.LengthZ = 500
        sVa.HeightY = 90
        sVa.Rck = 2401
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6216
        sVa.WidthX = 500
        sVa.LengthZ = 500
        sVa.HeightY = 110
        sVa.Rck = 2401
        sl.Add(sVa)

        sVa = New SpData
        ' The gap from 6216 to 6248 is 32. From here gaps of 30 and 32 are mixed, which is why IDs
        ' must be matched by value.
        sVa.ID = 6248
        sVa.WidthX = 500
        sVa.LengthZ = 500
        sVa.HeightY = 130
        sVa.Rck = 2401
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6280
        sVa.WidthX = 500
        sVa.LengthZ = 550
        sVa.HeightY = 70
        ' 500 by 550 has Rck 2646, which is 2401 + 245.
        sVa.Rck = 2646
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6310
        sVa.WidthX = 500
        sVa.LengthZ = 550
        sVa.HeightY = 90
        sVa.Rck = 2646
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6340
        sVa.WidthX = 500
        sVa.LengthZ = 550
        sVa.HeightY = 110
        sVa.Rck = 2646
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6372
        sVa.WidthX = 500
        sVa.LengthZ = 550
        sVa.HeightY = 130
        sVa.Rck = 2646
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6404
        sVa.WidthX = 500
        sVa.LengthZ = 600
        sVa.HeightY = 70
        ' 500 by 600 has Rck 2891, which is 2646 + 245.
        sVa.Rck = 2891
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6434
        sVa.WidthX = 500
        sVa.LengthZ = 600
        sVa.HeightY = 90
        sVa.Rck = 2891
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6464
        sVa.WidthX = 500
        sVa.LengthZ = 600
        sVa.HeightY = 110
        sVa.Rck = 2891
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6496
        sVa.WidthX = 500
        sVa.LengthZ = 600
        sVa.HeightY = 130
        sVa.Rck = 2891
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6528
        sVa.WidthX = 500
        sVa.LengthZ = 650
        sVa.HeightY = 70
        ' 500 by 650 has Rck 3136, which is 2891 + 245.
        sVa.Rck = 3136
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6558
        sVa.WidthX = 500
        sVa.LengthZ = 650
        sVa.HeightY = 90
        sVa.Rck = 3136
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6588
        sVa.WidthX = 500
        sVa.LengthZ = 650
        sVa.HeightY = 110
        sVa.Rck = 3136
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6620
        sVa.WidthX = 500
        sVa.LengthZ = 650
        sVa.HeightY = 130
        sVa.Rck = 3136
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6652
        sVa.WidthX = 500
        sVa.LengthZ = 700
        sVa.HeightY = 70
        ' 500 by 700 is the longest 500-wide footprint. All four of its rows share Rck 3381 = 3136
        ' + 245, whatever their HeightY.
        sVa.Rck = 3381
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6682
        sVa.WidthX = 500
        sVa.LengthZ = 700
        sVa.HeightY = 90
        sVa.Rck = 3381
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6712
        sVa.WidthX = 500
        sVa.LengthZ = 700
        sVa.HeightY = 110
        sVa.Rck = 3381
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6744
        sVa.WidthX = 500
        sVa.LengthZ = 700
        sVa.HeightY = 130
        sVa.Rck = 3381
        sl.Add(sVa)


        ' The 550-wide rows start here: the square 550 footprint has Rck 2916, 550 by 600 has 3186
        ' and 550 by 650 has 3456. Each footprint lists four rows with HeightY between 90 and 150.
        sVa = New SpData
        sVa.ID = 6776
        sVa.WidthX = 550
        sVa.LengthZ = 550
        sVa.HeightY = 90
        sVa.Rck = 2916
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6806
        sVa.WidthX = 550
        sVa.LengthZ = 550
        sVa.HeightY = 110
        sVa.Rck = 2916
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6838
        sVa.WidthX = 550
        sVa.LengthZ = 550
        sVa.HeightY = 130
        sVa.Rck = 2916
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6870
        sVa.WidthX = 550
        sVa.LengthZ = 550
        sVa.HeightY = 150
        sVa.Rck = 2916
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 6902
        sVa.WidthX = 550
        sVa.LengthZ = 600
        sVa.HeightY = 90
        sVa.Rck = 3186
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6932
        sVa.WidthX = 550
        sVa.LengthZ = 600
        sVa.HeightY = 110
        sVa.Rck = 3186
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6964
        sVa.WidthX = 550
        sVa.LengthZ = 600
        sVa.HeightY = 130
        sVa.Rck = 3186
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 6996
        sVa.WidthX = 550
        sVa.LengthZ = 600
        sVa.HeightY = 150
        sVa.Rck = 3186
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 7028
        sVa.WidthX = 550
        sVa.LengthZ = 650
        sVa.HeightY = 90
        sVa.Rck = 3456
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7058
        sVa.WidthX = 550
        sVa.LengthZ = 650
        sVa.HeightY = 110
        sVa.Rck = 3456
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7090
        sVa.WidthX = 550
        sVa.LengthZ = 650
        sVa.HeightY = 130
        sVa.Rck = 3456
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7122
        sVa.WidthX = 550
        sVa.LengthZ = 650
        sVa.HeightY = 150
        sVa.Rck = 3456
        sl.Add(sVa)


        ' The 600-wide rows start here. 600 by 600 and 600 by 650 offer 90, 110, 130 and 150 (step
        ' 20).
        sVa = New SpData
        sVa.ID = 7154
        sVa.WidthX = 600
        sVa.LengthZ = 600
        sVa.HeightY = 90
        ' For width 600, Rck rises by 295 per 50 of LengthZ: 3481, 3776, 4071 and 4366 for lengths
        ' 600 to 750.
        sVa.Rck = 3481
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7184
        sVa.WidthX = 600
        sVa.LengthZ = 600
        sVa.HeightY = 110
        sVa.Rck = 3481
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7216
        sVa.WidthX = 600
        sVa.LengthZ = 600
        sVa.HeightY = 130
        sVa.Rck = 3481
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7248
        sVa.WidthX = 600
        sVa.LengthZ = 600
        sVa.HeightY = 150
        sVa.Rck = 3481
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 7280
        sVa.WidthX = 600
        sVa.LengthZ = 650
        sVa.HeightY = 90
        sVa.Rck = 3776
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7310
        sVa.WidthX = 600
        sVa.LengthZ = 650
        sVa.HeightY = 110
        sVa.Rck = 3776
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7342
        sVa.WidthX = 600
        sVa.LengthZ = 650
        sVa.HeightY = 130
        sVa.Rck = 3776
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7374
        sVa.WidthX = 600
        sVa.LengthZ = 650
        sVa.HeightY = 150
        sVa.Rck = 3776
        sl.Add(sVa)


        ' 600 by 700 and 600 by 750 drop the 90 height and start at 110. Rck 4071 = 3776 + 295.
        sVa = New SpData
        sVa.ID = 7406
        sVa.WidthX = 600
        sVa.LengthZ = 700
        sVa.HeightY = 110
        sVa.Rck = 4071
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7438
        sVa.WidthX = 600
        sVa.LengthZ = 700
        sVa.HeightY = 130
        sVa.Rck = 4071
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7470
        sVa.WidthX = 600
        sVa.LengthZ = 700
        sVa.HeightY = 150
        sVa.Rck = 4071
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 7502
        sVa.WidthX = 600
        sVa.LengthZ = 750
        sVa.HeightY = 110
        ' 600 by 750 has the longest LengthZ in the list, shared only with 650 by 750. Its Rck is
        ' 4366 = 4071 + 295.
        sVa.Rck = 4366
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7534
        sVa.WidthX = 600
        sVa.LengthZ = 750
        sVa.HeightY = 130
        sVa.Rck = 4366
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7566
        sVa.WidthX = 600
        sVa.LengthZ = 750
        sVa.HeightY = 150
        sVa.Rck = 4366
        sl.Add(sVa)


        ' The 650-wide rows start with the square 650 footprint, heights 110 to 170 in steps of 20
        ' and Rck 4096.
        sVa = New SpData
        sVa.ID = 7598
        sVa.WidthX = 650
        sVa.LengthZ = 650
        sVa.HeightY = 110
        sVa.Rck = 4096
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7630
        sVa.WidthX = 650
        sVa.LengthZ = 650
        sVa.HeightY = 130
        sVa.Rck = 4096
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7662
        sVa.WidthX = 650
        sVa.LengthZ = 650
        sVa.HeightY = 150
        sVa.Rck = 4096
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7694
        sVa.WidthX = 650
        sVa.LengthZ = 650
        sVa.HeightY = 170
        sVa.Rck = 4096
        sl.Add(sVa)


        ' 650 by 700 and 650 by 750 switch to heights 102, 125, 148 and 171, a step of 23. Their
        ' Rck is 4416 and 4736, 320 apart.
        sVa = New SpData
        sVa.ID = 7726
        sVa.WidthX = 650
        sVa.LengthZ = 700
        sVa.HeightY = 102
        sVa.Rck = 4416
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7758
        sVa.WidthX = 650
        sVa.LengthZ = 700
        sVa.HeightY = 125
        sVa.Rck = 4416
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7790
        sVa.WidthX = 650
        sVa.LengthZ = 700
        sVa.HeightY = 148
        sVa.Rck = 4416
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7822
        sVa.WidthX = 650
        sVa.LengthZ = 700
        sVa.HeightY = 171
        sVa.Rck = 4416
        sl.Add(sVa)


        sVa = New SpData
        sVa.ID = 7854
        sVa.WidthX = 650
        sVa.LengthZ = 750
        sVa.HeightY = 102
        ' 650 by 750 has Rck 4736, which is 4416 + 320.
        sVa.Rck = 4736
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7886
        sVa.WidthX = 650
        sVa.LengthZ = 750
        sVa.HeightY = 125
        sVa.Rck = 4736
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7918
        sVa.WidthX = 650
        sVa.LengthZ = 750
        sVa.HeightY = 148
        sVa.Rck = 4736
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 7950
        sVa.WidthX = 650
        sVa.LengthZ = 750
        sVa.HeightY = 171
        sVa.Rck = 4736
        sl.Add(sVa)


        ' The 700 by 700 footprint is the last group and has the largest WidthX. Its four heights,
        ' 102 to 171, share Rck 4761, and its IDs run from 7982 to 8078.
        sVa = New SpData
        sVa.ID = 7982
        sVa.WidthX = 700
        sVa.LengthZ = 700
        sVa.HeightY = 102
        sVa.Rck = 4761
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 8014
        sVa.WidthX = 700
        sVa.LengthZ = 700
        sVa.HeightY = 125
        sVa.Rck = 4761
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 8046
        sVa.WidthX = 700
        sVa.LengthZ = 700
        sVa.HeightY = 148
        sVa.Rck = 4761
        sl.Add(sVa)

        sVa = New SpData
        sVa.ID = 8078
        sVa.WidthX = 700
        sVa.LengthZ = 700
        sVa.HeightY = 171
        sVa.Rck = 4761
        sl.Add(sVa)


        ' Returns the fully populated list, which is not cached, so every call repeats all 205
        ' allocations.
        Return sl


    End Function
End Class
