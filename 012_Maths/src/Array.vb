''' <summary>
''' Groups shared list helpers that call one another. ApartString splits and expands text, and
''' ApartDouble and ApartInteger convert its items. SeparateContinuousStrings expands ranges through
''' SeparateSimpleStrings and SeparateString_Int. CompressSameOne and CompressContinune turn number
''' lists back into n*v and range text using RejectSame, MintoMax and SplitInteger. No member keeps
''' state between calls: every array is passed in or returned, and the sort and RejectSame overloads
''' change the caller's arrays in place or through ByRef parameters.
''' </summary>
Public Class Array

    ''' <summary>获得时间差：精确到秒，使用24小时制，和NTime.DateDiffNow函数配合</summary>
    Public Shared Sub GetTimeSpan(ByVal T1 As Date, ByVal T2 As Date, ByRef dM As Integer, ByRef dS As Integer)
        ' Only the clock parts of T1 and T2 are used, so the calendar date is ignored and a span
        ' that crosses midnight comes out negative.
        Dim hh1, mm1, ss1, hh2, mm2, ss2 As Integer
        hh1 = Hour(T1) : mm1 = Minute(T1) : ss1 = Second(T1)
        hh2 = Hour(T2) : mm2 = Minute(T2) : ss2 = Second(T2)
        ' Raw difference in seconds; for 10:59:50 to 11:00:10 this is (10-50) + 60*(0-59) +
        ' 3600*(11-10) = 20.
        dS = ss2 - ss1 + 60 * (mm2 - mm1) + 3600 * (hh2 - hh1)
        ' CInt rounds to the nearest integer with ties to even, so dM can be one too large; for dS
        ' = 100, 100/60 is about 1.67 and rounds to 2.
        dM = CInt(dS / 60)
        ' Pulls dM back to the floor of dS/60: with dS = 100, 2*60 - 100 = 20 > 0 gives dM = 1,
        ' and for dS = -20 the rounded 0 becomes -1.
        If dM * 60 - dS > 0 Then
            dM -= 1
        End If
        ' dS is left as the remainder in 0 to 59: 100 seconds gives dM = 1, dS = 40, and -20
        ' seconds gives dM = -1, dS = 40.
        dS = dS - dM * 60
    End Sub

    ''' <summary>
    ''' Fills arr with the cells of tab-separated clipboard text, one row per CRLF-separated line,
    ''' and reports the row count and the number of leading non-empty columns. arr is written
    ''' through its reference, so it must already have at least as many rows as lines and as many
    ''' columns as the widest line.
    ''' </summary>
    Public Shared Sub PasteData(ByVal pasteText As String, ByRef rowNum As Integer, ByRef colNum As Integer, ByVal arr(,) As String)
        Dim c As Integer
        Dim s As String
        Dim t As Integer
        Dim flag As Boolean
        Dim temp(10000) As Integer
        Dim i, j As Integer
        ' Every cell is blanked first, so data from an earlier paste never survives in cells the
        ' new text does not reach.
        For i = 0 To UBound(arr, 1)
            For j = 0 To UBound(arr, 2)
                arr(i, j) = ""
            Next j
        Next i
        Dim rows() As String = Split(pasteText, vbCrLf)
        ' A trailing CRLF produces a final empty line, which is still counted as a row.
        rowNum = UBound(rows) + 1
        For ii As Integer = 0 To rowNum - 1
            colNum = 0
            ' The appended tab closes the last cell, so a line without a trailing tab still yields
            ' its final value.
            rows(ii) = rows(ii) + vbTab '作为结尾标志
            For jj As Integer = 1 To Len(rows(ii))
                s = Mid(rows(ii), jj, 1)
                c = Asc(s)
                flag = False
                ' A tab, CR or LF ends a cell, and temp(colNum) records where that delimiter sits.
                ' temp(0) is never written, so it stays 0 and the first cell starts at character
                ' 1.
                If c = 9 Or c = 13 Or c = 10 Then
                    colNum = colNum + 1
                    temp(colNum) = jj
                    ' Cell length is the gap between this delimiter and the previous one. For the
                    ' line a<tab>bc, made a<tab>bc<tab>, the delimiters at 2 and 5 give "a"
                    ' (length 1) and "bc" (length 2).
                    t = temp(colNum) - temp(colNum - 1) - 1

                    arr(ii, colNum - 1) = Mid(rows(ii), temp(colNum - 1) + 1, t)
                    flag = True
                End If
            Next jj
        Next ii
        Dim kk As Integer
        ' colNum is recomputed as the index of the first column whose cells are empty in every
        ' row, or the column count of arr when there is none, so a column that is empty
        ' throughout ends the count even if later columns hold data.
        colNum = UBound(arr, 2) + 1
        For kk = 0 To UBound(arr, 2)
            s = ""
            For ii As Integer = 0 To rowNum - 1
                s += arr(ii, kk)
            Next
            If s = "" Then
                colNum = kk
                Exit For
            End If

        Next
    End Sub

    ''' <summary>--------------------------------------------将剪贴板中表格数据对应到
    ''' data集合：集体对应----------------------------------------</summary>
    Public Shared Function GetStringFromEnterKey(ByVal RichString As String) As String()
        ' Text that does not end in LF gets an LF appended, so its last line is closed like the
        ' others. CR characters are never separators here and stay inside the returned items.
        If Right(RichString, 1) <> Chr(10) Then
            RichString = RichString & Chr(10)
        End If
        Dim n As Integer = 0
        Dim STR As String
        Dim [Cstr] As Char
        Dim tem1, tem2 As Integer
        ' Holds up to 1001 lines.
        Dim ArrayStr(1000) As String
        tem2 = 0
        tem1 = 1
        Dim stord As Integer = tem1 + 1
        Dim jum As Boolean = False
        ' Each pass scans from tem1 and collects characters until an LF follows non-empty text;
        ' that text becomes the next item and tem1 moves past the LF. An LF met while STR is still
        ' empty is skipped, so blank lines produce no items.
        Do
            STR = ""
            For i As Integer = tem1 To Len(RichString)
                [Cstr] = CChar(Mid(RichString, i, 1))
                If [Cstr] = Chr(10) Then
                    jum = True
                Else
                    STR &= [Cstr]
                    jum = False
                End If
                If Len(STR) > 0 Then
                    If jum Then
                        ArrayStr(tem2) = STR
                        tem2 += 1
                        tem1 = i + 1
                        Exit For
                    End If
                End If
            Next i
            n += 1
            ' Ends when the next start is past the end of the text, or after
            ' 2000 passes; the pass limit bounds the loop when no further LF is found.
            If tem1 > Len(RichString) Or n > 2000 Then Exit Do
        Loop
        ' Trims the buffer to the tem2 items actually stored.
        ReDim Preserve ArrayStr(tem2 - 1)
        Return ArrayStr
    End Function

    ''' <summary>
    ''' Cuts STR into pieces at every 0, 1, 2 or 3 character, dropping those digits and trimming
    ''' each piece; other digits count as ordinary text. Empty input returns Nothing.
    ''' </summary>
    Public Shared Function ArrysFromString(ByVal STR As String) As String()
        If STR = "" Then Return Nothing
        Dim tem1, tem2 As Integer
        tem1 = 0
        tem2 = 1
        Dim C As Char
        Dim jum As Integer
        Dim key As String
        Dim ArrayStr(1000) As String
        Dim complete As Integer
        C = CChar(Right(STR, 1))
        ' A 0 is appended when the text does not end in one of the delimiter digits, so the
        ' trailing piece is closed.
        If C <> "0" And C <> "1" And C <> "2" And C <> "3" Then STR = STR & "0"
        complete = Len(STR)
        ' Each pass collects characters from tem2 up to the next delimiter digit, stores the
        ' trimmed piece and restarts just after it. Two delimiter digits in a row store an empty
        ' piece. For "a1b2" the result is "a", "b".
        Do
            key = ""
            For i As Integer = tem2 To Len(STR)
                C = CChar(Mid(STR, i, 1))
                If C <> "0" And C <> "1" And C <> "2" And C <> "3" Then
                    key = key & C
                Else
                    ArrayStr(tem1) = Trim(key)
                    tem1 += 1
                    tem2 = i + 1
                    Exit For
                End If
            Next i
            jum += 1
            ' With no delimiter ahead tem2 stops moving, so the jum counter ends the loop after
            ' 2001 passes.
            If tem2 > Len(STR) Or jum > 2000 Then Exit Do
        Loop
        ' Text with no delimiter digit comes back as one trimmed item: "ab" becomes "ab0" and then
        ' "ab".
        If tem1 = 0 Then
            tem1 = 1
            ArrayStr(0) = Trim(STR)
        End If
        ReDim Preserve ArrayStr(tem1 - 1)
        Return ArrayStr
    End Function

    ''' <summary>
    ''' Turns typed list text into items: it splits at separators, drops empty pieces, expands
    ''' n*value repeats and trims. When GetContionusNum is True it also expands ranges such as
    ''' A1-A3. For "A1-A3;2*B5" the result is A1, A2, A3, B5, B5. Empty input returns Nothing.
    ''' </summary>
    Public Shared Function ApartString(ByVal Characte As String, Optional ByVal GetContionusNum As Boolean = True) As String()

        If Characte = "" Then Return Nothing
        ' Room for 10001 items after repeat expansion.
        Dim IndexArray(10000) As String
        Dim ArrayStr(), ArrayStr1() As String
        Dim i, j, m, n As Integer
        Dim ArrayStrInteger() As Integer
        Dim c As String
        Dim num As Integer
        Dim r As Double
        Dim num1, start As Integer
        num1 = 0
        ' ArrayStrInteger holds the separator positions, framed by 0 before the text and Len+1
        ' after it, with room for 1000 separators.
        ReDim ArrayStrInteger(1000)
        ArrayStrInteger(0) = 0
        num1 += 1
        For i = 1 To Len(Characte)
            c = Mid(Characte, i, 1)
            n = Asc(c)
            ' Semicolon, ASCII comma, full-width comma and tab separate items. The full-width
            ' semicolon does not, although a piece made only of it is dropped below.
            If c = ";" Or c = "," Or c = "，" Or n = 9 Then '分号和逗号都可以作为分离标识
                ArrayStrInteger(num1) = i
                num1 += 1
            End If
        Next i
        ArrayStrInteger(num1) = Len(Characte) + 1
        num1 += 1
        ReDim Preserve ArrayStrInteger(num1 - 1)
        ReDim ArrayStr1(UBound(ArrayStrInteger, 1) - 1)
        ' Each piece is the text strictly between two neighbouring boundaries; for "a;;b" the
        ' boundaries 0, 2, 3, 5 give "a", "" and "b".
        For i = 0 To num1 - 2
            r = ArrayStrInteger(i + 1) - ArrayStrInteger(i) - 1
            ArrayStr1(i) = Mid(Characte, ArrayStrInteger(i) + 1, r)
        Next i
        start = 0
        ReDim ArrayStr(UBound(ArrayStr1, 1))
        For i = 0 To UBound(ArrayStr1, 1)
            ' Empty pieces and pieces made only of a separator or line break are removed, so
            ' doubled separators add nothing.
            If ArrayStr1(i) <> "" And ArrayStr1(i) <> ";" And ArrayStr1(i) <> "；" And ArrayStr1(i) <> "," And ArrayStr1(i) <> "，" _
                And ArrayStr1(i) <> vbCrLf And ArrayStr1(i) <> Chr(13) And ArrayStr1(i) <> Chr(10) Then
                ArrayStr(start) = ArrayStr1(i)
                start += 1
            End If
        Next i
        ' When every piece was removed, ArrayStr is left with no elements. The result is then
        ' Nothing with range expansion, or an empty array without it.
        ReDim Preserve ArrayStr(start - 1)
        start = 0
        For i = 0 To UBound(ArrayStr, 1)
            num = 0
            For j = 1 To Len(ArrayStr(i))
                c = Mid(ArrayStr(i), j, 1)
                ' The first "*" splits a piece into a count and a value, so "3*5" adds "5" three
                ' times. The text before "*" goes through CInt, and a count of 0 makes the piece
                ' fall through unchanged below.
                If (c) = "*" Then
                    num = CInt(Left(ArrayStr(i), j - 1))
                    Dim ValueStr As String = Right(ArrayStr(i), Len(ArrayStr(i)) - j)
                    For m = 1 To num
                        IndexArray(start) = ValueStr
                        start += 1
                    Next
                    Exit For
                End If
            Next j
            ' A piece without "*" is copied as it is.
            If num = 0 Then
                IndexArray(start) = ArrayStr(i)
                start += 1
            End If
        Next i
        ' Trims the array to the items produced. The Trim pass then strips spaces left around
        ' separators and around the value after "*".
        ReDim Preserve IndexArray(start - 1)
        For i = 0 To start - 1
            IndexArray(i) = Trim(IndexArray(i))
        Next i
        Dim ListStr As String() = Nothing
        ' Each item may yield several names, so the results are appended one by one; AddArray
        ' accepts the initial Nothing.
        If GetContionusNum Then
            For i = 0 To UBound(IndexArray)
                Dim ArryOne As String() = SeparateContinuousStrings(IndexArray(i))
                ListStr = AddArray(ListStr, ArryOne)
            Next
        Else
            ListStr = IndexArray
        End If


        Return ListStr
    End Function

    ''' <summary>
    ''' Joins A0 and A1 into a new array, A0's elements first. A Nothing argument counts as empty,
    ''' and Nothing comes back only when both are Nothing.
    ''' </summary>
    Public Shared Function AddArray(ByVal A0() As Double, ByVal A1() As Double) As Double()
        Dim Arr() As Double = Nothing
        If A0 Is Nothing And A1 Is Nothing Then Return Nothing
        Dim n0 As Integer = -1
        Dim n1 As Integer = -1
        If A0 IsNot Nothing Then n0 = UBound(A0, 1)
        If A1 IsNot Nothing Then n1 = UBound(A1, 1)
        ' An absent array contributes a bound of -1, so the new size is n0 + n1 + 2; for three
        ' elements and Nothing that is ReDim Arr(2).
        ReDim Arr(n0 + n1 + 1)
        Dim i, k As Integer
        ' k starts at 0 and is shared by both loops, so A1 continues right after A0.
        For i = 0 To n0
            Arr(k) = A0(i)
            k += 1
        Next
        For i = 0 To n1
            Arr(k) = A1(i)
            k += 1
        Next
        Return Arr
    End Function

    ''' <summary>
    ''' Same concatenation as the Double overload, for Integer arrays.
    ''' </summary>
    Public Shared Function AddArray(ByVal A0() As Integer, ByVal A1() As Integer) As Integer()
        Dim Arr() As Integer = Nothing
        If A0 Is Nothing And A1 Is Nothing Then Return Nothing
        Dim n0 As Integer = -1
        Dim n1 As Integer = -1
        If A0 IsNot Nothing Then n0 = UBound(A0, 1)
        If A1 IsNot Nothing Then n1 = UBound(A1, 1)
        ReDim Arr(n0 + n1 + 1)
        Dim i, k As Integer
        For i = 0 To n0
            Arr(k) = A0(i)
            k += 1
        Next
        For i = 0 To n1
            Arr(k) = A1(i)
            k += 1
        Next
        Return Arr
    End Function

    ''' <summary>
    ''' Same concatenation for String arrays; ApartString uses it to collect the names produced by
    ''' range expansion.
    ''' </summary>
    Public Shared Function AddArray(ByVal A0() As String, ByVal A1() As String) As String()
        Dim Arr() As String = Nothing
        If A0 Is Nothing And A1 Is Nothing Then Return Nothing
        Dim n0 As Integer = -1
        Dim n1 As Integer = -1
        If A0 IsNot Nothing Then n0 = UBound(A0, 1)
        If A1 IsNot Nothing Then n1 = UBound(A1, 1)
        ReDim Arr(n0 + n1 + 1)
        Dim i, k As Integer
        For i = 0 To n0
            Arr(k) = A0(i)
            k += 1
        Next
        For i = 0 To n1
            Arr(k) = A1(i)
            k += 1
        Next
        Return Arr
    End Function

    ''' <summary>挑出字符串中的数字：用于执行Index的集体赋值：使用整数是为了安全和提速</summary>
    ''' <param name="GetContionusNum">=true,自动饭回连续的 数字间隔指令数组</param>
    ''' <returns>如果没找到任何数字返回Nothing</returns>
    ''' <remarks>可以代替的函数 Function GetNumber</remarks>
    Public Shared Function ApartDouble(ByVal Strings As String, Optional ByVal GetContionusNum As Boolean = True) As Double()
        ' Empty text returns Nothing before any parsing.
        If Strings = "" Then Return Nothing
        ' With On Error Resume Next, an item CDbl cannot read leaves 0 in its slot and the loop
        ' carries on.
        On Error Resume Next
        ' Range expansion is on by default, so "1-3" yields 1, 2, 3; "2*4.5" yields 4.5 twice
        ' either way.
        Dim StrArr() As String = ApartString(Strings, GetContionusNum)
        Dim Temp(UBound(StrArr)) As Double
        For i As Integer = 0 To UBound(StrArr)
            Temp(i) = CDbl(StrArr(i))
        Next
        Return Temp
    End Function

    ''' <summary>挑出字符串中的数字：用于执行Index的集体赋值：使用整数是为了安全和提速</summary>
    ''' <param name="GetContionusNum">=true,自动饭回连续的 数字间隔指令数组</param>
    ''' <returns>如果没找到任何数字返回Nothing</returns>
    ''' <remarks>可以代替的函数 Function GetNumber</remarks>
    Public Shared Function ApartInteger(ByVal Strings As String, Optional ByVal GetContionusNum As Boolean = True) As Integer()
        ' Same flow as ApartDouble but with CInt, which rounds fractional text half to even: "2.5"
        ' gives 2 and "3.5" gives 4. A failing item leaves 0.
        If Strings = "" Then Return Nothing
        On Error Resume Next
        Dim StrArr() As String = ApartString(Strings, GetContionusNum)
        Dim i As Integer
        Dim Temp(UBound(StrArr)) As Integer
        For i = 0 To UBound(StrArr)
            Temp(i) = CInt(StrArr(i))
        Next
        Return Temp
    End Function

    ''' <summary>
    ''' Swaps the contents and sizes of two 2-D arrays. Afterwards AI holds AJ's Nj1 by Nj2 block,
    ''' AJ holds AI's old Ni1 by Ni2 block, and the four size arguments are swapped to match.
    ''' </summary>
    Public Shared Sub Exchange2Arrays(ByRef Ni1 As Integer, ByRef Ni2 As Integer, ByRef AI As Double(,), ByRef Nj1 As Integer, ByRef Nj2 As Integer, ByRef AJ As Double(,))
        '******** Code Start ********
        Dim c As Double(,)
        Dim ni, nj As Integer
        ni = Ni1 : nj = Ni2
        ' ni and nj are the larger row and column counts, so both arrays and the buffer c can hold
        ' either block while it is copied.
        If ni < Nj1 Then ni = Nj1
        If nj < Nj2 Then nj = Nj2
        ReDim c(ni - 1, nj - 1)
        Resize2D(AI, ni, nj)
        Resize2D(AJ, ni, nj)
        Dim n1 As Integer = Ni1
        Dim n2 As Integer = Ni2
        Dim i, j As Integer
        For i = 0 To n1 - 1
            For j = 0 To n2 - 1
                ' c keeps AI's old values because AI is overwritten next.
                c(i, j) = AI(i, j)
            Next
        Next
        Ni1 = Nj1
        Ni2 = Nj2
        For i = 0 To Ni1 - 1
            For j = 0 To Ni2 - 1
                AI(i, j) = AJ(i, j)
            Next
        Next
        Nj1 = n1
        Nj2 = n2
        For i = 0 To Nj1 - 1
            For j = 0 To Nj2 - 1
                AJ(i, j) = c(i, j)
            Next
        Next
        ' Each array is cut back to the size of the block it now holds.
        Resize2D(AI, Ni1, Ni2)
        Resize2D(AJ, Nj1, Nj2)
        '******** Code End ********
    End Sub

    Private Shared Sub Resize2D(ByRef A As Double(,), ByVal n1 As Integer, ByVal n2 As Integer)
        Dim B(n1 - 1, n2 - 1) As Double
        If A IsNot Nothing Then
            For i As Integer = 0 To Math.Min(UBound(A, 1), n1 - 1)
                For j As Integer = 0 To Math.Min(UBound(A, 2), n2 - 1)
                    B(i, j) = A(i, j)
                Next
            Next
        End If
        A = B
    End Sub

    ''' <summary>
    ''' Sorts in place into descending order with an exchange sort, O(n²): each position i takes the
    ''' largest remaining value by swapping with every later, larger one. Nothing is ignored.
    ''' </summary>
    Public Shared Sub MaxtoMin(ByRef Array As Double())
        If Array Is Nothing Then Return
        Dim i, j As Integer
        Dim temp As Double
        For i = 0 To UBound(Array) - 1
            For j = i + 1 To UBound(Array)
                If Array(j) > Array(i) Then
                    temp = Array(i)
                    Array(i) = Array(j)
                    Array(j) = temp
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Descending sort of Array that applies every swap to STR as well, so each string stays with
    ''' its number. STR must be at least as long as Array.
    ''' </summary>
    Public Shared Sub MaxtoMin(ByRef Array As Double(), ByRef STR As String())
        If Array Is Nothing Then
            Return
        End If
        Dim num As Integer
        Dim Value As Double
        Dim sss As String
        For num = 0 To UBound(Array) - 1
            For commit = num + 1 To UBound(Array)
                If Array(commit) > Array(num) Then
                    Value = Array(num)
                    sss = STR(num)
                    Array(num) = Array(commit)
                    STR(num) = STR(commit)
                    Array(commit) = Value
                    STR(commit) = sss
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Descending sort on Arr1 that moves Arr2 and STR along with it, keeping the three arrays
    ''' row-aligned.
    ''' </summary>
    Public Shared Sub MaxtoMin(ByRef Arr1 As Double(), ByRef Arr2 As Double(), ByRef STR As String())
        If Arr1 Is Nothing Then
            Return
        End If
        Dim init_Value As Double
        Dim init_Value1 As Double
        Dim sss As String
        For i = 0 To UBound(Arr1) - 1
            For j = i + 1 To UBound(Arr1)
                If Arr1(j) > Arr1(i) Then
                    init_Value = Arr1(i)
                    init_Value1 = Arr2(i)
                    sss = STR(i)
                    Arr1(i) = Arr1(j)
                    Arr2(i) = Arr2(j)
                    STR(i) = STR(j)
                    Arr1(j) = init_Value
                    Arr2(j) = init_Value1
                    STR(j) = sss
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Descending exchange sort of integers. The Double temporary holds any Integer exactly, so
    ''' CInt gives back the same value.
    ''' </summary>
    Public Shared Sub MaxtoMin(ByRef Array As Integer())
        If Array Is Nothing Then
            Return
        End If
        Dim m, n As Integer
        Dim Value As Double
        For m = 0 To UBound(Array) - 1
            For n = m + 1 To UBound(Array)
                If Array(n) > Array(m) Then
                    Value = Array(m)
                    Array(m) = Array(n)
                    Array(n) = CInt(Value)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Ascending counterpart of MaxtoMin, using the same exchange scheme. GetRangeArray and
    ''' CompressSameOne use it after removing duplicates.
    ''' </summary>
    Public Shared Sub MintoMax(ByRef Array As Double())
        If Array Is Nothing Then Return
        Dim i, j As Integer
        Dim temp As Double
        For i = 0 To UBound(Array) - 1
            For j = i + 1 To UBound(Array)
                If Array(j) < Array(i) Then
                    temp = Array(i)
                    Array(i) = Array(j)
                    Array(j) = temp
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Ascending sort of integers. CompressContinune calls it on every pass to bring the smallest
    ''' unused number to the front.
    ''' </summary>
    Public Shared Sub MintoMax(ByRef Array As Integer())
        If Array Is Nothing Then Return
        Dim i, j As Integer
        Dim temp As Double
        For i = 0 To UBound(Array) - 1
            For j = i + 1 To UBound(Array)
                If Array(j) < Array(i) Then
                    temp = Array(i)
                    Array(i) = Array(j)
                    Array(j) = CInt(temp)
                End If
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Ascending sort of Y with w swapped alongside. Y must not be Nothing, and w must be at least
    ''' as long as Y.
    ''' </summary>
    Public Shared Sub MintoMax(ByRef Y() As Double, ByRef w() As String)
        Dim h As Integer = UBound(Y, 1) + 1
        Dim i, j As Integer
        Dim v As Double
        For i = 0 To h - 2
            For j = i + 1 To h - 1
                If Y(j) < Y(i) Then
                    v = Y(i)
                    Dim newString As String = w(i)
                    Y(i) = Y(j)
                    w(i) = w(j)
                    Y(j) = v
                    w(j) = newString
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sorts the columns of Y by their value in row 0, ascending, swapping all N1 rows of a column
    ''' together; n2 is the column count used. For row-0 values 3, 1 the two columns change places.
    ''' </summary>
    Public Shared Sub MintoMax(ByVal N1 As Integer, ByVal n2 As Integer, ByRef Y(,) As Double)
        If Y Is Nothing Then Return
        Dim temp(N1 - 1) As Double
        For i As Integer = 0 To n2 - 2
            For j As Integer = i + 1 To n2 - 1
                If Y(0, j) < Y(0, i) Then
                    For z As Integer = 0 To N1 - 1
                        temp(z) = Y(z, j)
                        Y(z, j) = Y(z, i)
                        Y(z, i) = temp(z)
                    Next
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sorts the first N elements of Y ascending and applies each swap to z and w. The arrays are
    ''' passed ByVal, but their elements are changed, so the caller sees the new order.
    ''' </summary>
    Public Shared Sub MintoMax(ByVal N As Integer, ByVal Y() As Double, ByVal z() As Double, ByVal w() As Integer)
        Dim v As Double
        For i = 0 To N - 2
            For j = i + 1 To N - 1
                If Y(j) < Y(i) Then
                    v = Y(i)
                    Dim v1 As Double = z(i)
                    ' w(i) is held as text and read back with CInt, which restores the same
                    ' Integer.
                    Dim v2 As String = CStr(w(i))
                    Y(i) = Y(j)
                    z(i) = z(j)
                    w(i) = w(j)
                    Y(j) = v
                    z(j) = v1
                    w(j) = CInt(v2)
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sorts the first N elements of Y ascending, carrying w along; elements beyond N are not
    ''' touched.
    ''' </summary>
    Public Shared Sub MintoMaxd(ByVal N As Integer, ByVal Y() As Double, ByVal w() As Double)
        For i = 0 To N - 2
            For j = i + 1 To N - 1
                If Y(j) < Y(i) Then
                    Dim v As Double = Y(i)
                    Dim v1 As Double = w(i)
                    Y(i) = Y(j)
                    w(i) = w(j)
                    Y(j) = v
                    w(j) = v1
                End If
            Next
        Next
    End Sub

    ''' <summary>删除相似的数</summary>
    Public Shared Function RejectSame(ByVal ArrA As Double(), ByVal Precision As Double) As Double()
        ' Works on a clone, so the caller's array keeps its values. Each later value within
        ' Precision of an earlier kept one is marked with 1E+50, and the survivors are copied out
        ' in first-seen order.
        If ArrA Is Nothing OrElse ArrA.Length = 0 Then Return Nothing
        Dim ArraA As Double() = ArrA.Clone
        Dim n, m As Integer
        Dim V_n, V_m As Double
        For n = 0 To UBound(ArraA) - 1
            V_n = ArraA(n)
            ' Marked values are skipped as comparison bases, so each value is tested only against
            ' kept values: with Precision 0.001, the values 1.0, 1.0005 and 1.0009 all reduce to
            ' 1.0.
            If V_n >= 1.0E+40 Then Continue For
            For m = n + 1 To UBound(ArraA)
                V_m = ArraA(m)
                ' The comparison is strict, so Precision 0 removes nothing, not even exact
                ' repeats.
                If Math.Abs(V_n - V_m) < Precision Then
                    ArraA(m) = 1.0E+50
                End If
            Next
        Next
        Dim Array As Double()
        ReDim Array(UBound(ArraA))
        Dim NN As Integer
        For n = 0 To UBound(ArraA)
            ' Only values below 1E+40 are kept, which also drops any input that large; if nothing
            ' is kept the result is an empty array.
            If ArraA(n) < 1.0E+40 Then
                Array(NN) = ArraA(n)
                NN += 1
            End If
        Next
        ReDim Preserve Array(NN - 1)
        Return Array
    End Function

    ''' <summary>返回List中相同数字的数目</summary>
    Public Shared Function RejectSame(ByRef ArrayA() As Double, ByVal Precision As Double, ByRef B() As Integer) As Double()
        ' Replaces the caller's array with its de-duplicated form. B gets, for each kept value,
        ' how many original elements equal it exactly, so near-duplicates are removed but not
        ' counted: 1, 1.0005, 1 with Precision 0.001 gives 1, with B equal to 2.
        If ArrayA Is Nothing OrElse ArrayA.Length = 0 Then Return Nothing
        Dim ArraA As Double() = ArrayA.Clone
        ArrayA = RejectSame(ArrayA, Precision)
        ReDim B(UBound(ArrayA))
        Dim n, j As Integer
        Dim V_n As Double
        For n = 0 To UBound(ArrayA)
            B(n) = 0
            V_n = ArrayA(n)
            For j = 0 To UBound(ArraA)
                If V_n = ArraA(j) Then
                    B(n) += 1
                End If
            Next
        Next
        Return ArrayA
    End Function

    ''' <summary>删除相似的数</summary>
    Public Shared Sub RejectSame(ByRef arrayA() As Double, ByRef arrayB() As Double, ByVal Precision As Double)
        '******** Code Start ********
        '删除相似值！
        Dim mratode As Integer
        Dim Num As Integer
        Dim i, j, Nab As Integer
        Dim xi(), yi() As Double
        ' Removes from arrayA every value within Precision of an earlier kept value and drops the
        ' matching arrayB entry, keeping the pairs aligned; both caller references are replaced.
        ' arrayA must not be Nothing, and an empty arrayA is left as it is.
        Num = UBound(arrayA, 1) + 1
        If Num = 0 Then Exit Sub
        ReDim xi(Num - 1)
        ReDim yi(Num - 1)
        ' The first pair is always kept and starts the list of kept values in xi.
        xi(0) = arrayA(0) : yi(0) = arrayB(0)
        Nab = 0
        For i = 1 To Num - 1 '检查每一个值
            mratode = 0
            For j = 0 To Nab
                ' Each candidate is checked only against values already kept, so the first member
                ' of a close group survives.
                If Math.Abs(arrayA(i) - xi(j)) < Precision Then
                    mratode = 1
                    Exit For
                End If
            Next
            If mratode = 0 Then
                Nab += 1
                xi(Nab) = arrayA(i) : yi(Nab) = arrayB(i)
            End If
        Next
        ReDim arrayA(Nab), arrayB(Nab)
        ReDim Preserve xi(Nab), yi(Nab)

        ' The trimmed working arrays become the caller's arrays.
        arrayA = xi
        arrayB = yi
        Num = Nab + 1

        '******** Code End ********
    End Sub

    ''' <summary>
    ''' Drops exact repeats from an integer array, keeping first occurrences in order: 3, 1, 3, 2
    ''' becomes 3, 1, 2. A one-element input is returned as the same array, and Nothing or an empty
    ''' array gives Nothing.
    ''' </summary>
    Public Shared Function RejectSame(ByRef ArrayA() As Integer) As Integer()
        If ArrayA Is Nothing OrElse ArrayA.Length = 0 Then Return Nothing
        If UBound(ArrayA) = 0 Then Return ArrayA
        Dim array() As Integer
        ReDim array(UBound(ArrayA))
        array(0) = ArrayA(0)
        Dim n, m As Integer
        Dim IsHave As Boolean
        Dim nn As Integer = 0
        For n = 1 To UBound(ArrayA)
            IsHave = False
            For m = 0 To nn
                ' Compares only against the nn+1 values kept so far.
                If ArrayA(n) - array(m) = 0 Then
                    IsHave = True
                    Exit For
                End If
            Next
            If IsHave = False Then
                nn += 1
                array(nn) = ArrayA(n)
            End If
        Next
        ReDim Preserve array(nn)
        Return array
    End Function

    ''' <summary>
    ''' String version of the exact de-duplication. VB string equality treats Nothing and "" as
    ''' equal, so both collapse into one entry.
    ''' </summary>
    Public Shared Function RejectSame(ByRef ArrayA() As String) As String()
        If ArrayA Is Nothing OrElse ArrayA.Length = 0 Then Return Nothing
        If UBound(ArrayA) = 0 Then Return ArrayA
        Dim m As Integer = 0
        Dim StringArr() As String
        ReDim StringArr(UBound(ArrayA))
        Dim o As Integer = 0
        Dim p As Integer = 0
        Dim j As Integer = 0
        StringArr(0) = ArrayA(0)
        For o = 1 To UBound(ArrayA)
            m = 0
            For p = 0 To j
                If (ArrayA(o) = StringArr(p)) Then
                    m = 1
                    Exit For
                End If
            Next
            If (m = 0) Then
                j += 1
                StringArr(j) = ArrayA(o)
            End If
        Next
        ReDim Preserve StringArr(j)
        Return StringArr
    End Function

    ''' <summary>
    ''' Counts how often each distinct string occurs: "a", "b", "a" gives "a", "b" with SameNum 2,
    ''' 1. The original copy is taken before the caller's array is replaced, so the counts cover all
    ''' elements. ArrayA must not be Nothing.
    ''' </summary>
    Public Shared Function RejectSame(ByRef ArrayA() As String, ByRef SameNum() As Integer) As String()
        Dim StringArr() As String = ArrayA.Clone
        ArrayA = RejectSame(ArrayA)
        ReDim SameNum(UBound(ArrayA))
        Dim o As Integer = 0
        Dim p As Integer = 0
        For o = 0 To UBound(ArrayA)
            SameNum(o) = 0
            For p = 0 To UBound(StringArr)
                If (ArrayA(o) = StringArr(p)) Then
                    SameNum(o) += 1
                End If
            Next
        Next
        Return ArrayA
    End Function

    ''' <summary>删除相似的数</summary>
    Public Shared Sub RejectSame(ByVal Num% _
                                 , ByVal arrayA() As Double, ByVal Precision As Double, ByRef Nab As Integer, ByRef xi() As Double)
        '******** Code Start ********
        '删除相似值！
        If Num = 0 Then Exit Sub
        Dim i, j As Integer
        Dim mratode As Integer
        ' Works on the first Num elements of arrayA. xi gets one spare slot and is trimmed once
        ' the kept count is known. Num = 0 returns at once and leaves Nab and xi unchanged.
        ReDim xi(Num)
        xi(0) = arrayA(0)
        Nab = 0
        For i = 1 To Num - 1 '检查每一个值
            mratode = 0
            For j = 0 To Nab
                If Math.Abs(arrayA(i) - xi(j)) < Precision Then
                    mratode = 1
                    Exit For
                End If
            Next
            If mratode = 0 Then
                Nab += 1
                xi(Nab) = arrayA(i)
            End If
        Next
        ' Nab has been the last used index; adding 1 turns it into the count of kept values that
        ' the caller receives.
        Nab += 1
        ReDim Preserve xi(Nab - 1)
        '******** Code End ********
    End Sub

    ''' <summary>删除相似的数</summary>
    Public Shared Sub RejectSame(ByVal Num% _
                                 , ByVal arrayA() As String, ByRef Nab As Integer, ByRef si() As String)
        '******** Code Start ********
        '删除相似值！
        If Num = 0 Then Exit Sub
        ' Exact-match version for strings: the first Num entries are reduced to distinct values in
        ' first-seen order, and Nab returns their count.
        ReDim si(Num)
        Dim n, m As Integer
        Dim IsHave As Integer
        si(0) = arrayA(0)
        Nab = 0
        For n = 1 To Num - 1 '检查每一个值
            IsHave = 0
            For m = 0 To Nab
                If arrayA(n) = si(m) Then
                    IsHave = 1
                    Exit For
                End If
            Next
            If IsHave = 0 Then
                Nab += 1
                si(Nab) = arrayA(n)
            End If
        Next
        ' Turns the last index into a count, as in the numeric version.
        Nab += 1
        ReDim Preserve si(Nab - 1)
        '******** Code End ********
    End Sub

    ''' <summary>删除相似的数</summary>
    Public Shared Sub RejectSame(ByVal Num%, ByVal arrayA() As Double, ByVal arrayB() As Double, ByVal Precision As Double, ByRef Nab As Integer, ByRef xi() As Double _
          , ByRef yi() As Double)
        '******** Code Start ********
        '删除相似值！
        If Num = 0 Then Exit Sub
        Dim mratode As Integer
        Dim i, j As Integer
        ' Like the single-array version, but carries arrayB along: an arrayB value is kept exactly
        ' when its arrayA partner is kept.
        ReDim xi(Num)
        ReDim yi(Num)
        xi(0) = arrayA(0)
        yi(0) = arrayB(0)
        Nab = 0
        For i = 1 To Num - 1 '检查每一个值
            mratode = 0
            For j = 0 To Nab
                If Math.Abs(arrayA(i) - xi(j)) < Precision Then
                    mratode = 1
                    Exit For
                End If
            Next
            If mratode = 0 Then
                Nab += 1
                xi(Nab) = arrayA(i)
                yi(Nab) = arrayB(i)
            End If
        Next
        ' Nab becomes the count of kept pairs, and both outputs are trimmed to it.
        Nab += 1
        ReDim Preserve xi(Nab - 1), yi(Nab - 1)
        '******** Code End ********
    End Sub


    Public Shared Sub RejectSame(ByRef Num As Integer, ByRef arrayA() As Double, ByRef arrayS() As String, ByRef Precision As Double)
        Dim i, j, Nab As Integer
        ' Num, arrayA and arrayS are all ByRef; on return they hold the reduced count and arrays.
        Dim xi(Num - 1) As Double
        Dim si(Num - 1) As String
        Dim mratode As Integer
        '******** Code Start ********
        '删除相似值！
        If Num = 0 Then Exit Sub
        ReDim xi(Num)
        ReDim si(Num)
        xi(0) = arrayA(0)
        si(0) = arrayS(0)
        Nab = 0
        For i = 1 To Num - 1 '检查每一个值
            mratode = 0
            For j = 0 To Nab
                ' A pair counts as repeated only when the number is within Precision of a kept one
                ' and the string is identical, so 1.0 "A" and 1.0 "B" both survive.
                If Math.Abs(arrayA(i) - xi(j)) < Precision And arrayS(i) = si(j) Then
                    mratode = 1
                    Exit For
                End If
            Next
            If mratode = 0 Then
                Nab += 1
                xi(Nab) = arrayA(i)
                si(Nab) = arrayS(i)
            End If
        Next
        Nab += 1
        ReDim Preserve xi(Nab - 1)
        ReDim Preserve si(Nab - 1)

        ReDim arrayA(Nab - 1)
        ReDim arrayS(Nab - 1)
        ' Num becomes the kept count, and the caller's arrays are replaced by the trimmed buffers.
        Num = Nab
        arrayA = xi
        arrayS = si
        '******** Code End ********
    End Sub

    ''' <summary>删除相似的数</summary>
    Public Shared Sub RejectSame(ByVal Num As Integer _
                                 , ByVal arrayA() As Double, ByVal Precision As Double, ByRef Nab As Integer, ByRef xi() As Double, ByVal Ni() As Integer)
        '******** Code Start ********
        '删除相似值！
        If Num = 0 Then Exit Sub
        Dim i, j As Integer
        Dim mratode As Integer
        ' Unlike the other overloads, xi is not allocated here. The caller must pass an array with
        ' room for Num values; it is filled and then trimmed to Nab.
        xi(0) = arrayA(0)
        Nab = 0
        For i = 1 To Num - 1 '检查每一个值
            mratode = 0
            For j = 0 To Nab
                If Math.Abs(arrayA(i) - xi(j)) < Precision Then
                    mratode = 1
                    Exit For
                End If
            Next
            If mratode = 0 Then
                Nab += 1
                xi(Nab) = arrayA(i)
            End If
        Next
        ' Nab is turned into the kept count before trimming.
        Nab += 1
        ReDim Preserve xi(Nab - 1)
        '******** Code End ********
    End Sub

    ''' <summary>
    ''' Splits text at semicolons, commas (ASCII or full-width) and tabs into trimmed, non-empty
    ''' pieces, without any repeat or range expansion: "A1 ; A2,,A3" gives A1, A2, A3.
    ''' </summary>
    Public Shared Function SeparateSimpleStrings(ByVal Strings As String) As String()
        Dim c As String
        Dim Arr() As String
        Dim i, num As Integer
        Dim dNum As Double
        Dim CharA() As Integer
        Dim CharNum As Integer
        ' Room for 10001 pieces and 10000 separators.
        ReDim Arr(10000)
        ReDim CharA(10000)
        CharNum = 0
        CharA(0) = 0
        CharNum += 1
        For i = 1 To Len(Strings)
            c = Mid(Strings, i, 1)
            num = Asc(c)
            If c = ";" Or c = "；" Or c = "," Or c = "，" Or c = vbCrLf Or num = 9 Then '分号和逗号都可以作为分离标识
                CharA(CharNum) = i
                CharNum += 1
            End If
        Next i
        ' The end of the text acts as a final boundary, matching the leading 0 in CharA(0).
        CharA(CharNum) = Len(Strings) + 1
        CharNum += 1
        ReDim Preserve CharA(CharNum - 1)

        CharNum = 0
        ' Each piece is the text between two neighbouring boundaries, trimmed. Pieces that are
        ' empty after trimming are skipped.
        For i = 1 To UBound(CharA)
            dNum = CharA(i) - CharA(i - 1) - 1
            c = Mid(Strings, CharA(i - 1) + 1, dNum)
            c = Trim(c)
            If dNum > 0 And c <> "" And c <> Chr(13) And c <> vbCrLf And c <> Chr(10) And c <> vbTab Then
                Arr(CharNum) = c
                CharNum += 1
            End If
        Next i
        ' With no pieces the result has no elements, and SeparateContinuousStrings then returns no
        ' items.
        ReDim Preserve Arr(CharNum - 1)
        Return Arr
    End Function

    ''' <summary>分离连续的数字，类似 3-55： 12，13，....1999， 等</summary>
    ''' <remarks>连续的数字只能有一个</remarks>
    Public Shared Function SeparateContinuousStrings(ByVal Strings As String) As String()
        Dim c As String
        Dim ArrOne() As String
        Dim Arr() As String
        ' Pieces come from SeparateSimpleStrings, so one call can hold several ranges, though
        ' ApartString passes single items.
        ArrOne = SeparateSimpleStrings(Strings)
        ReDim Arr(10000)
        Dim pre, suffix As String
        Dim NumPre, NumSuffix As Integer
        pre = "" : suffix = ""
        Dim i, j, k As Integer
        Dim Have As Boolean
        k = 0
        For i = 0 To UBound(ArrOne)
            Have = False
            For j = 1 To Len(ArrOne(i))
                c = Mid(ArrOne(i), j, 1)
                ' The first "-" past the leading character splits a piece into start and end. The letters from the start side
                ' become the prefix, and only the number of the end side is used: "A1-A3" gives
                ' A1, A2, A3, and "3-5" gives 3, 4, 5.
                If c = "-" And j > 1 Then
                    pre = Left(ArrOne(i), j - 1) : suffix = Right(ArrOne(i), Len(ArrOne(i)) - j)
                    SeparateString_Int(pre, pre, NumPre)
                    SeparateString_Int(suffix, suffix, NumSuffix)
                    ' No names are made when the end number is smaller than the start. A side
                    ' without digits keeps the number left by the previous range, or 0 for the
                    ' first range.
                    For p% = NumPre To NumSuffix
                        Arr(k) = pre & CStr(p%)
                        k += 1
                    Next
                    Have = True
                    Exit For
                End If
            Next j

            ' Pieces without "-" pass through unchanged.
            If Not Have Then
                Arr(k) = ArrOne(i)
                k += 1
            End If
        Next
        ReDim Preserve Arr(k - 1)
        Return Arr
    End Function

    ''' <summary>分离字符串中的字符和数字：用于大型指令的索引</summary>
    ''' <param name="Strings">输入字符串</param>
    ''' <param name="STR">返回前导字符</param>
    ''' <param name="IntA">返回数字</param>
    Public Shared Sub SeparateString_Int(ByVal Strings As String _
                                 , ByRef STR As String _
                                 , ByRef IntA As Integer)
        '******** Code Start ********
        Dim Arraa$ = ""
        Dim c As Char
        Dim n As Integer
        ' Splits Strings into its ASCII digits, joined into one number, and everything else,
        ' joined into STR: "B2x4" gives "Bx" and 24.
        STR = ""
        For i = 1 To Len(Strings)
            c = CChar(Mid(Strings, i, 1))
            n = Asc(c)
            If n >= 48 And n <= 57 Then
                Arraa &= c
            Else
                STR &= c
            End If
        Next
        ' IntA changes only when a digit was found; otherwise the caller's value stays. CInt
        ' throws if the digits exceed the Integer range.
        If Arraa <> "" Then
            IntA = CInt(Arraa)
        End If
        '******** Code End ********
    End Sub

    ''' <summary>
    ''' Parses list text straight into numbers. It splits at semicolons (ASCII or full-width), ASCII
    ''' commas and tabs, drops empty and separator-only pieces, and expands "n*v" into n copies of
    ''' v: "2*1.5;3" gives 1.5, 1.5, 3. Ranges are not expanded, and a piece CDbl cannot read raises
    ''' an exception.
    ''' </summary>
    Public Shared Function SeparateDouble(ByVal Characte As String) As Double()
        Dim TStr() As String
        Dim TDou() As Double
        Dim c As String
        Dim n, Num, start As Integer
        Dim r As Double
        ' There is room for a boundary at every character, a piece between each pair and at least
        ' 1001 values; pieces are stored from index 1 onwards.
        ReDim TStr(Len(Characte) + 1)
        Dim ArrayStrInteger(Len(Characte) + 1) As Integer
        ReDim TDou(Math.Max(1000, Len(Characte) + 1))
        Num = 0
        ArrayStrInteger(0) = 0
        For i As Integer = 1 To Len(Characte)
            c = Mid(Characte, i, 1)
            n = Asc(c)
            If c = ";" Or c = "；" Or c = "," Or n = 9 Then
                Num += 1
                ArrayStrInteger(Num) = i
            End If
        Next i
        Num += 1
        ArrayStrInteger(Num) = Len(Characte) + 1
        ' ArrayStrInteger(0) = 0 and the last slot, Len+1, frame the text, so piece i is the text
        ' between boundaries i-1 and i.
        For i As Integer = 1 To Num
            r = ArrayStrInteger(i) - ArrayStrInteger(i - 1) - 1
            TStr(i) = Mid(Characte, ArrayStrInteger(i - 1) + 1, r)
        Next i

        start = 0
        ' Kept pieces are packed down in place. start never passes i, so no piece is overwritten
        ' before it is read.
        For i As Integer = 1 To Num
            If TStr(i) = "" Or TStr(i) = ";" Or TStr(i) = "；" Or TStr(i) = "," Or TStr(i) = "，" Or TStr(i) = Chr(10) _
           Or TStr(i) = Chr(13) Or TStr(i) = vbCrLf Then Continue For
            start += 1
            TStr(start) = TStr(i)
        Next
        Num = start
        start = 0

        Dim num1, m As Integer
        Dim r1 As Double
        For i As Integer = 1 To Num

            num1 = 0
            For j As Integer = 1 To Len(TStr(i))
                c = Mid(TStr(i), j, 1)

                ' The count before "*" is read with CInt and the value after it with CDbl. A count
                ' of 0 sends the piece to the plain CDbl below, where text such as "0*2" throws.
                If (c) = "*" Then
                    num1 = CInt(Left(TStr(i), j - 1))
                    r1 = CDbl(Right(TStr(i), Len(TStr(i)) - j))
                    For m = 1 To num1
                        TDou(start) = CDbl(r1)
                        start += 1
                    Next
                    Exit For
                End If
            Next j
            If num1 = 0 Then
                TDou(start) = CDbl(TStr(i))
                start += 1
            End If
        Next i
        For i = 0 To start - 1
            TDou(i) = CDbl(Trim(TDou(i)))
        Next i
        ' Trims to the values produced.
        ReDim Preserve TDou(start - 1)
        Return TDou
    End Function

    ''' <summary>--根据Index数组，重新排列字体，使之按着"数字顺序"排列 不能单个的按着字典顺序排列！例如数组【 C1，C2，C3，C11】
    ''' ，如果采用sort函数排列 ，则排列将 不是按照大小排列，而是按照字典排列，即C1,C11,C2，C3【不满足人员排序习惯
    ''' ，所以研发出此程序-----注意：如果数组中除了C1，C11,C2，C3外还有其他杂乱无章的元素，虽然
    ''' 可以实现重新排列，但可能导致 这些杂乱无章的元素位置紊乱【renARR】可以代替另一个重载函数</summary>
    Public Shared Sub OrderIndex(ByVal Index() As String)
        ' Sorts Index in place by keys taken from each item. Row 1 holds the first character's
        ' upper-case letter code, row 2 the second character's, row 3 the first run of digits, and
        ' row 4 the last character's code when it is "v" or the second-to-last is "o"; row 0 stays
        ' 0. Every non-empty item must hold a digit, since CInt on an empty digit run throws.
        If Index Is Nothing Then Return
        Dim ArraData(4, UBound(Index)) As Integer
        Dim n As Integer = UBound(Index) + 1
        Dim endIndex() As String
        Dim i As Integer
        Dim j As Integer
        Dim StrFirst, StrLast As Char
        Dim StrNum As String
        Dim IsBig As Boolean
        Dim str_E As String
        For i = 0 To UBound(Index)
            If Index(i) = "" Then Continue For
            Dim IndexLen As Integer = Len(Index(i))
            StrFirst = CChar(Left(Index(i), 1))
            ' Lower-case letters are folded by subtracting 32, so "c1" and "C1" share the key 67.
            If (Asc(StrFirst)) >= 65 And Asc(StrFirst) <= 90 Then '是大写字母
                ArraData(1, i) = Asc(StrFirst)
            End If
            If (Asc(StrFirst)) >= 97 And Asc(StrFirst) <= 122 Then
                ArraData(1, i) = Asc(StrFirst) - 32
            End If

            StrLast = CChar(Mid(Index(i), 2 _
                    , 1))
            If (Asc(StrLast)) >= 65 And Asc(StrLast) <= 90 Then
                ArraData(2, i) = Asc(StrLast)
            End If
            If (Asc(StrLast)) >= 97 And Asc(StrLast) <= 122 Then
                ArraData(2, i) = Asc(StrLast) - 32
            End If

            StrNum = ""
            ' Collects the first run of digits and stops at the first non-digit after it: "C12a3"
            ' gives 12.
            For j = 1 To IndexLen
                StrFirst = CChar(Mid(Index(i), j, 1))
                If (Asc(StrFirst)) >= 48 And Asc(StrFirst) <= 57 Then '是数字
                    StrNum &= StrFirst
                    If j < IndexLen Then
                        StrLast = CChar(Mid(Index(i), j + 1, 1))
                        If (Asc(StrLast)) < 48 Or Asc(StrLast) > 57 Then
                            Exit For
                        End If
                    End If
                End If
            Next
            ArraData(3, i) = CInt(StrNum)
            'ArraData(4)用来把字母vo和v排序按照先vo再v对应index()排序
            StrFirst = CChar(Right(Index(i), 1))
            If Len(Index(i)) > 1 Then StrLast = CChar(Mid(Index(i), IndexLen - 1, 1))
            If CStr(StrLast) = "o" Or CStr(StrFirst) = "v" Then
                ArraData(4, i) = Asc(StrFirst)
            End If
        Next i
        Dim tempCh As Integer
        Dim Arr(4) As Integer
        tempCh = 1
        ' Pass tempCh (1 to 4) swaps i and j when every key row before tempCh is at least as large
        ' for i as for j and row tempCh is strictly larger. For C11, C2, C1 the letter keys tie
        ' and the digit second characters give 0, so pass 3 orders the numbers into C1, C2, C11.
        Do

            For i = 0 To n - 2
                For j = i + 1 To n - 1
                    IsBig = True
                    For zz% = 1 To tempCh
                        IsBig = (ArraData(zz% - 1, i) >= ArraData(zz% - 1, j))
                        If IsBig = False Then Exit For
                    Next
                    If IsBig And ArraData(tempCh, i) > ArraData(tempCh, j) Then
                        str_E = Index(i)
                        Index(i) = Index(j)
                        Index(j) = str_E
                        ' The five key rows are swapped together with the string, so the keys stay
                        ' with their item.
                        For z As Integer = 0 To 4 : Arr(z) = ArraData(z, i) : Next
                        For z As Integer = 0 To 4 : ArraData(z, i) = ArraData(z, j) : Next
                        For z As Integer = 0 To 4 : ArraData(z, j) = Arr(z) : Next

                    End If
                Next j
            Next i
            endIndex = CType(Index.Clone, String())
            tempCh += 1
        Loop Until tempCh > 4
    End Sub

    ''' <summary>
    ''' Joins the numbers with CRLF between them and none after the last; Nothing or an empty array
    ''' gives "". Numbers are converted to text with the current culture.
    ''' </summary>
    Public Shared Function CombineArray(ByVal Arr() As Double) As String
        Dim CMBstr As String = ""
        If Arr Is Nothing Then
            CMBstr = ""
        Else
            For j As Integer = 0 To UBound(Arr)
                If j > 0 Then
                    CMBstr &= vbCrLf & CStr(Arr(j))
                Else
                    CMBstr &= Arr(j)
                End If
            Next
        End If
        Return CMBstr
    End Function

    ''' <summary>
    ''' Joins the strings with CRLF between items and no trailing break; Nothing gives "".
    ''' </summary>
    Public Shared Function CombineArray(ByVal Arr() As String) As String
        Dim CMBstr As String = ""
        If Arr Is Nothing Then
            CMBstr = ""
        Else
            For j As Integer = 0 To UBound(Arr)
                If j > 0 Then
                    CMBstr &= vbCrLf & Arr(j)
                Else
                    CMBstr &= Arr(j)
                End If
            Next
        End If
        Return CMBstr
    End Function

    ''' <summary>
    ''' Integer version of the same CRLF join.
    ''' </summary>
    Public Shared Function CombineArray(ByVal Arr() As Integer) As String
        Dim CMBstr As String = ""
        If Arr Is Nothing Then
            CMBstr = ""
        Else
            For j As Integer = 0 To UBound(Arr)
                If j > 0 Then
                    CMBstr &= vbCrLf & CStr(Arr(j))
                Else
                    CMBstr &= Arr(j)
                End If
            Next
        End If
        Return CMBstr
    End Function


    ''' <summary>
    ''' Splits text such as "3x4" into "3" and "4" at the last "*", "x", "×", "X" or "e". With no
    ''' marker both outputs equal the input, and "", "①", "②" and "Error" give two empty strings.
    ''' Because "e" counts, "2e5x3" splits into "2e5" and "3", but "1.5e3" splits into "1.5" and
    ''' "3".
    ''' </summary>
    Public Shared Sub GetTwoString(ByVal InputString As String, ByRef String1 As String, ByRef String2 As String)
        On Error Resume Next
        Dim c As String
        If InputString = "" Or InputString = "①" Or InputString = "②" Or InputString = "Error" Then
            String1 = ""
            String2 = ""
            Exit Sub
        End If
        Dim i, j, Num As Integer
        Dim Str As String
        Str = InputString
        j = Len(InputString)
        Dim Yes As Boolean = False
        For i = 1 To Len(InputString)
            c = Mid(Str, i, 1)
            ' Num keeps the position of the last marker, because the loop does not stop at the
            ' first one.
            If c = "*" Or c = "x" Or c = "×" Or c = "X" Or c = "e" Then
                Yes = True
                Num = i
            End If
        Next
        If Yes = False Then
            String1 = InputString
            String2 = InputString
            Exit Sub
        End If
        String1 = Mid(InputString, 1, Num - 1)
        String2 = Mid(InputString, Num + 1, j - Num)
    End Sub


    ''' <summary>
    ''' Unlike the other members, this is an instance method, so it needs an Array object to call.
    ''' It returns True as soon as one assembly loaded in the current AppDomain has a full name
    ''' beginning with "Type".
    ''' </summary>
    Public Function GetLongLong() As Boolean
        Dim IsX64 As Boolean = False
        For Each thisAssembly As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
            If Left(thisAssembly.FullName, 4) = "Type" Then 'x64
                IsX64 = True
                Exit For
            End If
        Next
        Return IsX64
    End Function

    ''' <summary>
    ''' Like GetTwoString, but only "*", "x" and "×" split, at their last occurrence. Text with no
    ''' marker goes wholly to String1 with String2 empty: "120" gives "120" and "".
    ''' </summary>
    Public Shared Sub SeparateTwoString(ByVal InPutString As String, ByRef String1 As String, ByRef String2 As String)
        If InPutString = "" Or InPutString = "①" Or InPutString = "②" Or InPutString = "Error" Then
            String1 = ""
            String2 = ""
            Exit Sub
        End If
        Dim i, j, Num As Integer
        Dim Yes As Boolean = False
        Dim Str As String
        j = Len(InPutString)
        For i = 1 To Len(InPutString)
            Str = Mid(InPutString, i, 1)
            If Str = "*" Or Str = "x" Or Str = "×" Then
                Yes = True
                Num = i
            End If
        Next
        If Yes = False Then
            String1 = InPutString
            String2 = ""
        Else
            String1 = Mid(InPutString, 1, Num - 1)
            String2 = Mid(InPutString, Num + 1, j - Num)
        End If
    End Sub

    ''' <summary>
    ''' Numeric form: splits at the last "*", "x" or "×" and converts each side with CDbl.
    ''' -9999999999 marks a side that is missing or unreadable, and both sides get it for the
    ''' special inputs: "3x4" gives 3 and 4, and "abc" gives -9999999999 twice.
    ''' </summary>
    Public Shared Sub SeparateTwoString(ByVal InPutString As String, ByRef Double1 As Double, ByRef Double2 As Double)
        If InPutString = "" Or InPutString = "①" Or InPutString = "②" Or InPutString = "Error" Then
            Double1 = -9999999999
            Double2 = -9999999999
            Exit Sub
        End If
        Dim i, j, Num As Integer
        Dim Str As String
        Dim String1 As String
        Dim String2 As String
        Dim Yes As Boolean = False
        j = Len(InPutString)
        For i = 1 To Len(InPutString)
            Str = Mid(InPutString, i, 1)
            If Str = "*" Or Str = "x" Or Str = "×" Then
                Yes = True
                Num = i
            End If
        Next
        ' With no marker the whole text becomes Double1, and Double2 gets the missing-value mark.
        If Yes = False Then
            Try
                Double1 = CDbl(InPutString)
            Catch ex As Exception
                Double1 = -9999999999
            End Try
            Double2 = -9999999999
        Else
            String1 = Mid(InPutString, 1, Num - 1)
            String2 = Mid(InPutString, Num + 1, j - Num)
            Try
                Double1 = CDbl(String1)
            Catch ex As Exception
                Double1 = -9999999999
            End Try
            Try
                Double2 = CDbl(String2)
            Catch ex As Exception
                Double2 = -9999999999
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Returns a reversed copy and leaves the input as it is: 1, 2, 3 gives 3, 2, 1. Array must not
    ''' be Nothing.
    ''' </summary>
    Public Shared Function Inverse(ByVal Array() As Double) As Double()
        Dim X(UBound(Array)) As Double
        For i = 0 To UBound(X)
            X(i) = Array(UBound(Array) - i)
        Next i
        Return X
    End Function

    ''' <summary>
    ''' Integer version of the reversed copy.
    ''' </summary>
    Public Shared Function Inverse(ByVal Array() As Integer) As Integer()
        Dim X(UBound(Array)) As Integer
        For i = 0 To UBound(X)
            X(i) = Array(UBound(Array) - i)
        Next i
        Return X
    End Function

    ''' <summary>
    ''' Adds all elements in index order; an empty array gives 0. Array must not be Nothing.
    ''' </summary>
    Public Shared Function GetSum(ByVal Array() As Double) As Double
        Dim g As Double = 0.0
        For i As Integer = 0 To UBound(Array)
            g += Array(i)
        Next
        Return g
    End Function

    ''' <summary>
    ''' Keeps the values between XA and XB inclusive, in their original order: 5, 1, 3 with XA 1 and
    ''' XB 3 gives 1, 3. Nothing comes back when the input is empty or no value fits.
    ''' </summary>
    Public Shared Function GetRangeXi(ByVal Xi() As Double, ByVal XA As Double, ByVal XB As Double) As Double()
        If Xi Is Nothing OrElse Xi.Length = 0 Then Return Nothing
        Dim array(UBound(Xi)) As Double
        Dim num As Integer
        For i As Integer = 0 To UBound(Xi)
            If Xi(i) >= XA And Xi(i) <= XB Then
                array(num) = Xi(i)
                num += 1
            End If
        Next
        If num > 0 Then
            ReDim Preserve array(num - 1)
        Else
            array = Nothing
        End If
        Return array
    End Function

    Public Shared Function GetRangeArray(ByVal Xi As Double, ByVal Xj As Double _
                                         , ByVal Xm() As Double _
                                         , Optional ByVal IncludeXi As Boolean = True _
                                         , Optional ByVal IncludeXj As Boolean = True) As Double()
        ' Two extra slots leave room for both end points beside every element of Xm. Xm must not
        ' be Nothing.
        Dim ArrayXm(UBound(Xm) + 2) As Double
        Dim num As Integer = 0
        If IncludeXi Then
            ArrayXm(num) = Xi
            num += 1
        End If
        For i As Integer = 0 To UBound(Xm)
            ' Interior values must lie strictly between Xi and Xj, so a value equal to an end
            ' point enters only through the Include flags.
            If Xm(i) > Xi And Xm(i) < Xj Then
                ArrayXm(num) = Xm(i)
                num += 1
            End If
        Next
        If IncludeXj Then
            ArrayXm(num) = Xj
            num += 1
        End If
        If num > 0 Then
            ReDim Preserve ArrayXm(num - 1)

            ' Values within 0.001 of an earlier one are merged, and the rest are sorted ascending:
            ' Xi 0, Xj 10 and Xm 5, 0, 12, 5.0004 give 0, 5, 10.
            ArrayXm = RejectSame(ArrayXm, 0.001)
            MintoMax(ArrayXm)
        Else
            ' Nothing is returned only when both flags are off and no value lies inside.
            ArrayXm = Nothing
        End If

        Return ArrayXm
    End Function

    ''' <summary>
    ''' Splits at the first backslash, not the last: "data\sub\f.txt" gives Dir "data" and FileID
    ''' "sub\f.txt". A name with no backslash, or one starting with it, gives two empty strings.
    ''' </summary>
    Public Shared Sub GetDir_FileID(ByVal FileName As String, ByRef Dir As String _
                                    , ByRef FileID As String)
        Dim n As Integer
        Dim c As Char
        n = 0
        If FileName <> "" Then
            For i = 1 To Len(FileName)
                c = CChar(Mid(FileName, i, 1))
                If CStr(c) = "\" Then
                    n = i
                    Exit For
                End If
            Next
        End If
        If n > 1 Then
            Dir = Left(FileName, n - 1)
            FileID = Right(FileName, Len(FileName) - n)
        Else
            Dir = ""
            FileID = ""
        End If
    End Sub


    ''' <summary>表格化输出变量----输出的表格，Tab分离,返回复制文本</summary>
    ''' <returns>返回格式化的输出文本</returns>
    Public Shared Function Copy(ByVal Arr() As List(Of String)) As String
        ' Writes one line per list. Every cell, including the last, is followed by a tab, and each
        ' line ends with a single LF, so a row a, b becomes "a<tab>b<tab><LF>". Nothing or an
        ' empty array gives Nothing.
        If Arr Is Nothing OrElse Arr.Length = 0 Then Return Nothing
        Dim charEnter As Char = vbLf
        Dim charTAB As Char = vbTab
        Dim WriteStr As String = ""
        Dim RowNum As Integer = UBound(Arr) + 1

        For i As Integer = 0 To RowNum - 1
            For j As Integer = 0 To Arr(i).Count - 1
                WriteStr &= Arr(i)(j) & CStr(charTAB)
            Next
            WriteStr &= CStr(charEnter)
        Next
        Return WriteStr
    End Function

    ''' <summary>表格化输出变量----输出的表格，Tab分离,返回复制文本</summary>
    ''' <returns>返回格式化的输出文本</returns>
    Public Shared Function Copy(ByVal Arr(,) As Object) As String
        ' Same tab and LF layout for a 2-D array, with rows along the first dimension; each cell
        ' is joined as text through &.
        If Arr Is Nothing OrElse Arr.Length = 0 Then Return Nothing
        Dim charEnter As Char = vbLf
        Dim charTAB As Char = vbTab
        Dim WriteStr As String = ""

        For i As Integer = 0 To UBound(Arr, 1)
            For j As Integer = 0 To UBound(Arr, 2)
                WriteStr &= Arr(i, j) & CStr(charTAB)
            Next
            WriteStr &= CStr(charEnter)
        Next
        Return WriteStr
    End Function

    ''' <summary>将列表转换成arraylist</summary>
    Public Shared Function GetArray(ByVal Arr As List(Of Double)) As Double()
        ' Copies the list into a new array in order; Nothing or an empty list gives Nothing.
        If Arr Is Nothing OrElse Arr.Count = 0 Then Return Nothing
        Dim ArrArray(Arr.Count - 1) As Double
        For i As Integer = 0 To Arr.Count - 1
            ArrArray(i) = Arr(i)
        Next
        Return ArrArray
    End Function

    ''' <summary>将文本恢复成表格:分离成Arraylist---注意文本中不要含有------,行Tab数目要一致----最后一列也包含Tab作为结束标志</summary>
    Public Shared Function GetArray(ByVal FileText As String) As List(Of String)()
        ' Rebuilds rows from text, with CRLF separating rows and tabs separating cells. A row
        ' ending in a tab gets an empty last cell, and LF-only line breaks do not split rows.
        ' Empty text gives one row holding one empty cell.
        On Error Resume Next
        Dim B() As String = Split(FileText, vbCrLf)
        Dim ArrList() As List(Of String)
        If B IsNot Nothing AndAlso B.Length > 0 Then
            ReDim ArrList(UBound(B))
        Else
            Return Nothing
        End If
        For i As Integer = 0 To UBound(B)
            ArrList(i) = New List(Of String)
            Dim C() As String = Split(B(i), vbTab)
            If C IsNot Nothing Then
                For j As Integer = 0 To UBound(C)
                    ArrList(i).Add(C(j))
                Next
            End If
        Next
        Return ArrList
    End Function

    ''' <summary>压缩相同的元素，将如 3,3,5 元素 压缩为 2*3,1*5</summary>
    ''' <param name="Str">形如 3,3,4,5,6,6 元素格式的字符串，分隔符可以任意</param>
    ''' <returns>返回压缩过的表达式 2*3,3,6</returns>
    Public Shared Function CompressSameOne(ByVal Str As String) As String
        ' Empty text and "SDS" give "". Values are read without range expansion, merged within
        ' 0.001, sorted ascending and written as count*value joined by ";". For example, "3,3,5"
        ' gives "2*3;5", which ApartString reads back as 3, 3, 5.
        If Str = "" Or Str = "SDS" Then Return ""
        Dim DA() As Double = ApartDouble(Str, False)
        If DA Is Nothing OrElse DA.Length = 0 Then Return Nothing

        Dim DD() As Double = RejectSame(DA, 0.001)
        MintoMax(DD)
        Dim StrAll As String = ""
        Dim i, j, hj As Integer
        Dim yesF As String
        For i = 0 To UBound(DD)
            hj = 0
            For j = 0 To UBound(DA)
                ' The count takes every value within 0.001 of the kept value, so a near-duplicate
                ' merged by RejectSame is counted too.
                If Math.Abs(DA(j) - DD(i)) < 0.001 Then
                    hj += 1
                End If
            Next
            If StrAll = "" Then
                yesF = ""
            Else
                yesF = ";"
            End If
            ' A value seen once is written without "1*".
            If hj = 1 Then
                StrAll &= yesF & DD(i)
            Else
                StrAll &= yesF & CStr(hj) & "*" & DD(i)
            End If
        Next
        Return StrAll
    End Function

    ''' <summary>压缩相同的元素，将如 3,3,4,5,7,8 元素 压缩为 2*3,4,5,7-8</summary>
    ''' <param name="Str">形如 3,3,4,5,6,6,8 元素格式的字符串，4,5,6,6可以相加，分隔符可以任意</param>
    ''' <returns>返回压缩过的表达式 2*3,4-6,8</returns>
    Public Shared Function CompressContinune(ByVal Str As String) As String
        '******** Code Start ********
        If Str = "" Then Return ""

        ' Items are read with range and repeat expansion, so input already in range form is
        ' accepted. SplitInteger gives each item's number. Prefix ends up as the prefix of the
        ' last item and is used for every output entry.
        Dim ArrA() As String = ApartString(Str)
        If ArrA Is Nothing OrElse ArrA.Length = 0 Then Return Nothing
        Dim Prefix As String = ""
        Dim IntArr(UBound(ArrA)) As Integer
        For i As Integer = 0 To UBound(IntArr)
            SplitInteger(ArrA(i), Prefix, IntArr(i))
        Next
        '执行插入排序
        Dim index As Integer
        Dim CharStr() As Integer
        Dim CharEnd() As Integer
        ReDim CharStr(UBound(IntArr))
        ReDim CharEnd(UBound(IntArr))
        ' Each pass sorts, takes the smallest unused number as a run start and walks the sorted
        ' rest, extending the run by every value exactly one above its current end. Used numbers
        ' are set to 99999999 so the next sort moves them to the back. A repeated value does not
        ' extend a run; it starts its own run later.
        Do
            MintoMax(IntArr)
            ' Numbers of 9999999 and above count as used, so they end the loop and never appear in
            ' the output.
            If IntArr(0) < 9999999 Then
                CharStr(index) = IntArr(0)
                CharEnd(index) = IntArr(0)
                IntArr(0) = 99999999
                For i = 1 To UBound(IntArr)
                    If IntArr(i) - CharEnd(index) = 1 Then
                        CharEnd(index) = IntArr(i)
                        IntArr(i) = 99999999
                    End If
                Next
                index += 1
            Else
                Exit Do
            End If
        Loop
        If index > 0 Then
            ReDim Preserve CharStr(index - 1)
            ReDim Preserve CharEnd(index - 1)
        Else
            ' index stays 0 only when every number is 9999999 or more; the input text is then
            ' returned unchanged.
            Return Str
        End If
        Dim StrStr As String = "" '总字符串
        Dim MidStr As String '中间字符串
        Dim star As String '开始数
        Dim tail As String '尾数
        For i As Integer = 0 To index - 1
            star = CStr(CharStr(i))
            tail = CStr(CharEnd(i))
            If Prefix <> "" Then 'B24-B154
                star = Prefix & star
                tail = Prefix & tail
            End If
            If StrStr = "" Then
                MidStr = ""
            Else
                MidStr = ";"
            End If

            ' A run of one number is written alone, a run of two as "a;b" and a longer run as
            ' "a-b": "3,3,4,5,7,8" gives "3-5;3;7;8".
            If CharEnd(i) - CharStr(i) = 0 Then
                StrStr &= MidStr & star
                Continue For
            End If

            If CharEnd(i) - CharStr(i) = 1 Then
                StrStr &= MidStr & star & ";" & tail
                Continue For
            End If

            If CharEnd(i) - CharStr(i) > 1 Then 'B24-B154
                StrStr &= MidStr & star & "-" & tail
                Continue For
            End If
        Next
        '******** Code End ********
        Return StrStr

    End Function

    ''' <summary>分离字符串的前导字符和连贯数字 A10 则 Pre=A N=10 </summary>
    Public Shared Sub SplitInteger(ByVal Str As String, ByRef Prefix As String, ByRef Num As Integer)
        ' Prefix gets the non-digit characters before the first digit, while Num gets every digit
        ' in the string joined together: "B2x4" gives "B" and 24. A number beyond the Integer
        ' range gives 0, as does text without digits.
        Prefix = "" : Num = 0
        Dim C As Char
        Dim sNum As String = ""
        For k As Integer = 1 To Len(Str)
            C = CChar(Mid(Str, k, 1))
            If Asc(C) < 48 Or Asc(C) > 57 Then
                Prefix &= C
            End If
            If Asc(C) >= 48 And Asc(C) <= 57 Then Exit For
        Next
        For k As Integer = 1 To Len(Str)
            C = CChar(Mid(Str, k, 1))
            If (Asc(C) >= 48 And Asc(C) <= 57) Then sNum &= C
        Next
        If sNum <> "" Then
            Try
                Num = CInt(sNum)
            Catch ex As Exception
                Num = 0
            End Try
        End If

    End Sub

End Class
