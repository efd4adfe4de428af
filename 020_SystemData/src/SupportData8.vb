''' <summary>
''' SupportData8 holds no state, and its constructor does nothing, so GetData can be called through
''' the class name without creating an instance.
''' </summary>
Public Class SupportData8
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds and returns a new list of 98 SpData entries, Sp1 through Sp98, in ascending ID number
    ''' order, so the result is never empty. Every call makes fresh SpData objects, so a caller can
    ''' change or reorder its copy without affecting later calls. The list is ordered by WidthX and
    ''' then by LengthZ, so a caller that wants entries ranked another way, for example by Rck, has
    ''' to sort the list itself.
    ''' </summary>
    Public Shared Function GetData() As List(Of SpData)
        Dim lstSp As List(Of SpData)

        lstSp = New List(Of SpData)
        ' The same variable is reused for every entry, which works because each step assigns it a
        ' newly created object. Setting properties on sp without a new New would change the entry
        ' already added to the list.
        Dim sp As SpData

        ' In every entry, Rck equals WidthX times LengthZ divided by 125, and HeightY plays no
        ' part. For example, Sp1 gives 150 × 180 = 27000, and 27000 / 125 = 216. A new entry added
        ' by hand should follow the same relation to stay consistent with the rest.
        sp = New SpData With {.ID = "Sp1", .WidthX = 150, .LengthZ = 180, .HeightY = 28, .Rck = 216}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp2", .WidthX = 150, .LengthZ = 180, .HeightY = 21, .Rck = 216}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp3", .WidthX = 150, .LengthZ = 180, .HeightY = 14, .Rck = 216}
        lstSp.Add(sp)

        ' Inside the 150 width group, each length comes in heights 28, 21 and 14. Rck grows with
        ' length: 200 × 150 / 125 = 240.
        sp = New SpData With {.ID = "Sp4", .WidthX = 150, .LengthZ = 200, .HeightY = 28, .Rck = 240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp5", .WidthX = 150, .LengthZ = 200, .HeightY = 21, .Rck = 240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp6", .WidthX = 150, .LengthZ = 200, .HeightY = 14, .Rck = 240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp7", .WidthX = 150, .LengthZ = 250, .HeightY = 28, .Rck = 300}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp8", .WidthX = 150, .LengthZ = 250, .HeightY = 21, .Rck = 300}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp9", .WidthX = 150, .LengthZ = 250, .HeightY = 14, .Rck = 300}
        lstSp.Add(sp)

        ' Sp10 to Sp12 are the longest entries of the 150 width group, with 150 × 300 / 125 = 360.
        ' IDs are strings, so sorting them as text would put Sp10 before Sp2, and only list
        ' position gives the numeric order.
        sp = New SpData With {.ID = "Sp10", .WidthX = 150, .LengthZ = 300, .HeightY = 28, .Rck = 360}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp11", .WidthX = 150, .LengthZ = 300, .HeightY = 21, .Rck = 360}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp12", .WidthX = 150, .LengthZ = 300, .HeightY = 14, .Rck = 360}
        lstSp.Add(sp)

        ' The single 180 width footprint uses heights 35, 28 and 21, and 180 × 400 / 125 = 576.
        ' Rck does not rise steadily through the list, because these 576 entries come before Sp16
        ' at 480.
        sp = New SpData With {.ID = "Sp13", .WidthX = 180, .LengthZ = 400, .HeightY = 35, .Rck = 576}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp14", .WidthX = 180, .LengthZ = 400, .HeightY = 28, .Rck = 576}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp15", .WidthX = 180, .LengthZ = 400, .HeightY = 21, .Rck = 576}
        lstSp.Add(sp)

        ' The 200 × 300 footprint has six entries, Sp16 to Sp21, split into two descending height
        ' runs, 35/28/21 and then 37/27/17.
        sp = New SpData With {.ID = "Sp16", .WidthX = 200, .LengthZ = 300, .HeightY = 35, .Rck = 480}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp17", .WidthX = 200, .LengthZ = 300, .HeightY = 28, .Rck = 480}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp18", .WidthX = 200, .LengthZ = 300, .HeightY = 21, .Rck = 480}
        lstSp.Add(sp)

        ' Sp19 to Sp21 have the same footprint and the same Rck of 480 as Sp16 to Sp18, so width,
        ' length and Rck together do not pick out one entry. HeightY is what tells them apart.
        sp = New SpData With {.ID = "Sp19", .WidthX = 200, .LengthZ = 300, .HeightY = 37, .Rck = 480}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp20", .WidthX = 200, .LengthZ = 300, .HeightY = 27, .Rck = 480}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp21", .WidthX = 200, .LengthZ = 300, .HeightY = 17, .Rck = 480}
        lstSp.Add(sp)

        ' From here on, the 200 width lengths 400, 500 and 560 each use the 37/27/17 height run,
        ' giving Rck values of 640, 800 and 896.
        sp = New SpData With {.ID = "Sp22", .WidthX = 200, .LengthZ = 400, .HeightY = 37, .Rck = 640}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp23", .WidthX = 200, .LengthZ = 400, .HeightY = 27, .Rck = 640}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp24", .WidthX = 200, .LengthZ = 400, .HeightY = 17, .Rck = 640}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp25", .WidthX = 200, .LengthZ = 500, .HeightY = 37, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp26", .WidthX = 200, .LengthZ = 500, .HeightY = 27, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp27", .WidthX = 200, .LengthZ = 500, .HeightY = 17, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp28", .WidthX = 200, .LengthZ = 560, .HeightY = 37, .Rck = 896}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp29", .WidthX = 200, .LengthZ = 560, .HeightY = 27, .Rck = 896}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp30", .WidthX = 200, .LengthZ = 560, .HeightY = 17, .Rck = 896}
        lstSp.Add(sp)

        ' The 250 width group adds a height of 47. Lengths 300 to 400 each have four heights,
        ' 47/37/27/17, with 250 × 300 / 125 = 600.
        sp = New SpData With {.ID = "Sp31", .WidthX = 250, .LengthZ = 300, .HeightY = 47, .Rck = 600}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp32", .WidthX = 250, .LengthZ = 300, .HeightY = 37, .Rck = 600}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp33", .WidthX = 250, .LengthZ = 300, .HeightY = 27, .Rck = 600}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp34", .WidthX = 250, .LengthZ = 300, .HeightY = 17, .Rck = 600}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp35", .WidthX = 250, .LengthZ = 350, .HeightY = 47, .Rck = 700}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp36", .WidthX = 250, .LengthZ = 350, .HeightY = 37, .Rck = 700}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp37", .WidthX = 250, .LengthZ = 350, .HeightY = 27, .Rck = 700}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp38", .WidthX = 250, .LengthZ = 350, .HeightY = 17, .Rck = 700}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp39", .WidthX = 250, .LengthZ = 400, .HeightY = 47, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp40", .WidthX = 250, .LengthZ = 400, .HeightY = 37, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp41", .WidthX = 250, .LengthZ = 400, .HeightY = 27, .Rck = 800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp42", .WidthX = 250, .LengthZ = 400, .HeightY = 17, .Rck = 800}
        lstSp.Add(sp)

        ' Lengths 500 and 600 in the 250 width group have only three heights each, with no 17
        ' entry. Their Rck values are 1000 and 1200.
        sp = New SpData With {.ID = "Sp43", .WidthX = 250, .LengthZ = 500, .HeightY = 47, .Rck = 1000}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp44", .WidthX = 250, .LengthZ = 500, .HeightY = 37, .Rck = 1000}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp45", .WidthX = 250, .LengthZ = 500, .HeightY = 27, .Rck = 1000}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp46", .WidthX = 250, .LengthZ = 600, .HeightY = 47, .Rck = 1200}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp47", .WidthX = 250, .LengthZ = 600, .HeightY = 37, .Rck = 1200}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp48", .WidthX = 250, .LengthZ = 600, .HeightY = 27, .Rck = 1200}
        lstSp.Add(sp)

        ' The 300 width group moves its height run up to 57/47/37/27. Its first footprint gives
        ' 300 × 350 / 125 = 840.
        sp = New SpData With {.ID = "Sp49", .WidthX = 300, .LengthZ = 350, .HeightY = 57, .Rck = 840}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp50", .WidthX = 300, .LengthZ = 350, .HeightY = 47, .Rck = 840}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp51", .WidthX = 300, .LengthZ = 350, .HeightY = 37, .Rck = 840}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp52", .WidthX = 300, .LengthZ = 350, .HeightY = 27, .Rck = 840}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp53", .WidthX = 300, .LengthZ = 400, .HeightY = 57, .Rck = 960}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp54", .WidthX = 300, .LengthZ = 400, .HeightY = 47, .Rck = 960}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp55", .WidthX = 300, .LengthZ = 400, .HeightY = 37, .Rck = 960}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp56", .WidthX = 300, .LengthZ = 400, .HeightY = 27, .Rck = 960}
        lstSp.Add(sp)

        ' For a length of 480, the Rck is 300 × 480 / 125 = 1152.
        sp = New SpData With {.ID = "Sp57", .WidthX = 300, .LengthZ = 480, .HeightY = 57, .Rck = 1152}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp58", .WidthX = 300, .LengthZ = 480, .HeightY = 47, .Rck = 1152}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp59", .WidthX = 300, .LengthZ = 480, .HeightY = 37, .Rck = 1152}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp60", .WidthX = 300, .LengthZ = 480, .HeightY = 27, .Rck = 1152}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp61", .WidthX = 300, .LengthZ = 560, .HeightY = 57, .Rck = 1344}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp62", .WidthX = 300, .LengthZ = 560, .HeightY = 47, .Rck = 1344}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp63", .WidthX = 300, .LengthZ = 560, .HeightY = 37, .Rck = 1344}
        lstSp.Add(sp)

        ' Sp64 and Sp65 add heights 50 and 36 to the 300 × 560 footprint after the 57/47/37 run.
        ' The heights in this footprint therefore run 57, 47, 37, 50, 36 and do not descend
        ' throughout.
        sp = New SpData With {.ID = "Sp64", .WidthX = 300, .LengthZ = 560, .HeightY = 50, .Rck = 1344}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp65", .WidthX = 300, .LengthZ = 560, .HeightY = 36, .Rck = 1344}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp66", .WidthX = 300, .LengthZ = 600, .HeightY = 57, .Rck = 1440}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp67", .WidthX = 300, .LengthZ = 600, .HeightY = 47, .Rck = 1440}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp68", .WidthX = 300, .LengthZ = 600, .HeightY = 37, .Rck = 1440}
        lstSp.Add(sp)

        ' The 300 × 600 footprint repeats the same pattern: heights 57/47/37 and then 50/36, all
        ' with Rck 1440.
        sp = New SpData With {.ID = "Sp69", .WidthX = 300, .LengthZ = 600, .HeightY = 50, .Rck = 1440}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp70", .WidthX = 300, .LengthZ = 600, .HeightY = 36, .Rck = 1440}
        lstSp.Add(sp)

        ' The 350 width group has a single length, 600, with seven heights from 67 down to 36 in
        ' two runs. Its Rck is 350 × 600 / 125 = 1680.
        sp = New SpData With {.ID = "Sp71", .WidthX = 350, .LengthZ = 600, .HeightY = 67, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp72", .WidthX = 350, .LengthZ = 600, .HeightY = 57, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp73", .WidthX = 350, .LengthZ = 600, .HeightY = 47, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp74", .WidthX = 350, .LengthZ = 600, .HeightY = 37, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp75", .WidthX = 350, .LengthZ = 600, .HeightY = 64, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp76", .WidthX = 350, .LengthZ = 600, .HeightY = 50, .Rck = 1680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp77", .WidthX = 350, .LengthZ = 600, .HeightY = 36, .Rck = 1680}
        lstSp.Add(sp)

        ' The 400 width group uses the height run 78/64/50 for lengths 560 and 630, giving 1792
        ' and 2016.
        sp = New SpData With {.ID = "Sp78", .WidthX = 400, .LengthZ = 560, .HeightY = 78, .Rck = 1792}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp79", .WidthX = 400, .LengthZ = 560, .HeightY = 64, .Rck = 1792}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp80", .WidthX = 400, .LengthZ = 560, .HeightY = 50, .Rck = 1792}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp81", .WidthX = 400, .LengthZ = 630, .HeightY = 78, .Rck = 2016}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp82", .WidthX = 400, .LengthZ = 630, .HeightY = 64, .Rck = 2016}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp83", .WidthX = 400, .LengthZ = 630, .HeightY = 50, .Rck = 2016}
        lstSp.Add(sp)

        ' The 500 width group uses heights 92/78/64 for every length from 560 to 750. Those
        ' entries hold the tallest HeightY in the list, 92.
        sp = New SpData With {.ID = "Sp84", .WidthX = 500, .LengthZ = 560, .HeightY = 92, .Rck = 2240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp85", .WidthX = 500, .LengthZ = 560, .HeightY = 78, .Rck = 2240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp86", .WidthX = 500, .LengthZ = 560, .HeightY = 64, .Rck = 2240}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp87", .WidthX = 500, .LengthZ = 600, .HeightY = 92, .Rck = 2400}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp88", .WidthX = 500, .LengthZ = 600, .HeightY = 78, .Rck = 2400}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp89", .WidthX = 500, .LengthZ = 600, .HeightY = 64, .Rck = 2400}
        lstSp.Add(sp)

        ' For a length of 670, the Rck is 500 × 670 / 125 = 2680.
        sp = New SpData With {.ID = "Sp90", .WidthX = 500, .LengthZ = 670, .HeightY = 92, .Rck = 2680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp91", .WidthX = 500, .LengthZ = 670, .HeightY = 78, .Rck = 2680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp92", .WidthX = 500, .LengthZ = 670, .HeightY = 64, .Rck = 2680}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp93", .WidthX = 500, .LengthZ = 700, .HeightY = 92, .Rck = 2800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp94", .WidthX = 500, .LengthZ = 700, .HeightY = 78, .Rck = 2800}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp95", .WidthX = 500, .LengthZ = 700, .HeightY = 64, .Rck = 2800}
        lstSp.Add(sp)

        ' Sp96 to Sp98 are the last entries and share the largest footprint and the largest Rck in
        ' the catalogue: 500 × 750 / 125 = 3000.
        sp = New SpData With {.ID = "Sp96", .WidthX = 500, .LengthZ = 750, .HeightY = 92, .Rck = 3000}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp97", .WidthX = 500, .LengthZ = 750, .HeightY = 78, .Rck = 3000}
        lstSp.Add(sp)

        sp = New SpData With {.ID = "Sp98", .WidthX = 500, .LengthZ = 750, .HeightY = 64, .Rck = 3000}
        lstSp.Add(sp)

        ' The list goes back with all 98 entries in the order they were added.
        Return lstSp
    End Function

End Class
