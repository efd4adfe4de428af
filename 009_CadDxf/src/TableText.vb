Public Class TableText
    ''' <summary>
    ''' Appends the STYLE table as alternating group-code and value strings to F, so F must already
    ''' hold everything that comes before this table; the fixed styles use handles 191 to 198 and
    ''' the block styles start at 200.
    ''' </summary>
    Public Shared Sub GetTableText(MySys As SystemData.Datas, ByVal F As List(Of String))

        'Tables
        Dim i As Integer

        If True Then

            Dim MySetTable(11) As String

            'style
            F.Add("0")
            F.Add("TABLE")

            F.Add("2")
            F.Add("STYLE")

            F.Add("5")
            ' Hex(90) gives "5A", the handle of the table itself.
            F.Add(Hex(90))
            F.Add("330") : F.Add("0")
            F.Add("100") : F.Add("AcDbSymbolTable")
            F.Add("70") : F.Add("0")

            Dim DimTextWidth As Double

            ' One width factor is shared by all the fixed styles; only the block styles below
            ' bring their own width.
            DimTextWidth = MySys.SetDWG.TextWidth

            '标注文字
            GetStyleTable("HZ1", MySys.SetDWG.DimTextH, DimTextWidth, MySys.SetDWG.FontFileIndex, MySys.SetDWG.BigFontIndex, 191, F)
            '标注文字 当标注文字大于 80 字符时 需要用到第二种文字
            GetStyleTable("HZ2", MySys.SetDWG.DimTextH, DimTextWidth, "", "", 192, F)
            '图号等文字
            GetStyleTable("HZ3", MySys.SetDWG.DimTextH, DimTextWidth, MySys.SetDWG.FontFileIndex, MySys.SetDWG.BigFontIndex, 194, F)
            '标题栏文字 文字高度加 1
            GetStyleTable("HZ3B", MySys.SetDWG.DimTextH + 1, DimTextWidth, MySys.SetDWG.FontFileIndex, MySys.SetDWG.BigFontIndex, 195, F)
            '序号
            GetStyleTable("HZ4", MySys.SetDWG.DimTextH, DimTextWidth, "", "", 196, F)

            'Table2
            GetStyleTable("TH3", MySys.SetDWG.HZHeight, DimTextWidth, MySys.SetDWG.FontFileIndex, MySys.SetDWG.BigFontIndex, 197, F)

            'Table3
            GetStyleTable("TH3N", MySys.SetDWG.HZHeight, DimTextWidth, MySys.SetDWG.FontFileIndex, MySys.SetDWG.BigFontIndex, 198, F)

            Dim m As Integer

            ' Each block style gets handle 200 + m; for m = 3, i = 203 and Hex writes "CB".
            If MySys.BlockFontStyle IsNot Nothing Then
                ' With a zero-length array UBound returns -1, so the loop body never runs.
                For m = 0 To UBound(MySys.BlockFontStyle)
                    i = 200 + m
                    With MySys.BlockFontStyle(m)
                        GetStyleTable(.TextStyle, .Height, .Width, .FontFile, .BigFontFile, i, F)
                    End With
                Next
            End If

            '线型形文件
            F.Add("0") : F.Add("STYLE")
            ' Hex(99) gives "63", the handle of the shape style record.
            F.Add("5") : F.Add(Hex(99))
            F.Add("330") : F.Add("0")
            F.Add("100") : F.Add("AcDbSymbolTableRecord")
            F.Add("100") : F.Add("AcDbTextStyleTableRecord")
            F.Add("2") : F.Add("")
            ' A flag of 1 marks this record as a shape file entry, which is why its name is left
            ' empty.
            F.Add("70") : F.Add("1")
            F.Add("40") : F.Add("0")
            F.Add("41") : F.Add("1")
            F.Add("50") : F.Add("0")
            F.Add("71") : F.Add("0")
            F.Add("42") : F.Add("2.5")
            F.Add("3") : F.Add("ltypeshp.shx")
            F.Add("4") : F.Add("")

            ' ENDTAB closes the table, so every STYLE record must be added before this line.
            F.Add("0") : F.Add("ENDTAB")

        End If


    End Sub
    ''' <summary>
    ''' 文字样式表生成
    ''' </summary>
    ''' <param name="StyleName">文字样式名</param>
    ''' <param name="TextH">文字样式高</param>
    ''' <param name="TextWidth">文字样式宽度系数</param>
    ''' <param name="FontFile">文字样式字体 支持text or heiti 字体</param>
    ''' <param name="BigFontFile">文字样式大字体</param>
    ''' <param name="Index5">索引</param>
    ''' <param name="F"></param>
    ''' <remarks></remarks>
    Public Shared Sub GetStyleTable(ByVal StyleName As String, ByVal TextH As Double, ByVal TextWidth As Double, ByVal FontFile As String, ByVal BigFontFile As String, ByVal Index5 As String, ByVal F As List(Of String))

        If True Then
            'Style1
            F.Add("0") : F.Add("STYLE")
            ' Index5 arrives as a string, and Hex converts it to a number first; 191 becomes "BF".
            F.Add("5") : F.Add(Hex(Index5))
            F.Add("330") : F.Add("0")
            F.Add("100") : F.Add("AcDbSymbolTableRecord")
            F.Add("100") : F.Add("AcDbTextStyleTableRecord")
            F.Add("2") : F.Add(StyleName)
            F.Add("70") : F.Add("0")
            ' The Double height is added as its string form, and the same height is written again
            ' as the last used height under group 42.
            F.Add("40") : F.Add(TextH)
            F.Add("41") : F.Add(TextWidth)
            F.Add("50") : F.Add("0")
            F.Add("71") : F.Add("0")
            F.Add("42") : F.Add(TextH)
            F.Add("3") : F.Add(FontFile)
            F.Add("4") : F.Add(BigFontFile)
        End If

    End Sub


End Class
