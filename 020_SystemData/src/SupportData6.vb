''' <summary>
''' Holds one fixed table of 51 rows. The class keeps no state, so every call to GetData rebuilds
''' the same rows from scratch.
''' </summary>
Public Class SupportData6
    ''' <summary>
    ''' Returns Nothing when MaterialData.PrivateAccess is set. Otherwise it returns a new List
    ''' built on this call, filled with newly created SpData rows, so a caller that sorts, filters
    ''' or edits the result does not change what the next caller receives. Rows are in ascending ID
    ''' and non-decreasing Rck, from 1000 up to 50000, so a caller scanning from the front meets
    ''' lower ratings first.
    ''' </summary>
    Public Shared Function GetData() As List(Of SpData)
        ' The guard runs before any row is built, so with PrivateAccess set no part of the table
        ' exists. Callers must test for Nothing rather than for an empty list, because when access
        ' is open the list always holds 51 rows.
        If MaterialData.PrivateAccess Then
            Return Nothing
        End If


        ' Rows come in pairs that share LengthZ, HeightY and Rck, with the second row 100 wider in
        ' WidthX. For example, 450 and 550 share LengthZ 305, HeightY 70 and Rck 1000. WidthX is
        ' never smaller than LengthZ anywhere in this table.
        Dim d As New List(Of SpData)
        Dim reinf As New SpData
        reinf.ID = 10544
        reinf.WidthX = 450
        reinf.LengthZ = 305
        reinf.HeightY = 70
        reinf.Rck = 1000
        d.Add(reinf)

        ' In this first run the ID rises by 40 per row (10544, 10584, 10624 and so on up to
        ' 11304).
        reinf = New SpData
        reinf.ID = 10584
        reinf.WidthX = 550
        reinf.LengthZ = 305
        reinf.HeightY = 70
        reinf.Rck = 1000
        d.Add(reinf)

        ' Each pair raises HeightY and Rck together (70/1000, 75/1250, 85/1500, 90/2000), and
        ' HeightY never falls across the whole list. Ordering the rows by Rck therefore also
        ' orders them by HeightY.
        reinf = New SpData
        reinf.ID = 10624
        reinf.WidthX = 480
        reinf.LengthZ = 330
        reinf.HeightY = 75
        reinf.Rck = 1250
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10664
        reinf.WidthX = 580
        reinf.LengthZ = 330
        reinf.HeightY = 75
        reinf.Rck = 1250
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10704
        reinf.WidthX = 500
        reinf.LengthZ = 370
        reinf.HeightY = 85
        reinf.Rck = 1500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10744
        reinf.WidthX = 600
        reinf.LengthZ = 370
        reinf.HeightY = 85
        reinf.Rck = 1500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10784
        reinf.WidthX = 560
        reinf.LengthZ = 410
        reinf.HeightY = 90
        reinf.Rck = 2000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10824
        reinf.WidthX = 660
        reinf.LengthZ = 410
        reinf.HeightY = 90
        reinf.Rck = 2000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10864
        reinf.WidthX = 590
        reinf.LengthZ = 465
        reinf.HeightY = 100
        reinf.Rck = 2500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10904
        reinf.WidthX = 690
        reinf.LengthZ = 465
        reinf.HeightY = 100
        reinf.Rck = 2500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10944
        reinf.WidthX = 640
        reinf.LengthZ = 515
        reinf.HeightY = 110
        reinf.Rck = 3000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 10984
        reinf.WidthX = 740
        reinf.LengthZ = 515
        reinf.HeightY = 110
        reinf.Rck = 3000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11024
        reinf.WidthX = 770
        reinf.LengthZ = 545
        reinf.HeightY = 120
        reinf.Rck = 3500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11064
        reinf.WidthX = 870
        reinf.LengthZ = 545
        reinf.HeightY = 120
        reinf.Rck = 3500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11104
        reinf.WidthX = 820
        reinf.LengthZ = 590
        reinf.HeightY = 130
        reinf.Rck = 4000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11144
        reinf.WidthX = 920
        reinf.LengthZ = 590
        reinf.HeightY = 130
        reinf.Rck = 4000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11184
        reinf.WidthX = 870
        reinf.LengthZ = 660
        reinf.HeightY = 140
        reinf.Rck = 5000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11224
        reinf.WidthX = 970
        reinf.LengthZ = 660
        reinf.HeightY = 140
        reinf.Rck = 5000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11264
        reinf.WidthX = 920
        reinf.LengthZ = 725
        reinf.HeightY = 150
        reinf.Rck = 6000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11304
        reinf.WidthX = 1020
        reinf.LengthZ = 725
        reinf.HeightY = 150
        reinf.Rck = 6000
        d.Add(reinf)

        ' From here the ID step widens to 42 (11304 + 42 = 11346, then 11388 and so on up to
        ' 11598). An ID cannot be derived from a row's position with a single stride.
        reinf = New SpData
        reinf.ID = 11346
        reinf.WidthX = 1000
        reinf.LengthZ = 780
        reinf.HeightY = 160
        reinf.Rck = 7000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11388
        reinf.WidthX = 1100
        reinf.LengthZ = 780
        reinf.HeightY = 160
        reinf.Rck = 7000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11430
        reinf.WidthX = 1040
        reinf.LengthZ = 820
        reinf.HeightY = 170
        reinf.Rck = 8000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11472
        reinf.WidthX = 1140
        reinf.LengthZ = 820
        reinf.HeightY = 170
        reinf.Rck = 8000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11514
        reinf.WidthX = 1090
        reinf.LengthZ = 875
        reinf.HeightY = 180
        reinf.Rck = 9000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11556
        reinf.WidthX = 1190
        reinf.LengthZ = 875
        reinf.HeightY = 180
        reinf.Rck = 9000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11598
        reinf.WidthX = 1230
        reinf.LengthZ = 930
        reinf.HeightY = 190
        reinf.Rck = 10000
        d.Add(reinf)

        ' The step becomes 44 for two rows: 11598 + 44 = 11642, then 11686.
        reinf = New SpData
        reinf.ID = 11642
        reinf.WidthX = 1330
        reinf.LengthZ = 930
        reinf.HeightY = 190
        reinf.Rck = 10000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11686
        reinf.WidthX = 1330
        reinf.LengthZ = 1025
        reinf.HeightY = 200
        reinf.Rck = 12500
        d.Add(reinf)

        ' From 11732 onward the ID step is 46 (11686 + 46 = 11732) and stays 46 through to 12698.
        reinf = New SpData
        reinf.ID = 11732
        reinf.WidthX = 1430
        reinf.LengthZ = 1025
        reinf.HeightY = 200
        reinf.Rck = 12500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11778
        reinf.WidthX = 1400
        reinf.LengthZ = 1135
        reinf.HeightY = 220
        reinf.Rck = 15000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11824
        reinf.WidthX = 1500
        reinf.LengthZ = 1135
        reinf.HeightY = 220
        reinf.Rck = 15000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11870
        reinf.WidthX = 1490
        reinf.LengthZ = 1220
        reinf.HeightY = 230
        reinf.Rck = 17500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11916
        reinf.WidthX = 1590
        reinf.LengthZ = 1220
        reinf.HeightY = 230
        reinf.Rck = 17500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 11962
        reinf.WidthX = 1550
        reinf.LengthZ = 1305
        reinf.HeightY = 250
        reinf.Rck = 20000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12008
        reinf.WidthX = 1650
        reinf.LengthZ = 1305
        reinf.HeightY = 250
        reinf.Rck = 20000
        d.Add(reinf)

        ' From Rck 22500 the pairs no longer differ by 100 in WidthX. The first row of a rating
        ' group is square (WidthX = LengthZ = 1400), and the second is only slightly wider (1430).
        reinf = New SpData
        reinf.ID = 12054
        reinf.WidthX = 1400
        reinf.LengthZ = 1400
        reinf.HeightY = 265
        reinf.Rck = 22500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12100
        reinf.WidthX = 1430
        reinf.LengthZ = 1400
        reinf.HeightY = 265
        reinf.Rck = 22500
        d.Add(reinf)

        ' Rck 25000, 27500 and 30000 each have a single square row. A lookup by Rck alone can
        ' therefore return either one row or two, depending on the rating.
        reinf = New SpData
        reinf.ID = 12146
        reinf.WidthX = 1480
        reinf.LengthZ = 1480
        reinf.HeightY = 270
        reinf.Rck = 25000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12192
        reinf.WidthX = 1540
        reinf.LengthZ = 1540
        reinf.HeightY = 275
        reinf.Rck = 27500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12238
        reinf.WidthX = 1610
        reinf.LengthZ = 1610
        reinf.HeightY = 290
        reinf.Rck = 30000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12284
        reinf.WidthX = 1670
        reinf.LengthZ = 1670
        reinf.HeightY = 295
        reinf.Rck = 32500
        d.Add(reinf)

        ' Pairs resume from 32500 to 40000, with small WidthX differences over a shared LengthZ:
        ' 1670/1730, 1740/1780, 1800/1830 and 1870/1880.
        reinf = New SpData
        reinf.ID = 12330
        reinf.WidthX = 1730
        reinf.LengthZ = 1670
        reinf.HeightY = 295
        reinf.Rck = 32500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12376
        reinf.WidthX = 1740
        reinf.LengthZ = 1740
        reinf.HeightY = 310
        reinf.Rck = 35000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12422
        reinf.WidthX = 1780
        reinf.LengthZ = 1740
        reinf.HeightY = 310
        reinf.Rck = 35000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12468
        reinf.WidthX = 1800
        reinf.LengthZ = 1800
        reinf.HeightY = 315
        reinf.Rck = 37500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12514
        reinf.WidthX = 1830
        reinf.LengthZ = 1800
        reinf.HeightY = 315
        reinf.Rck = 37500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12560
        reinf.WidthX = 1870
        reinf.LengthZ = 1870
        reinf.HeightY = 320
        reinf.Rck = 40000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12606
        reinf.WidthX = 1880
        reinf.LengthZ = 1870
        reinf.HeightY = 320
        reinf.Rck = 40000
        d.Add(reinf)

        ' The last two ratings, 45000 and 50000, jump by 5000 rather than 2500 and are single
        ' square rows (2000 and 2080). They end the table at ID 12698.
        reinf = New SpData
        reinf.ID = 12652
        reinf.WidthX = 2000
        reinf.LengthZ = 2000
        reinf.HeightY = 335
        reinf.Rck = 45000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12698
        reinf.WidthX = 2080
        reinf.LengthZ = 2080
        reinf.HeightY = 340
        reinf.Rck = 50000
        d.Add(reinf)


        ' On this path the list always has exactly 51 rows and is never empty.
        Return d
    End Function
End Class
