Imports RDotNet.Maths
Imports System.Drawing

''' <summary>
''' AutoCAD色盘之中的基本颜色，由1-127,128-255应该是颜色的明暗替代，
''' 可以转换为HPGL;ShowDXF的色彩数据
''' </summary>
''' <remarks></remarks>
Public Class ColorIndex

    ''' <summary>
    ''' Palette cache holding 256 lists, one per palette number, each with four Doubles in the
    ''' order palette number, R, G, B, copied from GetTrueColor. GetColorRGB reads positions 1
    ''' to 3 and GetColorIndex compares against those same positions, so the column order inside
    ''' each list must not change. Position 0 is never read by this class. The shown code fills
    ''' the field once in the constructor and never replaces or edits it, so every lookup on one
    ''' instance sees the same table.
    ''' </summary>
    Dim TrueColorID() As List(Of Double)

    ''' <summary>
    ''' Builds the cache eagerly, so every lookup method can index TrueColorID straight away
    ''' without checking for Nothing. Each new instance rebuilds the whole 256-row table,
    ''' because GetTrueColor allocates and fills a fresh array on every call. Code that creates
    ''' many instances repeats this work each time, while one shared instance builds it only
    ''' once.
    ''' </summary>
    Sub New()
        TrueColorID = GetTrueColorID()
    End Sub

    ''' <summary>
    ''' 根据RGB颜色向量值返回颜色索引号，找不到则返回-1
    ''' </summary>
    ''' <param name="RGB"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Index(RGB As RGBData) As Integer
        Get
            ' Passes the work to the RGBData overload of GetColorIndex, so the
            ' default-property form palette(rgb) gives the same first-match result, including
            ' -1 when no row matches. That overload has no As clause, so its result arrives
            ' typed as Object. Assigning it to an Integer here converts it back.
            Dim ID As Integer = Me.GetColorIndex(RGB)
            ' Always a palette number from 0 to 255, or -1; the conversion above cannot
            ' produce any other value.
            Return ID
        End Get
    End Property

    ''' <summary>
    ''' 获取颜色值向量
    ''' </summary>
    ''' <param name="Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColorRGB(Index As Integer) As RGBData
        ' Direct lookup with no search: Index picks the row, and positions 1, 2 and 3 of that
        ' row become R, G and B. For example, GetColorRGB(8) returns 128, 128, 128 and
        ' GetColorRGB(1) returns 255, 0, 0. Index must lie in 0 to 255. No range check is done
        ' first, so any other value makes the array access throw IndexOutOfRangeException
        ' instead of returning a default colour.
        Dim RGB As RGBData
        RGB.R = TrueColorID(Index)(1)
        RGB.G = TrueColorID(Index)(2)
        RGB.B = TrueColorID(Index)(3)
        Return RGB
    End Function

    ''' <summary>
    ''' 根据RGB颜色向量值返回颜色索引号，找不到则返回-1
    ''' </summary>
    ''' <param name="RGB">RGB颜色向量值</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColorIndex(RGB As RGBData)
        ' Reverse lookup by a linear scan over all 256 rows, so one call makes up to 256 row
        ' comparisons, and a colour that is not in the palette always costs the full 256. The
        ' function has no As clause, so its declared result type is Object, although the value
        ' it returns is always an Integer.
        Dim i%
        ' -1 is the not-found result. It survives only when the loop below finds no row equal
        ' to the input on all three channels.
        Dim ID% = -1

        ' UBound of the cache is 255, so rows 0 to 255 are tried in ascending order, and that
        ' order decides the result. Several palette numbers hold the same RGB values: rows 1
        ' and 10 both hold 255, 0, 0, rows 7 and 255 both hold 255, 255, 255, and the pairs
        ' 2/50, 3/90, 4/130, 5/170 and 6/210 match in the same way. The lower number always
        ' wins, so GetColorIndex(GetColorRGB(10)) returns 1, not 10.
        For i = 0 To UBound(TrueColorID)
            ' Adds up the absolute channel differences. No term can be negative, so the sum is
            ' zero only when all three channels are equal. This makes it an exact-match test,
            ' not a nearest-colour search. Example: input 255, 127, 126 against row 11 (255,
            ' 127, 127) gives 0 + 0 + 1 = 1, so row 11 is rejected, and with no other equal
            ' row the result is -1. Every table value is a whole number, so an input with a
            ' fractional channel such as 127.5 never matches.
            If Math.Abs(RGB.R - TrueColorID(i)(1)) +
                   Math.Abs(RGB.G - TrueColorID(i)(2)) +
                   Math.Abs(RGB.B - TrueColorID(i)(3)) = 0 Then
                ' The loop counter equals the palette number, because row i of the cache was
                ' built from row i of GetTrueColor.
                ID = i
                ' Stops at the first match. Leaving the loop here is what keeps the lowest
                ' palette number among the duplicate rows. Scanning on would let a later
                ' duplicate overwrite ID.
                Exit For
            End If
        Next

        ' Either the first matching palette number, 0 to 255, or -1; no other value can come
        ' out.
        Return ID
    End Function

    ''' <summary>
    ''' 根据RGB颜色向量值返回颜色索引号，找不到则返回-1
    ''' </summary>
    ''' <param name="color">Color对象，用于处理Win32中的颜色判断</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetColorIndex(color As Color)
        ' Copies only the red, green and blue bytes of the Color and drops alpha. A fully
        ' transparent colour whose channels are 255, 255, 255 therefore matches row 7, just as
        ' opaque white does. Each channel is a Byte from 0 to 255, so the values are always
        ' whole and within the range the table uses.
        Dim RGBData As New RGBData With {
                .R = color.R,
                .G = color.G,
                .B = color.B
             }

        ' Uses the same exact-match scan, so the result, the tie-breaking toward the lower
        ' number and the -1 for colours outside the palette are the same as for the RGBData
        ' overload. A screen colour that differs from a palette row by even one unit in one
        ' channel reports -1.
        Return Me.GetColorIndex(RGBData)
    End Function

    ''' <summary>
    ''' 获取所有的颜色
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTrueColorID() As List(Of Double)()
        ' Turns the 256-by-4 array from GetTrueColor into an array of lists, row by row. Each
        ' list keeps the same four columns in the same order. Every call builds new lists from
        ' a new array, so a caller that changes the returned lists does not change the cache
        ' that an existing instance already holds.
        Dim color#(,)
        ' In VB the bound 255 is the highest index, so this gives 256 slots, one for each
        ' palette number from 0 to 255.
        Dim List(255) As List(Of Double)

        ' The loops below assume exactly 256 rows and 4 columns. If GetTrueColor returned a
        ' smaller array, the copy would throw IndexOutOfRangeException.
        color = GetTrueColor()

        ' Each row gets its own new list, so no two palette numbers share a list instance.
        For i = 0 To 255
            List(i) = New List(Of Double)

            ' All four columns are copied, including column 0, so R, G and B stay at positions
            ' 1, 2 and 3 in each list, which is where GetColorRGB and GetColorIndex read them.
            ' Starting this loop at 1 would move R to position 0 and shift every channel read
            ' by both methods.
            For j = 0 To 3
                List(i).Add(color(i, j))
            Next
        Next

        ' Returns the array with all 256 slots filled; none is left as Nothing.
        Return List
    End Function

    ''' <summary>
    ''' 真彩颜色表
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetTrueColor() As Double(,)
        ' The palette table is 256 rows by 4 columns. Column 0 repeats the row's own number,
        ' and columns 1 to 3 hold R, G and B, each a whole number from 0 to 255. Every row is
        ' written out explicitly below, and any row left unwritten would keep the default 0 in
        ' all columns. When editing a row, keep its channels whole, because GetColorIndex only
        ' matches values exactly.
        Dim TrueColors(255, 3) As Double

        ' Row 0 is all zeros, so the colour 0, 0, 0 looks up to palette number 0. No other row
        ' holds 0, 0, 0, so that reverse lookup has only one possible answer.
        TrueColors(0, 0) = 0
        TrueColors(0, 1) = 0
        TrueColors(0, 2) = 0
        TrueColors(0, 3) = 0
        ' Rows 1 to 7 use only the channel values 0 and 255: 255,0,0; 255,255,0; 0,255,0;
        ' 0,255,255; 0,0,255; 255,0,255; 255,255,255. Each of these triples appears again
        ' further down the table, and because the scan runs upward, reverse lookup always
        ' returns these low numbers for them.
        TrueColors(1, 0) = 1
        TrueColors(1, 1) = 255
        TrueColors(1, 2) = 0
        TrueColors(1, 3) = 0
        TrueColors(2, 0) = 2
        TrueColors(2, 1) = 255
        TrueColors(2, 2) = 255
        TrueColors(2, 3) = 0
        TrueColors(3, 0) = 3
        TrueColors(3, 1) = 0
        TrueColors(3, 2) = 255
        TrueColors(3, 3) = 0
        TrueColors(4, 0) = 4
        TrueColors(4, 1) = 0
        TrueColors(4, 2) = 255
        TrueColors(4, 3) = 255
        TrueColors(5, 0) = 5
        TrueColors(5, 1) = 0
        TrueColors(5, 2) = 0
        TrueColors(5, 3) = 255
        TrueColors(6, 0) = 6
        TrueColors(6, 1) = 255
        TrueColors(6, 2) = 0
        TrueColors(6, 3) = 255
        TrueColors(7, 0) = 7
        TrueColors(7, 1) = 255
        TrueColors(7, 2) = 255
        TrueColors(7, 3) = 255
        ' Rows 8 and 9 are greys with all three channels equal, at 128 and 192. Neither value
        ' appears as an equal-channel grey anywhere else, so looking up either grey gives a
        ' single possible answer.
        TrueColors(8, 0) = 8
        TrueColors(8, 1) = 128
        TrueColors(8, 2) = 128
        TrueColors(8, 3) = 128
        TrueColors(9, 0) = 9
        TrueColors(9, 1) = 192
        TrueColors(9, 2) = 192
        TrueColors(9, 3) = 192
        ' Rows 10 to 249 form 24 blocks of ten rows each. In every block the even rows scale
        ' the block's leading channel through 255, 204, 153, 127 and 76. Each odd row moves
        ' every channel of the row before it halfway toward that row's leading level, rounding
        ' down. In rows 10 to 19, for example, 255,0,0 becomes 255,127,127, 204,0,0 becomes
        ' 204,102,102, and 76,0,0 becomes 76,38,38.
        TrueColors(10, 0) = 10
        TrueColors(10, 1) = 255
        TrueColors(10, 2) = 0
        TrueColors(10, 3) = 0
        TrueColors(11, 0) = 11
        TrueColors(11, 1) = 255
        TrueColors(11, 2) = 127
        TrueColors(11, 3) = 127
        TrueColors(12, 0) = 12
        TrueColors(12, 1) = 204
        TrueColors(12, 2) = 0
        TrueColors(12, 3) = 0
        TrueColors(13, 0) = 13
        TrueColors(13, 1) = 204
        TrueColors(13, 2) = 102
        TrueColors(13, 3) = 102
        TrueColors(14, 0) = 14
        TrueColors(14, 1) = 153
        TrueColors(14, 2) = 0
        TrueColors(14, 3) = 0
        TrueColors(15, 0) = 15
        TrueColors(15, 1) = 153
        TrueColors(15, 2) = 76
        TrueColors(15, 3) = 76
        TrueColors(16, 0) = 16
        TrueColors(16, 1) = 127
        TrueColors(16, 2) = 0
        TrueColors(16, 3) = 0
        TrueColors(17, 0) = 17
        TrueColors(17, 1) = 127
        TrueColors(17, 2) = 63
        TrueColors(17, 3) = 63
        TrueColors(18, 0) = 18
        TrueColors(18, 1) = 76
        TrueColors(18, 2) = 0
        TrueColors(18, 3) = 0
        TrueColors(19, 0) = 19
        TrueColors(19, 1) = 76
        TrueColors(19, 2) = 38
        TrueColors(19, 3) = 38
        ' Here the second channel steps up from the previous block, and the darker even rows
        ' scale it with the lead: 63, 51, 38, 31, 19 against 255, 204, 153, 127, 76. Worked
        ' odd row: row 21 moves G from 63 halfway to 255, giving 159, and B from 0 halfway,
        ' giving 127.
        TrueColors(20, 0) = 20
        TrueColors(20, 1) = 255
        TrueColors(20, 2) = 63
        TrueColors(20, 3) = 0
        TrueColors(21, 0) = 21
        TrueColors(21, 1) = 255
        TrueColors(21, 2) = 159
        TrueColors(21, 3) = 127
        TrueColors(22, 0) = 22
        TrueColors(22, 1) = 204
        TrueColors(22, 2) = 51
        TrueColors(22, 3) = 0
        TrueColors(23, 0) = 23
        TrueColors(23, 1) = 204
        TrueColors(23, 2) = 127
        TrueColors(23, 3) = 102
        TrueColors(24, 0) = 24
        TrueColors(24, 1) = 153
        TrueColors(24, 2) = 38
        TrueColors(24, 3) = 0
        TrueColors(25, 0) = 25
        TrueColors(25, 1) = 153
        TrueColors(25, 2) = 95
        TrueColors(25, 3) = 76
        TrueColors(26, 0) = 26
        TrueColors(26, 1) = 127
        TrueColors(26, 2) = 31
        TrueColors(26, 3) = 0
        TrueColors(27, 0) = 27
        TrueColors(27, 1) = 127
        TrueColors(27, 2) = 79
        TrueColors(27, 3) = 63
        TrueColors(28, 0) = 28
        TrueColors(28, 1) = 76
        TrueColors(28, 2) = 19
        TrueColors(28, 3) = 0
        TrueColors(29, 0) = 29
        TrueColors(29, 1) = 76
        TrueColors(29, 2) = 47
        TrueColors(29, 3) = 38
        TrueColors(30, 0) = 30
        TrueColors(30, 1) = 255
        TrueColors(30, 2) = 127
        TrueColors(30, 3) = 0
        TrueColors(31, 0) = 31
        TrueColors(31, 1) = 255
        TrueColors(31, 2) = 191
        TrueColors(31, 3) = 127
        TrueColors(32, 0) = 32
        TrueColors(32, 1) = 204
        TrueColors(32, 2) = 102
        TrueColors(32, 3) = 0
        TrueColors(33, 0) = 33
        TrueColors(33, 1) = 204
        TrueColors(33, 2) = 153
        TrueColors(33, 3) = 102
        TrueColors(34, 0) = 34
        TrueColors(34, 1) = 153
        TrueColors(34, 2) = 76
        TrueColors(34, 3) = 0
        TrueColors(35, 0) = 35
        TrueColors(35, 1) = 153
        TrueColors(35, 2) = 114
        TrueColors(35, 3) = 76
        TrueColors(36, 0) = 36
        TrueColors(36, 1) = 127
        TrueColors(36, 2) = 63
        TrueColors(36, 3) = 0
        TrueColors(37, 0) = 37
        TrueColors(37, 1) = 127
        TrueColors(37, 2) = 95
        TrueColors(37, 3) = 63
        TrueColors(38, 0) = 38
        TrueColors(38, 1) = 76
        TrueColors(38, 2) = 38
        TrueColors(38, 3) = 0
        TrueColors(39, 0) = 39
        TrueColors(39, 1) = 76
        TrueColors(39, 2) = 57
        TrueColors(39, 3) = 38
        TrueColors(40, 0) = 40
        TrueColors(40, 1) = 255
        TrueColors(40, 2) = 191
        TrueColors(40, 3) = 0
        TrueColors(41, 0) = 41
        TrueColors(41, 1) = 255
        TrueColors(41, 2) = 223
        TrueColors(41, 3) = 127
        TrueColors(42, 0) = 42
        TrueColors(42, 1) = 204
        TrueColors(42, 2) = 153
        TrueColors(42, 3) = 0
        TrueColors(43, 0) = 43
        TrueColors(43, 1) = 204
        TrueColors(43, 2) = 178
        TrueColors(43, 3) = 102
        TrueColors(44, 0) = 44
        TrueColors(44, 1) = 153
        TrueColors(44, 2) = 114
        TrueColors(44, 3) = 0
        TrueColors(45, 0) = 45
        TrueColors(45, 1) = 153
        TrueColors(45, 2) = 133
        TrueColors(45, 3) = 76
        TrueColors(46, 0) = 46
        TrueColors(46, 1) = 127
        TrueColors(46, 2) = 95
        TrueColors(46, 3) = 0
        TrueColors(47, 0) = 47
        TrueColors(47, 1) = 127
        TrueColors(47, 2) = 111
        TrueColors(47, 3) = 63
        TrueColors(48, 0) = 48
        TrueColors(48, 1) = 76
        TrueColors(48, 2) = 57
        TrueColors(48, 3) = 0
        TrueColors(49, 0) = 49
        TrueColors(49, 1) = 76
        TrueColors(49, 2) = 66
        TrueColors(49, 3) = 38
        ' Row 50 holds 255, 255, 0, the same as row 2. Because the scan stops at row 2 first,
        ' GetColorIndex never returns 50, although GetColorRGB(50) still reads this row
        ' normally.
        TrueColors(50, 0) = 50
        TrueColors(50, 1) = 255
        TrueColors(50, 2) = 255
        TrueColors(50, 3) = 0
        TrueColors(51, 0) = 51
        TrueColors(51, 1) = 255
        TrueColors(51, 2) = 255
        TrueColors(51, 3) = 127
        TrueColors(52, 0) = 52
        TrueColors(52, 1) = 204
        TrueColors(52, 2) = 204
        TrueColors(52, 3) = 0
        TrueColors(53, 0) = 53
        TrueColors(53, 1) = 204
        TrueColors(53, 2) = 204
        TrueColors(53, 3) = 102
        TrueColors(54, 0) = 54
        TrueColors(54, 1) = 153
        TrueColors(54, 2) = 153
        TrueColors(54, 3) = 0
        TrueColors(55, 0) = 55
        TrueColors(55, 1) = 153
        TrueColors(55, 2) = 153
        TrueColors(55, 3) = 76
        TrueColors(56, 0) = 56
        TrueColors(56, 1) = 127
        TrueColors(56, 2) = 127
        TrueColors(56, 3) = 0
        TrueColors(57, 0) = 57
        TrueColors(57, 1) = 127
        TrueColors(57, 2) = 127
        TrueColors(57, 3) = 63
        TrueColors(58, 0) = 58
        TrueColors(58, 1) = 76
        TrueColors(58, 2) = 76
        TrueColors(58, 3) = 0
        TrueColors(59, 0) = 59
        TrueColors(59, 1) = 76
        TrueColors(59, 2) = 76
        TrueColors(59, 3) = 38
        ' From this block on, the leading channel moves from red to green, and red steps down
        ' through 191, 127 and 63 over the following blocks while green stays at the block's
        ' level.
        TrueColors(60, 0) = 60
        TrueColors(60, 1) = 191
        TrueColors(60, 2) = 255
        TrueColors(60, 3) = 0
        TrueColors(61, 0) = 61
        TrueColors(61, 1) = 223
        TrueColors(61, 2) = 255
        TrueColors(61, 3) = 127
        TrueColors(62, 0) = 62
        TrueColors(62, 1) = 153
        TrueColors(62, 2) = 204
        TrueColors(62, 3) = 0
        TrueColors(63, 0) = 63
        TrueColors(63, 1) = 178
        TrueColors(63, 2) = 204
        TrueColors(63, 3) = 102
        TrueColors(64, 0) = 64
        TrueColors(64, 1) = 114
        TrueColors(64, 2) = 153
        TrueColors(64, 3) = 0
        TrueColors(65, 0) = 65
        TrueColors(65, 1) = 133
        TrueColors(65, 2) = 153
        TrueColors(65, 3) = 76
        TrueColors(66, 0) = 66
        TrueColors(66, 1) = 95
        TrueColors(66, 2) = 127
        TrueColors(66, 3) = 0
        TrueColors(67, 0) = 67
        TrueColors(67, 1) = 111
        TrueColors(67, 2) = 127
        TrueColors(67, 3) = 63
        TrueColors(68, 0) = 68
        TrueColors(68, 1) = 57
        TrueColors(68, 2) = 76
        TrueColors(68, 3) = 0
        TrueColors(69, 0) = 69
        TrueColors(69, 1) = 66
        TrueColors(69, 2) = 76
        TrueColors(69, 3) = 38
        TrueColors(70, 0) = 70
        TrueColors(70, 1) = 127
        TrueColors(70, 2) = 255
        TrueColors(70, 3) = 0
        TrueColors(71, 0) = 71
        TrueColors(71, 1) = 191
        TrueColors(71, 2) = 255
        TrueColors(71, 3) = 127
        TrueColors(72, 0) = 72
        TrueColors(72, 1) = 102
        TrueColors(72, 2) = 204
        TrueColors(72, 3) = 0
        TrueColors(73, 0) = 73
        TrueColors(73, 1) = 153
        TrueColors(73, 2) = 204
        TrueColors(73, 3) = 102
        TrueColors(74, 0) = 74
        TrueColors(74, 1) = 76
        TrueColors(74, 2) = 153
        TrueColors(74, 3) = 0
        TrueColors(75, 0) = 75
        TrueColors(75, 1) = 114
        TrueColors(75, 2) = 153
        TrueColors(75, 3) = 76
        TrueColors(76, 0) = 76
        TrueColors(76, 1) = 63
        TrueColors(76, 2) = 127
        TrueColors(76, 3) = 0
        TrueColors(77, 0) = 77
        TrueColors(77, 1) = 95
        TrueColors(77, 2) = 127
        TrueColors(77, 3) = 63
        TrueColors(78, 0) = 78
        TrueColors(78, 1) = 38
        TrueColors(78, 2) = 76
        TrueColors(78, 3) = 0
        TrueColors(79, 0) = 79
        TrueColors(79, 1) = 57
        TrueColors(79, 2) = 76
        TrueColors(79, 3) = 38
        TrueColors(80, 0) = 80
        TrueColors(80, 1) = 63
        TrueColors(80, 2) = 255
        TrueColors(80, 3) = 0
        TrueColors(81, 0) = 81
        TrueColors(81, 1) = 159
        TrueColors(81, 2) = 255
        TrueColors(81, 3) = 127
        TrueColors(82, 0) = 82
        TrueColors(82, 1) = 51
        TrueColors(82, 2) = 204
        TrueColors(82, 3) = 0
        TrueColors(83, 0) = 83
        TrueColors(83, 1) = 127
        TrueColors(83, 2) = 204
        TrueColors(83, 3) = 102
        TrueColors(84, 0) = 84
        TrueColors(84, 1) = 38
        TrueColors(84, 2) = 153
        TrueColors(84, 3) = 0
        TrueColors(85, 0) = 85
        TrueColors(85, 1) = 95
        TrueColors(85, 2) = 153
        TrueColors(85, 3) = 76
        TrueColors(86, 0) = 86
        TrueColors(86, 1) = 31
        TrueColors(86, 2) = 127
        TrueColors(86, 3) = 0
        TrueColors(87, 0) = 87
        TrueColors(87, 1) = 79
        TrueColors(87, 2) = 127
        TrueColors(87, 3) = 63
        TrueColors(88, 0) = 88
        TrueColors(88, 1) = 19
        TrueColors(88, 2) = 76
        TrueColors(88, 3) = 0
        TrueColors(89, 0) = 89
        TrueColors(89, 1) = 47
        TrueColors(89, 2) = 76
        TrueColors(89, 3) = 38
        ' Row 90 holds 0, 255, 0, the same as row 3, so the reverse lookup for that colour
        ' always gives 3 and never 90.
        TrueColors(90, 0) = 90
        TrueColors(90, 1) = 0
        TrueColors(90, 2) = 255
        TrueColors(90, 3) = 0
        TrueColors(91, 0) = 91
        TrueColors(91, 1) = 127
        TrueColors(91, 2) = 255
        TrueColors(91, 3) = 127
        TrueColors(92, 0) = 92
        TrueColors(92, 1) = 0
        TrueColors(92, 2) = 204
        TrueColors(92, 3) = 0
        TrueColors(93, 0) = 93
        TrueColors(93, 1) = 102
        TrueColors(93, 2) = 204
        TrueColors(93, 3) = 102
        TrueColors(94, 0) = 94
        TrueColors(94, 1) = 0
        TrueColors(94, 2) = 153
        TrueColors(94, 3) = 0
        TrueColors(95, 0) = 95
        TrueColors(95, 1) = 76
        TrueColors(95, 2) = 153
        TrueColors(95, 3) = 76
        TrueColors(96, 0) = 96
        TrueColors(96, 1) = 0
        TrueColors(96, 2) = 127
        TrueColors(96, 3) = 0
        TrueColors(97, 0) = 97
        TrueColors(97, 1) = 63
        TrueColors(97, 2) = 127
        TrueColors(97, 3) = 63
        TrueColors(98, 0) = 98
        TrueColors(98, 1) = 0
        TrueColors(98, 2) = 76
        TrueColors(98, 3) = 0
        TrueColors(99, 0) = 99
        TrueColors(99, 1) = 38
        TrueColors(99, 2) = 76
        TrueColors(99, 3) = 38
        TrueColors(100, 0) = 100
        TrueColors(100, 1) = 0
        TrueColors(100, 2) = 255
        TrueColors(100, 3) = 63
        TrueColors(101, 0) = 101
        TrueColors(101, 1) = 127
        TrueColors(101, 2) = 255
        TrueColors(101, 3) = 159
        TrueColors(102, 0) = 102
        TrueColors(102, 1) = 0
        TrueColors(102, 2) = 204
        TrueColors(102, 3) = 51
        TrueColors(103, 0) = 103
        TrueColors(103, 1) = 102
        TrueColors(103, 2) = 204
        TrueColors(103, 3) = 127
        TrueColors(104, 0) = 104
        TrueColors(104, 1) = 0
        TrueColors(104, 2) = 153
        TrueColors(104, 3) = 38
        TrueColors(105, 0) = 105
        TrueColors(105, 1) = 76
        TrueColors(105, 2) = 153
        TrueColors(105, 3) = 95
        TrueColors(106, 0) = 106
        TrueColors(106, 1) = 0
        TrueColors(106, 2) = 127
        TrueColors(106, 3) = 31
        TrueColors(107, 0) = 107
        TrueColors(107, 1) = 63
        TrueColors(107, 2) = 127
        TrueColors(107, 3) = 79
        TrueColors(108, 0) = 108
        TrueColors(108, 1) = 0
        TrueColors(108, 2) = 76
        TrueColors(108, 3) = 19
        TrueColors(109, 0) = 109
        TrueColors(109, 1) = 38
        TrueColors(109, 2) = 76
        TrueColors(109, 3) = 47
        TrueColors(110, 0) = 110
        TrueColors(110, 1) = 0
        TrueColors(110, 2) = 255
        TrueColors(110, 3) = 127
        TrueColors(111, 0) = 111
        TrueColors(111, 1) = 127
        TrueColors(111, 2) = 255
        TrueColors(111, 3) = 191
        TrueColors(112, 0) = 112
        TrueColors(112, 1) = 0
        TrueColors(112, 2) = 204
        TrueColors(112, 3) = 102
        TrueColors(113, 0) = 113
        TrueColors(113, 1) = 102
        TrueColors(113, 2) = 204
        TrueColors(113, 3) = 153
        TrueColors(114, 0) = 114
        TrueColors(114, 1) = 0
        TrueColors(114, 2) = 153
        TrueColors(114, 3) = 76
        TrueColors(115, 0) = 115
        TrueColors(115, 1) = 76
        TrueColors(115, 2) = 153
        TrueColors(115, 3) = 114
        TrueColors(116, 0) = 116
        TrueColors(116, 1) = 0
        TrueColors(116, 2) = 127
        TrueColors(116, 3) = 63
        TrueColors(117, 0) = 117
        TrueColors(117, 1) = 63
        TrueColors(117, 2) = 127
        TrueColors(117, 3) = 95
        TrueColors(118, 0) = 118
        TrueColors(118, 1) = 0
        TrueColors(118, 2) = 76
        TrueColors(118, 3) = 38
        TrueColors(119, 0) = 119
        TrueColors(119, 1) = 38
        TrueColors(119, 2) = 76
        TrueColors(119, 3) = 57
        TrueColors(120, 0) = 120
        TrueColors(120, 1) = 0
        TrueColors(120, 2) = 255
        TrueColors(120, 3) = 191
        TrueColors(121, 0) = 121
        TrueColors(121, 1) = 127
        TrueColors(121, 2) = 255
        TrueColors(121, 3) = 223
        TrueColors(122, 0) = 122
        TrueColors(122, 1) = 0
        TrueColors(122, 2) = 204
        TrueColors(122, 3) = 153
        TrueColors(123, 0) = 123
        TrueColors(123, 1) = 102
        TrueColors(123, 2) = 204
        TrueColors(123, 3) = 178
        TrueColors(124, 0) = 124
        TrueColors(124, 1) = 0
        TrueColors(124, 2) = 153
        TrueColors(124, 3) = 114
        TrueColors(125, 0) = 125
        TrueColors(125, 1) = 76
        TrueColors(125, 2) = 153
        TrueColors(125, 3) = 133
        TrueColors(126, 0) = 126
        TrueColors(126, 1) = 0
        TrueColors(126, 2) = 127
        TrueColors(126, 3) = 95
        TrueColors(127, 0) = 127
        TrueColors(127, 1) = 63
        TrueColors(127, 2) = 127
        TrueColors(127, 3) = 111
        TrueColors(128, 0) = 128
        TrueColors(128, 1) = 0
        TrueColors(128, 2) = 76
        TrueColors(128, 3) = 57
        TrueColors(129, 0) = 129
        TrueColors(129, 1) = 38
        TrueColors(129, 2) = 76
        TrueColors(129, 3) = 66
        ' Row 130 holds 0, 255, 255, the same as row 4, so a lookup of that colour stops at 4
        ' before it reaches 130.
        TrueColors(130, 0) = 130
        TrueColors(130, 1) = 0
        TrueColors(130, 2) = 255
        TrueColors(130, 3) = 255
        TrueColors(131, 0) = 131
        TrueColors(131, 1) = 127
        TrueColors(131, 2) = 255
        TrueColors(131, 3) = 255
        TrueColors(132, 0) = 132
        TrueColors(132, 1) = 0
        TrueColors(132, 2) = 204
        TrueColors(132, 3) = 204
        TrueColors(133, 0) = 133
        TrueColors(133, 1) = 102
        TrueColors(133, 2) = 204
        TrueColors(133, 3) = 204
        TrueColors(134, 0) = 134
        TrueColors(134, 1) = 0
        TrueColors(134, 2) = 153
        TrueColors(134, 3) = 153
        TrueColors(135, 0) = 135
        TrueColors(135, 1) = 76
        TrueColors(135, 2) = 153
        TrueColors(135, 3) = 153
        TrueColors(136, 0) = 136
        TrueColors(136, 1) = 0
        TrueColors(136, 2) = 127
        TrueColors(136, 3) = 127
        TrueColors(137, 0) = 137
        TrueColors(137, 1) = 63
        TrueColors(137, 2) = 127
        TrueColors(137, 3) = 127
        TrueColors(138, 0) = 138
        TrueColors(138, 1) = 0
        TrueColors(138, 2) = 76
        TrueColors(138, 3) = 76
        TrueColors(139, 0) = 139
        TrueColors(139, 1) = 38
        TrueColors(139, 2) = 76
        TrueColors(139, 3) = 76
        ' Blocks from here step green down while blue leads, in the same pattern: row 140 is
        ' 0, 191, 255 and row 150 is 0, 127, 255.
        TrueColors(140, 0) = 140
        TrueColors(140, 1) = 0
        TrueColors(140, 2) = 191
        TrueColors(140, 3) = 255
        TrueColors(141, 0) = 141
        TrueColors(141, 1) = 127
        TrueColors(141, 2) = 223
        TrueColors(141, 3) = 255
        TrueColors(142, 0) = 142
        TrueColors(142, 1) = 0
        TrueColors(142, 2) = 153
        TrueColors(142, 3) = 204
        TrueColors(143, 0) = 143
        TrueColors(143, 1) = 102
        TrueColors(143, 2) = 178
        TrueColors(143, 3) = 204
        TrueColors(144, 0) = 144
        TrueColors(144, 1) = 0
        TrueColors(144, 2) = 114
        TrueColors(144, 3) = 153
        TrueColors(145, 0) = 145
        TrueColors(145, 1) = 76
        TrueColors(145, 2) = 133
        TrueColors(145, 3) = 153
        TrueColors(146, 0) = 146
        TrueColors(146, 1) = 0
        TrueColors(146, 2) = 95
        TrueColors(146, 3) = 127
        TrueColors(147, 0) = 147
        TrueColors(147, 1) = 63
        TrueColors(147, 2) = 111
        TrueColors(147, 3) = 127
        TrueColors(148, 0) = 148
        TrueColors(148, 1) = 0
        TrueColors(148, 2) = 57
        TrueColors(148, 3) = 76
        TrueColors(149, 0) = 149
        TrueColors(149, 1) = 38
        TrueColors(149, 2) = 66
        TrueColors(149, 3) = 76
        TrueColors(150, 0) = 150
        TrueColors(150, 1) = 0
        TrueColors(150, 2) = 127
        TrueColors(150, 3) = 255
        TrueColors(151, 0) = 151
        TrueColors(151, 1) = 127
        TrueColors(151, 2) = 191
        TrueColors(151, 3) = 255
        TrueColors(152, 0) = 152
        TrueColors(152, 1) = 0
        TrueColors(152, 2) = 102
        TrueColors(152, 3) = 204
        TrueColors(153, 0) = 153
        TrueColors(153, 1) = 102
        TrueColors(153, 2) = 153
        TrueColors(153, 3) = 204
        TrueColors(154, 0) = 154
        TrueColors(154, 1) = 0
        TrueColors(154, 2) = 76
        TrueColors(154, 3) = 153
        TrueColors(155, 0) = 155
        TrueColors(155, 1) = 76
        TrueColors(155, 2) = 114
        TrueColors(155, 3) = 153
        TrueColors(156, 0) = 156
        TrueColors(156, 1) = 0
        TrueColors(156, 2) = 63
        TrueColors(156, 3) = 127
        TrueColors(157, 0) = 157
        TrueColors(157, 1) = 63
        TrueColors(157, 2) = 95
        TrueColors(157, 3) = 127
        TrueColors(158, 0) = 158
        TrueColors(158, 1) = 0
        TrueColors(158, 2) = 38
        TrueColors(158, 3) = 76
        TrueColors(159, 0) = 159
        TrueColors(159, 1) = 38
        TrueColors(159, 2) = 57
        TrueColors(159, 3) = 76
        TrueColors(160, 0) = 160
        TrueColors(160, 1) = 0
        TrueColors(160, 2) = 63
        TrueColors(160, 3) = 255
        TrueColors(161, 0) = 161
        TrueColors(161, 1) = 127
        TrueColors(161, 2) = 159
        TrueColors(161, 3) = 255
        TrueColors(162, 0) = 162
        TrueColors(162, 1) = 0
        TrueColors(162, 2) = 51
        TrueColors(162, 3) = 204
        TrueColors(163, 0) = 163
        TrueColors(163, 1) = 102
        TrueColors(163, 2) = 127
        TrueColors(163, 3) = 204
        TrueColors(164, 0) = 164
        TrueColors(164, 1) = 0
        TrueColors(164, 2) = 38
        TrueColors(164, 3) = 153
        TrueColors(165, 0) = 165
        TrueColors(165, 1) = 76
        TrueColors(165, 2) = 95
        TrueColors(165, 3) = 153
        TrueColors(166, 0) = 166
        TrueColors(166, 1) = 0
        TrueColors(166, 2) = 31
        TrueColors(166, 3) = 127
        TrueColors(167, 0) = 167
        TrueColors(167, 1) = 63
        TrueColors(167, 2) = 79
        TrueColors(167, 3) = 127
        TrueColors(168, 0) = 168
        TrueColors(168, 1) = 0
        TrueColors(168, 2) = 19
        TrueColors(168, 3) = 76
        TrueColors(169, 0) = 169
        TrueColors(169, 1) = 38
        TrueColors(169, 2) = 47
        TrueColors(169, 3) = 76
        ' Row 170 holds 0, 0, 255, the same as row 5, so GetColorIndex returns 5 for that
        ' colour and 170 is never returned.
        TrueColors(170, 0) = 170
        TrueColors(170, 1) = 0
        TrueColors(170, 2) = 0
        TrueColors(170, 3) = 255
        TrueColors(171, 0) = 171
        TrueColors(171, 1) = 127
        TrueColors(171, 2) = 127
        TrueColors(171, 3) = 255
        TrueColors(172, 0) = 172
        TrueColors(172, 1) = 0
        TrueColors(172, 2) = 0
        TrueColors(172, 3) = 204
        TrueColors(173, 0) = 173
        TrueColors(173, 1) = 102
        TrueColors(173, 2) = 102
        TrueColors(173, 3) = 204
        TrueColors(174, 0) = 174
        TrueColors(174, 1) = 0
        TrueColors(174, 2) = 0
        TrueColors(174, 3) = 153
        TrueColors(175, 0) = 175
        TrueColors(175, 1) = 76
        TrueColors(175, 2) = 76
        TrueColors(175, 3) = 153
        TrueColors(176, 0) = 176
        TrueColors(176, 1) = 0
        TrueColors(176, 2) = 0
        TrueColors(176, 3) = 127
        TrueColors(177, 0) = 177
        TrueColors(177, 1) = 63
        TrueColors(177, 2) = 63
        TrueColors(177, 3) = 127
        TrueColors(178, 0) = 178
        TrueColors(178, 1) = 0
        TrueColors(178, 2) = 0
        TrueColors(178, 3) = 76
        TrueColors(179, 0) = 179
        TrueColors(179, 1) = 38
        TrueColors(179, 2) = 38
        TrueColors(179, 3) = 76
        TrueColors(180, 0) = 180
        TrueColors(180, 1) = 63
        TrueColors(180, 2) = 0
        TrueColors(180, 3) = 255
        TrueColors(181, 0) = 181
        TrueColors(181, 1) = 159
        TrueColors(181, 2) = 127
        TrueColors(181, 3) = 255
        TrueColors(182, 0) = 182
        TrueColors(182, 1) = 51
        TrueColors(182, 2) = 0
        TrueColors(182, 3) = 204
        TrueColors(183, 0) = 183
        TrueColors(183, 1) = 127
        TrueColors(183, 2) = 102
        TrueColors(183, 3) = 204
        TrueColors(184, 0) = 184
        TrueColors(184, 1) = 38
        TrueColors(184, 2) = 0
        TrueColors(184, 3) = 153
        TrueColors(185, 0) = 185
        TrueColors(185, 1) = 95
        TrueColors(185, 2) = 76
        TrueColors(185, 3) = 153
        TrueColors(186, 0) = 186
        TrueColors(186, 1) = 31
        TrueColors(186, 2) = 0
        TrueColors(186, 3) = 127
        TrueColors(187, 0) = 187
        TrueColors(187, 1) = 79
        TrueColors(187, 2) = 63
        TrueColors(187, 3) = 127
        TrueColors(188, 0) = 188
        TrueColors(188, 1) = 19
        TrueColors(188, 2) = 0
        TrueColors(188, 3) = 76
        TrueColors(189, 0) = 189
        TrueColors(189, 1) = 47
        TrueColors(189, 2) = 38
        TrueColors(189, 3) = 76
        TrueColors(190, 0) = 190
        TrueColors(190, 1) = 127
        TrueColors(190, 2) = 0
        TrueColors(190, 3) = 255
        TrueColors(191, 0) = 191
        TrueColors(191, 1) = 191
        TrueColors(191, 2) = 127
        TrueColors(191, 3) = 255
        TrueColors(192, 0) = 192
        TrueColors(192, 1) = 102
        TrueColors(192, 2) = 0
        TrueColors(192, 3) = 204
        TrueColors(193, 0) = 193
        TrueColors(193, 1) = 153
        TrueColors(193, 2) = 102
        TrueColors(193, 3) = 204
        TrueColors(194, 0) = 194
        TrueColors(194, 1) = 76
        TrueColors(194, 2) = 0
        TrueColors(194, 3) = 153
        TrueColors(195, 0) = 195
        TrueColors(195, 1) = 114
        TrueColors(195, 2) = 76
        TrueColors(195, 3) = 153
        TrueColors(196, 0) = 196
        TrueColors(196, 1) = 63
        TrueColors(196, 2) = 0
        TrueColors(196, 3) = 127
        TrueColors(197, 0) = 197
        TrueColors(197, 1) = 95
        TrueColors(197, 2) = 63
        TrueColors(197, 3) = 127
        TrueColors(198, 0) = 198
        TrueColors(198, 1) = 38
        TrueColors(198, 2) = 0
        TrueColors(198, 3) = 76
        TrueColors(199, 0) = 199
        TrueColors(199, 1) = 57
        TrueColors(199, 2) = 38
        TrueColors(199, 3) = 76
        TrueColors(200, 0) = 200
        TrueColors(200, 1) = 191
        TrueColors(200, 2) = 0
        TrueColors(200, 3) = 255
        TrueColors(201, 0) = 201
        TrueColors(201, 1) = 223
        TrueColors(201, 2) = 127
        TrueColors(201, 3) = 255
        TrueColors(202, 0) = 202
        TrueColors(202, 1) = 153
        TrueColors(202, 2) = 0
        TrueColors(202, 3) = 204
        TrueColors(203, 0) = 203
        TrueColors(203, 1) = 178
        TrueColors(203, 2) = 102
        TrueColors(203, 3) = 204
        TrueColors(204, 0) = 204
        TrueColors(204, 1) = 114
        TrueColors(204, 2) = 0
        TrueColors(204, 3) = 153
        TrueColors(205, 0) = 205
        TrueColors(205, 1) = 133
        TrueColors(205, 2) = 76
        TrueColors(205, 3) = 153
        TrueColors(206, 0) = 206
        TrueColors(206, 1) = 95
        TrueColors(206, 2) = 0
        TrueColors(206, 3) = 127
        TrueColors(207, 0) = 207
        TrueColors(207, 1) = 111
        TrueColors(207, 2) = 63
        TrueColors(207, 3) = 127
        TrueColors(208, 0) = 208
        TrueColors(208, 1) = 57
        TrueColors(208, 2) = 0
        TrueColors(208, 3) = 76
        TrueColors(209, 0) = 209
        TrueColors(209, 1) = 66
        TrueColors(209, 2) = 38
        TrueColors(209, 3) = 76
        ' Row 210 holds 255, 0, 255, the same as row 6, so a reverse lookup of that colour
        ' always lands on 6 first.
        TrueColors(210, 0) = 210
        TrueColors(210, 1) = 255
        TrueColors(210, 2) = 0
        TrueColors(210, 3) = 255
        TrueColors(211, 0) = 211
        TrueColors(211, 1) = 255
        TrueColors(211, 2) = 127
        TrueColors(211, 3) = 255
        TrueColors(212, 0) = 212
        TrueColors(212, 1) = 204
        TrueColors(212, 2) = 0
        TrueColors(212, 3) = 204
        TrueColors(213, 0) = 213
        TrueColors(213, 1) = 204
        TrueColors(213, 2) = 102
        TrueColors(213, 3) = 204
        TrueColors(214, 0) = 214
        TrueColors(214, 1) = 153
        TrueColors(214, 2) = 0
        TrueColors(214, 3) = 153
        TrueColors(215, 0) = 215
        TrueColors(215, 1) = 153
        TrueColors(215, 2) = 76
        TrueColors(215, 3) = 153
        TrueColors(216, 0) = 216
        TrueColors(216, 1) = 127
        TrueColors(216, 2) = 0
        TrueColors(216, 3) = 127
        TrueColors(217, 0) = 217
        TrueColors(217, 1) = 127
        TrueColors(217, 2) = 63
        TrueColors(217, 3) = 127
        TrueColors(218, 0) = 218
        TrueColors(218, 1) = 76
        TrueColors(218, 2) = 0
        TrueColors(218, 3) = 76
        TrueColors(219, 0) = 219
        TrueColors(219, 1) = 76
        TrueColors(219, 2) = 38
        TrueColors(219, 3) = 76
        TrueColors(220, 0) = 220
        TrueColors(220, 1) = 255
        TrueColors(220, 2) = 0
        TrueColors(220, 3) = 191
        TrueColors(221, 0) = 221
        TrueColors(221, 1) = 255
        TrueColors(221, 2) = 127
        TrueColors(221, 3) = 223
        TrueColors(222, 0) = 222
        TrueColors(222, 1) = 204
        TrueColors(222, 2) = 0
        TrueColors(222, 3) = 153
        TrueColors(223, 0) = 223
        TrueColors(223, 1) = 204
        TrueColors(223, 2) = 102
        TrueColors(223, 3) = 178
        TrueColors(224, 0) = 224
        TrueColors(224, 1) = 153
        TrueColors(224, 2) = 0
        TrueColors(224, 3) = 114
        TrueColors(225, 0) = 225
        TrueColors(225, 1) = 153
        TrueColors(225, 2) = 76
        TrueColors(225, 3) = 133
        TrueColors(226, 0) = 226
        TrueColors(226, 1) = 127
        TrueColors(226, 2) = 0
        TrueColors(226, 3) = 95
        TrueColors(227, 0) = 227
        TrueColors(227, 1) = 127
        TrueColors(227, 2) = 63
        TrueColors(227, 3) = 111
        TrueColors(228, 0) = 228
        TrueColors(228, 1) = 76
        TrueColors(228, 2) = 0
        TrueColors(228, 3) = 57
        TrueColors(229, 0) = 229
        TrueColors(229, 1) = 76
        TrueColors(229, 2) = 38
        TrueColors(229, 3) = 66
        TrueColors(230, 0) = 230
        TrueColors(230, 1) = 255
        TrueColors(230, 2) = 0
        TrueColors(230, 3) = 127
        TrueColors(231, 0) = 231
        TrueColors(231, 1) = 255
        TrueColors(231, 2) = 127
        TrueColors(231, 3) = 191
        TrueColors(232, 0) = 232
        TrueColors(232, 1) = 204
        TrueColors(232, 2) = 0
        TrueColors(232, 3) = 102
        TrueColors(233, 0) = 233
        TrueColors(233, 1) = 204
        TrueColors(233, 2) = 102
        TrueColors(233, 3) = 153
        TrueColors(234, 0) = 234
        TrueColors(234, 1) = 153
        TrueColors(234, 2) = 0
        TrueColors(234, 3) = 76
        TrueColors(235, 0) = 235
        TrueColors(235, 1) = 153
        TrueColors(235, 2) = 76
        TrueColors(235, 3) = 114
        TrueColors(236, 0) = 236
        TrueColors(236, 1) = 127
        TrueColors(236, 2) = 0
        TrueColors(236, 3) = 63
        TrueColors(237, 0) = 237
        TrueColors(237, 1) = 127
        TrueColors(237, 2) = 63
        TrueColors(237, 3) = 95
        TrueColors(238, 0) = 238
        TrueColors(238, 1) = 76
        TrueColors(238, 2) = 0
        TrueColors(238, 3) = 38
        TrueColors(239, 0) = 239
        TrueColors(239, 1) = 76
        TrueColors(239, 2) = 38
        TrueColors(239, 3) = 57
        ' Row 240 starts the last coloured block, with red leading and blue stepped down to
        ' 63. Its odd rows follow the same halfway rule: row 241 moves G from 0 to 127 and B
        ' from 63 to 159.
        TrueColors(240, 0) = 240
        TrueColors(240, 1) = 255
        TrueColors(240, 2) = 0
        TrueColors(240, 3) = 63
        TrueColors(241, 0) = 241
        TrueColors(241, 1) = 255
        TrueColors(241, 2) = 127
        TrueColors(241, 3) = 159
        TrueColors(242, 0) = 242
        TrueColors(242, 1) = 204
        TrueColors(242, 2) = 0
        TrueColors(242, 3) = 51
        TrueColors(243, 0) = 243
        TrueColors(243, 1) = 204
        TrueColors(243, 2) = 102
        TrueColors(243, 3) = 127
        TrueColors(244, 0) = 244
        TrueColors(244, 1) = 153
        TrueColors(244, 2) = 0
        TrueColors(244, 3) = 38
        TrueColors(245, 0) = 245
        TrueColors(245, 1) = 153
        TrueColors(245, 2) = 76
        TrueColors(245, 3) = 95
        TrueColors(246, 0) = 246
        TrueColors(246, 1) = 127
        TrueColors(246, 2) = 0
        TrueColors(246, 3) = 31
        TrueColors(247, 0) = 247
        TrueColors(247, 1) = 127
        TrueColors(247, 2) = 63
        TrueColors(247, 3) = 79
        TrueColors(248, 0) = 248
        TrueColors(248, 1) = 76
        TrueColors(248, 2) = 0
        TrueColors(248, 3) = 19
        TrueColors(249, 0) = 249
        TrueColors(249, 1) = 76
        TrueColors(249, 2) = 38
        TrueColors(249, 3) = 47
        ' Rows 250 to 255 are greys with equal channels rising 51, 91, 132, 173, 214, 255, in
        ' steps of 40 or 41. The first five are unique in the table. Row 255 duplicates row 7,
        ' so 255, 255, 255 always looks up to 7.
        TrueColors(250, 0) = 250
        TrueColors(250, 1) = 51
        TrueColors(250, 2) = 51
        TrueColors(250, 3) = 51
        TrueColors(251, 0) = 251
        TrueColors(251, 1) = 91
        TrueColors(251, 2) = 91
        TrueColors(251, 3) = 91
        TrueColors(252, 0) = 252
        TrueColors(252, 1) = 132
        TrueColors(252, 2) = 132
        TrueColors(252, 3) = 132
        TrueColors(253, 0) = 253
        TrueColors(253, 1) = 173
        TrueColors(253, 2) = 173
        TrueColors(253, 3) = 173
        TrueColors(254, 0) = 254
        TrueColors(254, 1) = 214
        TrueColors(254, 2) = 214
        TrueColors(254, 3) = 214
        TrueColors(255, 0) = 255
        TrueColors(255, 1) = 255
        TrueColors(255, 2) = 255
        TrueColors(255, 3) = 255

        ' Returns a newly filled array on every call. Each ColorIndex instance, and each
        ' direct caller of GetTrueColorID, therefore works on its own copy, and changing one
        ' copy leaves the others as they were.
        Return TrueColors
    End Function
End Class
