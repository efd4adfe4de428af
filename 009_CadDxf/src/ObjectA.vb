''' <summary>
''' Appends a fixed, version-gated sequence of field markers to a caller's list of strings, one
''' entry per field in write order. GetObjects does all the work and reads nothing from CTR except
''' Version. It adds four consecutive blocks: the viewport table with its plot settings and layouts,
''' a run of pointer fields, the viewport record, and the fields that follow that record. All four
''' blocks test the same condition, so either all of them run or none do, and the entries come out
''' exactly in the order of the Add calls.
''' </summary>
Public Class ObjectA


    ''' <summary>
    ''' The constructor is empty because the class keeps no instance state, and GetObjects is
    ''' Shared, so no instance is needed.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    ''' Appends to F without clearing it, so earlier entries stay in front and a second call on the
    ''' same list doubles the sequence. For CTR.Version of 120 or more it adds 161 entries (78, 8,
    ''' 26 and 49 per block), and below that it leaves F unchanged.
    ''' </summary>
    Public Shared Sub GetObjects(CTR As SystemData.Datas, F As List(Of String))

        If CTR.Version >= 120 Then
            'Add Viewport table
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbViewportTable))
            ' A soft pointer and two text markers sit between the table's class marker and the
            ' symbol table record marker. Removing or reordering any entry shifts the index of
            ' every later one.
            F.Add(Entity.DxfMark._SoftPointerID)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbSymbolTableRecord))
            F.Add(Entity.DxfMark._Coordinates)
            ' Twenty-three double markers follow in a row, ending at a pair of coordinate markers
            ' and the detail view style marker.
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbDetailViewStyle))
            ' Four groups repeat from here, each a plot settings marker and then three layout
            ' markers. Every class marker is followed by two text markers, except the last layout,
            ' so the block ends on a layout marker.
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbPlotSettings))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbPlotSettings))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbPlotSettings))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbPlotSettings))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbLayout))
        End If
        ' Eight fields in a fixed pattern: a long integer and a text, then soft and hard pointers
        ' alternating twice, another long integer and a final soft pointer.
        If CTR.Version >= 120 Then
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._SoftPointerID)
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._SoftPointerID)
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._SoftPointerID)

        End If
        If CTR.Version >= 120 Then
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._LongInteger)
            ' The empty string is added as its own entry, so it still takes a position in the
            ' list.
            F.Add("")
            ' The viewport record's class marker; its fields run until the AcDb2DViewport marker
            ' that closes this block.
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDbViewport))
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add("")
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._HardPointerID)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            ' The next block adds no class marker of its own, so its entries follow directly after
            ' this one.
            F.Add(Entity.DxfMark._Integer(Entity.Index.AcDb2DViewport))
        End If
        If CTR.Version >= 120 Then
            ' Empty entries at the first and fourth positions of this block enclose the two text
            ' markers.
            F.Add("")
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Text)
            F.Add("")
            ' After this coordinate marker come five doubles, a text, two doubles, a long integer,
            ' a text and then fifteen doubles.
            F.Add(Entity.DxfMark._Coordinates)

            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Double)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            F.Add(Entity.DxfMark._Coordinates)
            ' The block closes with a long integer, a text and four long integers, for 49 entries
            ' in all.
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._Text)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
            F.Add(Entity.DxfMark._LongInteger)
        End If
    End Sub


End Class
