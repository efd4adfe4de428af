''' <summary>
''' Holds one span from StartX to EndX with an alignment and turns a target spacing into a list of
''' spaces and then bar positions; GetAverageSpace rewrites StartX and EndX, so later calls on the
''' same object work on the re-centred span.
''' </summary>
Public Class GetSpread
    ''' <summary>
    ''' Positions are always built by adding spaces to StartX, and GetAverageSpace overwrites both
    ''' values.
    ''' </summary>
    Public StartX, EndX As Double
    Private pAlignMode As Alignment
    Private m_SpreadSpace As Double
    Private m_MinSpreadSpace As Double
    Private m_EvenSpreadSpaceNum As Boolean
    Private m_OppsiteSpace As Boolean

    Public Sub New(ByVal StartX As Double, ByVal EndX As Double, ByVal ALignMode As Alignment)
        Me.StartX = StartX
        Me.EndX = EndX
        pAlignMode = ALignMode
    End Sub
    ''' <summary>
    ''' Target distance between bars; GetSpreadSpace fits as many whole copies of it as the span
    ''' allows and places the remainder according to the alignment.
    ''' </summary>
    Public Property SpreadSpace() As Double
        Get
            Return m_SpreadSpace
        End Get
        Set(ByVal value As Double)
            m_SpreadSpace = value
        End Set
    End Property
    ''' <summary>
    ''' Read only by the two-sided case in GetSpreadSpace to share out the leftover at the middle;
    ''' the one-sided cases use the MinSpace argument instead.
    ''' </summary>
    Public Property MinSpreadSpace() As Double
        Get
            Return m_MinSpreadSpace
        End Get
        Set(ByVal value As Double)
            m_MinSpreadSpace = value
        End Set
    End Property
    Public Property EvenSpreadSpaceNum() As Boolean
        Get
            Return m_EvenSpreadSpaceNum
        End Get
        Set(ByVal value As Boolean)
            m_EvenSpreadSpaceNum = value
        End Set
    End Property
    ''' <summary>
    ''' When True the space list is reversed before positions are built, so the odd leftover space
    ''' ends up at the other end of the span.
    ''' </summary>
    Public Property OppsiteSpace() As Boolean
        Get
            Return m_OppsiteSpace
        End Get
        Set(ByVal value As Boolean)
            m_OppsiteSpace = value
        End Set
    End Property

    ''' <summary>
    ''' Ceiling of D / SpreadSpace with a 0.01 tolerance: D=1000, space 300 gives CInt 3, remainder
    ''' 100, so 4; D=900 gives 3 with no remainder; D=1100, space 400 rounds up to 3 and keeps it
    ''' because the remainder is negative.
    ''' </summary>
    Public Shared Function GetAverageSpaceNum(ByVal D As Double, ByVal SpreadSpace As Double) As Integer
        Dim n As Integer
        n = CInt(D / SpreadSpace)
        If D - SpreadSpace * n > 0.01 Then n += 1
        Return n
    End Function
    ''' <summary>
    ''' Splits the span into equal spaces, either ConstantSpreadSpaceNum of them or the fewest that
    ''' keep each space at or below SpreadSpace.
    ''' </summary>
    Public Function GetAverageSpace(ByVal SpreadSpace As Double, ByVal ConstantSpreadSpaceNum As Integer) As Double()
        Dim SpaceXi(), D, AverageSpace As Double
        Dim I As Integer
        Dim n As Integer
        D = FormatNumber(EndX - StartX, 3)
        If D < 0 Then D = Math.Abs(D)
        If ConstantSpreadSpaceNum = 0 Then
            n = GetAverageSpaceNum(D, SpreadSpace)
        Else
            n = ConstantSpreadSpaceNum
        End If
        ' A zero span or zero count returns Nothing, which GetXiFromSpace passes straight back as
        ' Nothing.
        If (D = 0) Or n = 0 Then Return Nothing

        AverageSpace = D / n
        ' Each space is rounded to three decimals, so n copies may not add up exactly to D.
        AverageSpace = FormatNumber(AverageSpace, 3)
        ReDim SpaceXi(n - 1)
        For I = 0 To n - 1
            SpaceXi(I) = AverageSpace
        Next
        Dim cX As Double
        ' StartX and EndX are moved to sit n rounded spaces apart around the old midpoint, so any
        ' rounding drift is split between both ends and positions built from StartX stay centred.
        cX = FormatNumber((StartX + EndX) / 2, 3)
        StartX = FormatNumber(cX - n * AverageSpace / 2, 3)
        EndX = FormatNumber(cX + n * AverageSpace / 2, 3)
        Return SpaceXi
    End Function
    ''' <summary>
    ''' Chooses the spacing method from the alignment and returns bar positions; IncludeI and
    ''' IncludeJ decide whether the two span ends are themselves returned as positions.
    ''' </summary>
    Public Function GetSpreadXi(ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean, ByVal ConstantSpreadSpaceNum As Integer, ByVal MinSpace As Double) As Double()
        '13-02-2012.
        Dim XiFromSpace() As Double
        'I,J t g. cho ny.
        Dim sSpaceI, sSpaceJ As Double
        'chuyn gi tr sang min, max.
        'khi start0=0, end0=0.
        Dim SpaceXi() As Double
        XiFromSpace = Nothing
        'modified ConstantSpreadSpaceNum - 05-11-2011.
        If pAlignMode = Alignment.Average And ConstantSpreadSpaceNum > 0 Then
            SpaceXi = GetAverageSpace(SpreadSpace, ConstantSpreadSpaceNum)
            XiFromSpace = GetXiFromSpace(StartX, SpaceXi, IncludeI, IncludeJ)
            GoTo L100
        Else
            ' sSpaceI and sSpaceJ only act as flags for GetSpreadSpace: non-zero on a side means
            ' whole spaces start from that side, so the remainder goes to the opposite end, or to
            ' the middle when both are set.
            If pAlignMode = Alignment.Middle Then
                sSpaceI = 0 : sSpaceJ = 0
                GoTo L200
            ElseIf pAlignMode = Alignment.Left Then
                sSpaceI = SpreadSpace : sSpaceJ = 0
                GoTo L200
            ElseIf pAlignMode = Alignment.Right Then
                sSpaceI = 0 : sSpaceJ = SpreadSpace
                GoTo L200
            ElseIf pAlignMode = Alignment.TwoSide Then
                sSpaceI = SpreadSpace : sSpaceJ = SpreadSpace
            End If
        End If
L200:
        ' Average with no fixed count matches none of the branches above and arrives here with
        ' both flags zero, the same as Middle.
        XiFromSpace = GetSpreadXi(sSpaceI, sSpaceJ, IncludeI, IncludeJ, MinSpace)
L100:
        If EvenSpreadSpaceNum AndAlso XiFromSpace IsNot Nothing Then
            'change SpacingNum.
            Dim n As Integer
            n = UBound(XiFromSpace)
            Dim firstN As Integer = n + 1
            If Not Maths.Algebra.EvenNumber(n) Then
                SpaceXi = GetAverageSpace(SpreadSpace, firstN + 1)
                Dim XiFromSpace_FirstSub As Double() = GetXiFromSpace(StartX, SpaceXi, IncludeI, IncludeJ)

                SpaceXi = GetAverageSpace(SpreadSpace, firstN - 1)
                Dim XiFromSpace_SecondSub As Double() = GetXiFromSpace(StartX, SpaceXi, IncludeI, IncludeJ)
            End If
        End If
        Return XiFromSpace
    End Function
    ''' <summary>
    ''' Builds the space list, reverses it when OppsiteSpace is set, then accumulates positions from
    ''' StartX.
    ''' </summary>
    Public Function GetSpreadXi(ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean, ByVal MinSpace As Double) As Double()
        Dim SpaceXi() As Double
        SpaceXi = GetSpreadSpace(StartSpace, EndSpace, IncludeI, IncludeJ, MinSpace)
        If OppsiteSpace Then
            SpaceXi = GetOppsiteSpace(SpaceXi)
        End If
        Return GetXiFromSpace(StartX, SpaceXi, IncludeI, IncludeJ)
    End Function
    ''' <summary>
    ''' Keeps only the values strictly between Xi and Xj, so bars lying exactly on either end are
    ''' dropped, and then passes them through Maths.Array.MintoMax.
    ''' </summary>
    Public Shared Function GetXiFromTopPts(ByVal SpreadXi() As Double, ByVal Xi As Double, ByVal Xj As Double) As Double()
        '----Input.
        '-SpreadX():Mng xi c tnh ton chia 2 du khoi phn t.
        '-Xi,Xj: xi,xj ca phn t.
        '20-01-2012.
        Dim K As Integer
        Dim M As Integer
        Dim XiFromSpace() As Double
        ReDim XiFromSpace(UBound(SpreadXi))
        M = 0
        For K = 0 To UBound(SpreadXi)
            If SpreadXi(K) > Xi And SpreadXi(K) < Xj Then
                XiFromSpace(M) = SpreadXi(K)
                M += 1
            End If
        Next
        ' When nothing lies inside, this leaves an empty array rather than Nothing.
        ReDim Preserve XiFromSpace(M - 1)
        Maths.Array.MintoMax(XiFromSpace)
        Return XiFromSpace
        '----Output.
        '-XiFromSpace():Mng xi chi tit v d.
    End Function
    ''' <summary>
    ''' Returns the spaces for the span: N whole spaces of SpreadSpace plus edge or middle spaces
    ''' that take up the remainder, then assembles them through GetSpaceI.
    ''' </summary>
    Private Function GetSpreadSpace(ByVal StartSpace As Double, ByVal EndSpace As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean, ByVal MinSpace As Double) As Double()
        Dim SpaceX() As Double
        Dim _S0, _S0i, _S0j As Double
        Dim Li, Lj, Ri, Rj As Double
        Dim R, Rs As Double
        Dim D As Double
        Dim N As Integer
        Dim Stuple As Double
        Dim Etuple As Double
        Stuple = StartX
        Etuple = EndX
        D = FormatNumber(Math.Abs(Etuple - Stuple), 3)
        ' N is the rounded quotient and is stepped back by one if it overshoots, so Rs lies in [0,
        ' SpreadSpace): D=1000, space 400 gives N=2, Rs=200; D=1100 first gives N=3, Rs=-100, then
        ' N=2, Rs=300.
        N = CInt(D / (SpreadSpace + 0.00000001))
        Rs = D - N * SpreadSpace
        If Rs < 0 Then
            Rs = SpreadSpace + Rs
            N -= 1
        End If
        Rs = FormatNumber(Rs, 3)
        ' A span shorter than one space comes back as a single signed space equal to the whole
        ' span.
        If (D < SpreadSpace) Or N = 0 Then
            ReDim SpaceX(0)
            SpaceX(0) = Etuple - Stuple
            Return SpaceX
        End If
        Lj = 0
        Rj = 0
        ' Between one and two spaces, the span is split into two equal halves and no whole spaces
        ' are used.
        If N = 1 Then
            Li = FormatNumber(D / 2, 3)
            Ri = FormatNumber(D / 2, 3)
            N = 0
        ElseIf StartSpace = 0 And EndSpace = 0 Then
            If Rs <= 2 / 100 Then
                Li = FormatNumber(SpreadSpace + Rs, 3)
                N -= 1
            Else
                R = FormatNumber(SpreadSpace + Rs, 3)
                Li = FormatNumber(R / 2, 3)
                Ri = R - Li
                N -= 1
            End If
        ElseIf StartSpace > 1 / 1000 And EndSpace = 0 Then
            Li = 0
            Lj = 0
            ' With MinSpace set, a remainder shorter than MinSpace is merged with one whole space,
            ' so the last space is never shorter than MinSpace; without it, a remainder of 0.02 or
            ' less is merged, so D=900, space 300 gives 300, 300, 300 and not a zero-length tail.
            If (MinSpace > 1 / 1000) Then
                If Rs < MinSpace Then Rs = FormatNumber(SpreadSpace + Rs, 3) : N -= 1
                GoTo L3
            ElseIf Rs <= 2 / 100 Then
                Rs = FormatNumber(SpreadSpace + Rs, 3)
                N -= 1
            End If
L3:
            Ri = FormatNumber(Rs, 3)
            Rj = 0
            'N *    : Tnh thm du phn t/2 ra 2 pha.
        ElseIf EndSpace > 1 / 1000 And StartSpace = 0 Then
            Ri = 0
            Rj = 0
            If (MinSpace > 1 / 1000) Then
                If Rs < MinSpace Then Rs = FormatNumber(SpreadSpace + Rs, 3) : N -= 1
                GoTo L4
            ElseIf Rs <= 2 / 100 Then
                Rs = FormatNumber(SpreadSpace + Rs, 3)
                N -= 1
            End If
L4:
            Li = FormatNumber(Rs, 3)
            Lj = 0
        ElseIf StartSpace > 1 / 100 And EndSpace > 1 / 100 And Math.Abs(StartSpace - EndSpace) < 2 / 100 Then
            Li = 0 : Lj = 0
            Ri = 0 : Rj = 0
            Dim S0 As Double = FormatNumber(Math.Abs(Etuple - Stuple) / 2, 3)
            N = CInt(S0 / (SpreadSpace + (1 / 10000)))
            Rs = S0 - N * SpreadSpace
            If Rs < 0 Then
                Rs = SpreadSpace + Rs
                N -= 1
            End If
            ' No whole space fits in a half: a small leftover makes one middle space of D,
            ' otherwise the span is split at its midpoint into two spaces.
            If N = 0 Then
                If Rs <= MinSpreadSpace / 2 Then
                    _S0 = FormatNumber(D, 3) 'ok.
                    _S0i = 0
                    _S0j = 0
                Else
                    _S0 = FormatNumber(S0, 3) 'ok.
                    _S0i = D - _S0 'ok.
                    _S0j = 0
                End If
            Else
                ' D=2000, space 300, MinSpreadSpace 100: S0=1000, N=3, Rs=100, so no earlier
                ' branch applies and the else branch makes one middle space of 200, giving three
                ' 300s, 200, and three 300s.
                If Rs > MinSpreadSpace Then
                    _S0 = Rs
                    _S0i = D - (2 * N) * SpreadSpace - _S0
                    _S0j = 0
                ElseIf 2 * Rs <= 2 / 100 Then
                    _S0 = FormatNumber(SpreadSpace + Rs, 3)
                    N -= 1
                    _S0i = D - (2 * N) * SpreadSpace - _S0
                    _S0j = 0
                ElseIf 2 * Rs < MinSpreadSpace Then
                    ' A leftover too small to stand alone is merged with one whole space from each
                    ' side and split into three middle spaces, two of them equal to two thirds of
                    ' SpreadSpace plus Rs.
                    _S0 = FormatNumber(((SpreadSpace + Rs) * 2) / 3, 3)
                    _S0j = _S0
                    N -= 1
                    _S0i = D - (2 * N) * SpreadSpace - _S0 - _S0j
                Else
                    _S0 = FormatNumber(D - (2 * N) * SpreadSpace, 3)
                    _S0i = 0
                    _S0j = 0
                End If
            End If
        End If
        ' Edge and middle values that no branch set are still zero, and GetSpaceI skips zero
        ' values.
        SpaceX = GetSpaceI(N, SpreadSpace, Li, Lj, Ri, Rj, _S0, _S0i, _S0j)
        If Etuple < Stuple AndAlso SpaceX IsNot Nothing Then
            For N = 0 To UBound(SpaceX)
                SpaceX(N) = -SpaceX(N)
            Next
        End If
        Return SpaceX
    End Function
    ''' <summary>
    ''' Lays the spaces out in a fixed order: L1, L2, Num whole spaces, then, only if M1 or M2
    ''' exceeds 0.001, M1, M2, M3 and another Num whole spaces, and finally R1 and R2; values of
    ''' zero or less are skipped.
    ''' </summary>
    Public Shared Function GetSpaceI(ByVal Num As Integer, ByVal Space As Double, ByVal L1 As Double, ByVal L2 As Double,
                                     ByVal R1 As Double, ByVal R2 As Double, ByVal M1 As Double, ByVal M2 As Double, ByVal M3 As Double) As Double()
        '13-02-2012.
        If Num > 10000 Then Return Nothing
        Dim N As Integer
        Dim K As Integer
        Dim Spacei() As Double
        Dim Es As Exception
        K = 0
        Spacei = Nothing

        Try
            ' Fills a buffer of 10001 slots and trims it to the K entries written before
            ' returning.
            ReDim Spacei(10000)
        Catch Es
        End Try
        If L1 > 0 Then Spacei(K) = L1 : K += 1 'Ri.
        If L2 > 0 Then Spacei(K) = L2 : K += 1 'Rj.
        For N = 0 To Num - 1 'N.
            Spacei(K) = Space 'S.
            K += 1
        Next
        If M1 > 1 / 1000 Or M2 > 1 / 1000 Then
            If M1 > 0 Then Spacei(K) = M1 : K += 1 'Si.
            If M2 > 0 Then Spacei(K) = M2 : K += 1 'Sk.
            If M3 > 0 Then Spacei(K) = M3 : K += 1 'Sj.
            For N = 0 To Num - 1 'N.
                Spacei(K) = Space 'S.
                K += 1
            Next
        End If
        If R1 > 0 Then Spacei(K) = R1 : K += 1 'Rk.
        If R2 > 0 Then Spacei(K) = R2 : K += 1 'Rj.
        ReDim Preserve Spacei(K - 1)
        Return Spacei 'algorithm.
    End Function

    ''' <summary>
    ''' Rewrites DimSpace into dimension segments and fills TextReplace with matching texts: runs of
    ''' equal spaces merge into one segment labelled with count and value, and FirstSpace and
    ''' LastSpace are added at the ends when they exceed 0.001.
    ''' </summary>
    Public Shared Sub ChangeTextReplace(ByVal FirstSpace As Double, ByVal LastSpace As Double, ByRef DimSpace() As Double, ByRef TextReplace() As String, ByVal CTR As SystemData.Datas, Optional ByVal ChangedScale As Boolean = False, Optional ByVal ForcedReplaceText As Boolean = False)
        '22-02-2012.
        If DimSpace Is Nothing Then Exit Sub
        Dim SpaceXi() As Double
        SpaceXi = DimSpace
        Dim ValueText As String
        ' Each output has room for every input space plus FirstSpace and LastSpace; both arrays
        ' are trimmed to the used count at the end.
        ReDim TextReplace(UBound(SpaceXi) + 2)
        ReDim DimSpace(UBound(SpaceXi) + 2)
        Dim M As Integer
        Dim ValueLen As Double
        Dim TextR1Spa1, TextR2Spa2 As String
        M = 0
        If FirstSpace > 1 / 1000 Then
            DimSpace(M) = FirstSpace
            TextReplace(M) = ""
            If ForcedReplaceText Then
                If Not ChangedScale Then
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M)) 'fm ch c g tr.
                Else
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M) / CTR.ScaleK)
                End If
            End If
            M += 1
        End If
        Dim IsAverage As Boolean = False
        Dim NumCount As Integer = 0
        Dim K As Integer
        Dim J As Integer
        IsAverage = False
        ' Compares each space with the next one, counting a run while they differ by less than
        ' 0.0005; spaces 200, 300, 300, 200 come out as 200, one merged 600 segment with count 2,
        ' and 200.
        For K = 0 To UBound(SpaceXi) - 1
            'IsAverage=True: S ging nhau: dng cng.
            If Math.Abs(SpaceXi(K) - SpaceXi(K + 1)) < 1 / 2000 Then
                IsAverage = True
                NumCount += 1 'm s ging nhau.
                J = K
            Else
                IsAverage = False
            End If
            ' A run is closed either at the first differing pair or at the last pair; NumCount
            ' counts matching pairs, so one is added to get the number of spaces.
            If (IsAverage = False) Or (IsAverage = True And K = UBound(SpaceXi) - 1) Then
                'S dng li khi gp nhng thng s khc.
                If NumCount > 0 Then
                    NumCount += 1 'thm 1 ln na.
                    'change ValueText .
                    If Not ChangedScale Then
                        ValueText = CTR.DimTextReplace(SpaceXi(J)) 'mm.
                        TextR1Spa1 = NumCount & GetUnicode(215) & ValueText ' mm
                        TextR2Spa2 = " = " & CTR.DimTextReplace(NumCount * SpaceXi(J)) 'mm.
                    Else
                        ' With ChangedScale, values are divided by CTR.ScaleK and a plain " x "
                        ' separator is used.
                        ValueText = CTR.DimTextReplace(SpaceXi(J) / CTR.ScaleK) 'mm.
                        TextR1Spa1 = NumCount & " x " & ValueText ' mm
                        TextR2Spa2 = " = " & CTR.DimTextReplace(NumCount * SpaceXi(J) / CTR.ScaleK) 'mm.
                    End If
                    ' Rough text width is the character count times DimTextH times 0.6; the " =
                    ' total" part is kept only for runs of more than five spaces whose scaled
                    ' length is longer than that width.
                    ValueLen = Len(TextR1Spa1 + TextR2Spa2) * CTR.SetDWG.DimTextH * 0.6
                    DimSpace(M) = NumCount * SpaceXi(J) 'na phn: bo gm text v value -> fill value -> OK.
                    TextReplace(M) = TextR1Spa1 + TextR2Spa2
                    If NumCount > 5 And ValueLen < NumCount * SpaceXi(J) * CTR.ScaleK Then
                        TextReplace(M) = TextR1Spa1 + TextR2Spa2
                    Else
                        TextReplace(M) = TextR1Spa1
                    End If
                Else
                    ' A space that starts no run gets its own segment, with text only when
                    ' ForcedReplaceText is set.
                    DimSpace(M) = SpaceXi(K)
                    TextReplace(M) = ""
                    If ForcedReplaceText Then
                        'fm ch c g tr.
                        If Not ChangedScale Then
                            TextReplace(M) = CTR.DimTextReplace(DimSpace(M))
                        Else
                            TextReplace(M) = CTR.DimTextReplace(DimSpace(M) / CTR.ScaleK)
                        End If
                    End If
                End If
                M += 1
                NumCount = 0
            End If
        Next
        ' The loop never looks at the last space alone: a single-space input is added here with
        ' empty text, and a last space that differs from the one before it is added here too,
        ' while a last space that matches was already merged into the closing run.
        If UBound(SpaceXi) = 0 Then
            DimSpace(M) = SpaceXi(UBound(SpaceXi))
            TextReplace(M) = ""
            M += 1
        ElseIf UBound(SpaceXi) > 0 AndAlso Math.Abs(SpaceXi(UBound(SpaceXi)) - SpaceXi(UBound(SpaceXi) - 1)) > 1 / 2000 Then
            DimSpace(M) = SpaceXi(UBound(SpaceXi))
            TextReplace(M) = ""
            If ForcedReplaceText Then
                'fm ch c g tr.
                If Not ChangedScale Then
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M))
                Else
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M) / CTR.ScaleK)
                End If
            End If
            M += 1
        End If
        If LastSpace > 1 / 1000 Then
            DimSpace(M) = LastSpace
            TextReplace(M) = ""
            If ForcedReplaceText Then
                'fm ch c g tr.
                If Not ChangedScale Then
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M))
                Else
                    TextReplace(M) = CTR.DimTextReplace(DimSpace(M) / CTR.ScaleK)
                End If
            End If
            M += 1
        End If
        ReDim Preserve TextReplace(M - 1)
        ReDim Preserve DimSpace(M - 1)
    End Sub
    ''' <summary>
    ''' Returns the absolute gaps between neighbouring positions, rounded to three decimals, for
    ''' example 0, 200, 500 gives 200, 300; fewer than two positions returns Nothing.
    ''' </summary>
    Public Shared Function GetSpaceFromXi(ByVal Xi() As Double) As Double()
        '03-03-2012.
        If Xi Is Nothing OrElse UBound(Xi) < 1 Then Return Nothing
        Dim Spacei() As Double
        ReDim Spacei(UBound(Xi) - 1)
        Dim N As Integer
        For N = 0 To UBound(Xi) - 1
            Spacei(N) = Math.Abs(Xi(N + 1) - Xi(N))
            Spacei(N) = FormatNumber(Spacei(N), 3)
        Next
        Return Spacei
    End Function
    ''' <summary>
    ''' Turns spaces into running positions from X0: spaces 200, 300, 300, 200 from 0 give 0, 200,
    ''' 500, 800, 1000 with both ends included, and drop 0 or 1000 when IncludeI or IncludeJ is
    ''' False.
    ''' </summary>
    Public Shared Function GetXiFromSpace(ByVal X0 As Double, ByVal Space() As Double, ByVal IncludeI As Boolean, ByVal IncludeJ As Boolean) As Double()
        '03-03-2012.
        '14-02-2012.
        If Space Is Nothing Then Return Nothing
        Dim Xi() As Double
        Dim N As Integer
        Dim M As Integer
        ReDim Xi(UBound(Space) + 2)
        If IncludeI Then
            Xi(M) = X0
            M += 1
        End If
        If Not Space Is Nothing And UBound(Space) > 0 Then
            For N = 0 To UBound(Space) - 1
                ' Every space except the last adds an inner position, and the last space is used
                ' only by IncludeJ.
                If M > 0 Then Xi(M) = Xi(M - 1) Else Xi(M) = X0
                Xi(M) += Space(N)
                M += 1
            Next
        End If
        If IncludeJ Then
            If M > 0 Then Xi(M) = Xi(M - 1) Else Xi(M) = X0
            Xi(M) += Space(UBound(Space))
            M += 1
        End If
        ' A single space with neither end included yields no positions and returns Nothing.
        If M > 0 Then ReDim Preserve Xi(M - 1) Else Xi = Nothing
        Return Xi
    End Function
    ''' <summary>
    ''' Returns the midpoint between the two point X values that bracket Xk, or Xk itself when Pt is
    ''' Nothing or Xk lies outside them.
    ''' </summary>
    Public Shared Function GetMidPointX(ByVal Pt() As Entity.Point, ByVal Xk As Double) As Double
        '24-02-2012.
        'ly ra im gia ca 2 phn t
        Dim N As Integer
        Dim Xi() As Double
        GetMidPointX = Xk
        If Pt Is Nothing Then Exit Function
        ReDim Xi(UBound(Pt))
        For N = 0 To UBound(Pt)
            Xi(N) = Pt(N).Pt(0)
        Next
        Maths.Array.MintoMax(Xi)
        GetMidPointX = GetMidXi(Xi, Xk)
    End Function
    Public Shared Function GetMidPointX(ByVal Pt As List(Of Entity.Point), ByVal Xk As Double) As Double
        '24-02-2012.
        'ly ra im gia ca 2 phn t
        Dim N As Integer
        Dim Xi() As Double
        GetMidPointX = Xk
        If Pt Is Nothing OrElse Pt.Count = 0 Then Exit Function
        ReDim Xi(Pt.Count - 1)
        For N = 0 To Pt.Count - 1
            Xi(N) = Pt(N).Pt(0)
        Next
        Maths.Array.MintoMax(Xi)
        GetMidPointX = GetMidXi(Xi, Xk)
    End Function
    ''' <summary>
    ''' Snaps each spread position to its nearest align position, then puts a midpoint into every
    ''' gap wider than 1.2 times SpaceX: with SpaceX 200 and snapped 0, 300, 900 the result is 0,
    ''' 150, 300, 600, 900.
    ''' </summary>
    Public Shared Function GetAlignSpreadXi(ByVal SpaceX As Double, ByVal SpreadXi() As Double, ByVal AlignXi() As Double) As Double()
        '27-02-2012.
        If SpreadXi Is Nothing OrElse SpreadXi.Length = 0 Then Return Nothing
        Dim I As Integer
        Maths.Array.MintoMax(AlignXi)
        Dim D() As Double
        ReDim D(UBound(SpreadXi))
        For I = 0 To UBound(SpreadXi)
            D(I) = GetNearXi(AlignXi, SpreadXi(I))
        Next
        Maths.Array.MintoMax(D)
        'Check them: m bo Xi (im gia ).
        Dim S0() As Double
        Dim N As Integer
        ' At most one midpoint is added per gap, so twice the count plus spare slots is always
        ' enough; positions that snap to the same value are all kept.
        ReDim S0(UBound(D) * 2 + 6)
        N = 0
        S0(N) = D(0) : N += 1
        For I = 1 To UBound(D)
            If D(I) - D(I - 1) > 1.2 * SpaceX Then
                S0(N) = (D(I) + D(I - 1)) / 2 : N += 1
            End If
            S0(N) = D(I) : N += 1
        Next
        ReDim Preserve S0(N - 1)
        Return S0
    End Function
    ''' <summary>
    ''' Returns whichever of the two bracketing values is nearer to Xk, taking the lower one on a
    ''' tie: 0, 300, 600 with Xk=150 gives 0 and with 160 gives 300; outside the list Xk comes back
    ''' unchanged.
    ''' </summary>
    Public Shared Function GetNearXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        '25-02-2012.
        'ly ra xi gn nht.
        Dim K As Integer
        If Xi Is Nothing Then Return 0
        GetNearXi = Xk
        For K = 1 To UBound(Xi)
            'phn nm gia 2 ng.
            If Xk >= Xi(K - 1) And Xk < Xi(K) Then
                If Xi(K) - Xk < Xk - Xi(K - 1) Then
                    GetNearXi = Xi(K)
                Else : GetNearXi = Xi(K - 1)
                End If
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the midpoint of the interval holding Xk, for example 450 for Xk=350 in 0, 300, 600;
    ''' a Nothing list returns 0, while a value outside the list returns Xk.
    ''' </summary>
    Public Shared Function GetMidXi(ByVal Xi() As Double, ByVal Xk As Double) As Double
        '25-02-2012.
        'ly ra xi gia ca 2 im theo if Xk nm trn ng no.
        Dim K As Integer
        If Xi Is Nothing Then Return 0
        GetMidXi = Xk
        For K = 1 To UBound(Xi)
            'phn nm gia 2 ng.
            If Xk >= Xi(K - 1) And Xk < Xi(K) Then
                GetMidXi = (Xi(K - 1) + Xi(K)) / 2
                Exit For
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns a new array with the spaces in reverse order, so the first space becomes the last.
    ''' </summary>
    Public Shared Function GetOppsiteSpace(ByVal Space() As Double) As Double()
        '22-01-2012.
        'return nghch o.
        If Space Is Nothing Then Return Nothing
        Dim O() As Double
        Dim K As Integer
        ReDim O(UBound(Space))
        For K = 0 To UBound(O)
            O(K) = Space(UBound(O) - K)
        Next
        Return O
    End Function
    Public Shared Function GetCurrency(ByVal X As Double) As Double
        'GridSize,GridX0,Interval, KeyCoinX.
        Dim N As Integer
        Dim M As Integer
        N = Int(X * 1000) 'a-min.
        M = Int(X * 1000 - N + 0.5)
        Dim MyX As Double = N / 1000 + (M * 0.5) / 1000
    End Function
End Class
