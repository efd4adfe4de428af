Public Class AutoBeams

    Public RouteMain As DataIO.RouteMain
    Dim UserID As String
    Dim RailWay As Boolean

    Public Sub New(ByVal RouteMain As DataIO.RouteMain)
        Me.RouteMain = RouteMain
        UserID = RouteMain.UserID
        RailWay = RouteMain.RailWay
    End Sub

    ''' <summary>
    ''' 执行AutoArrangeBeam
    ''' </summary>
    Public Sub AutoArrangeBeam()
        ' The arrangement runs only when the lookup at 444 returns False; otherwise the method
        ' does nothing.
        If ResourceStrings.ResourceLookup.GetFlag(444) = False Then

            Dim Selected As General.SelectedBeam
            Selected = New General.SelectedBeam(RouteMain)
            Selected.Input()
            If Selected.FileDir Is Nothing Or Selected.FileID Is Nothing Then Exit Sub
            Dim FileDir() As String
            Dim FileID() As String
            Dim i As Integer
            Dim n As Integer
            Dim Size As DataIO.BeamSize
            FileDir = Selected.FileDir
            FileID = Selected.FileID
            ' This sizes FileID to match FileDir so index i is valid in both arrays; any added IDs
            ' are Nothing, which compares equal to "" and so is skipped below.
            ReDim Preserve FileID(UBound(FileDir))
            Dim BeamsSize(UBound(FileDir)) As DataIO.BeamSize
            Dim Flag() As Double
            ReDim Flag(UBound(FileDir))

            ' Only pairs with a non-empty directory and ID are loaded, packed into the first n
            ' slots; for example, three files where the second has no ID fill BeamsSize(0) and
            ' (1), giving n = 2.
            For i = 0 To UBound(FileDir)
                If FileDir(i) <> "" And FileID(i) <> "" Then
                    BeamsSize(n) = New DataIO.BeamSize(UserID, FileDir(i), FileID(i), RailWay)
                    BeamsSize(n).Input()
                    BeamsSize(n).GetData()
                    n = n + 1
                End If
            Next

            ' When no beam loads, the site is neither read nor written.
            If n > 0 Then
                ReDim Preserve BeamsSize(n - 1)
                ' This exchange sort orders beams by SumL, longest first, so longer beams claim
                ' spans before shorter ones; for example, 30, 50, 40 becomes 50, 40, 30. n is
                ' reused here as the inner index.
                For i = 0 To UBound(BeamsSize) - 1
                    For n = i + 1 To UBound(BeamsSize)
                        If BeamsSize(n).SumL > BeamsSize(i).SumL Then
                            Size = BeamsSize(n)
                            BeamsSize(n) = BeamsSize(i)
                            BeamsSize(i) = Size
                        End If
                    Next
                Next

                Dim Site As BeamsSite
                Site = New BeamsSite(RouteMain)
                Site.Input()

                ' Each beam is placed in sorted order, and the site is written once after all
                ' placements.
                For i = 0 To UBound(BeamsSize)
                    ApplyBeamToSpans(BeamsSize(i), Site)
                Next
                Site.Write()
            End If
        End If
    End Sub


    ''' <summary>
    ''' A window of as many spans as the beam has pier gaps slides along the site; wherever every
    ''' gap matches the span spacing within 0.001 and no span in the window holds a beam, the beam
    ''' is assigned. The loop does not stop after a match, so every free matching window receives
    ''' it.
    ''' </summary>
    Friend Shared Sub ApplyBeamToSpans(ByVal Size As DataIO.BeamSize, ByRef Site As BeamsSite)
        If ResourceStrings.ResourceLookup.GetFlag(448) = True Then

            Dim DistanceCenter() As Double
            Dim PierCenter() As Double
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim Sum As Double
            Dim dir As String
            DistanceCenter = GetPierDistance(Size)
            PierCenter = Site.GetDistances()
            Dim flag() As Double
            ReDim flag(UBound(DistanceCenter))
            For i = 0 To UBound(Site.Datas)
                Sum = 0
                dir = ""
                ' j is the last span of the window; windows that would run past the final span are
                ' skipped.
                j = i + UBound(DistanceCenter)
                If j <= UBound(Site.Datas) Then
                    For k = i To j
                        ' For example, beam gaps 20 and 32 match at i when PierCenter(i) = 20 and
                        ' PierCenter(i+1) = 32.
                        Sum = Sum + Math.Abs(PierCenter(k) - DistanceCenter(k - i))
                        dir = dir & Site.Datas(k).BeamDirFile
                        If Sum > 0.001 Or dir <> "" Then
                            Exit For
                        End If
                    Next
                    If Sum < 0.001 And dir = "" Then
                        For k = i To j
                            ' Each covered span records the beam directory and ID, joined by the
                            ' looked-up separator.
                            Site.Datas(k).BeamDirFile = Size.BeamDir & ResourceStrings.ResourceLookup.GetString(2832) & Size.BeamID
                        Next
                    End If
                End If
            Next

        End If
    End Sub


    ''' <summary>
    ''' 生成点号
    ''' </summary>
    Public Shared Sub AutoMile(ByRef Site As BeamsSite)
        If ResourceStrings.ResourceLookup.GetFlag(452) = True Then

            Dim ControlID As String
            Dim MileX As Double
            Dim ControlK As String
            Dim Data As DataIO.Datas
            Dim i As Integer
            Dim k As Integer
            Dim b As Double
            Dim cn As Integer
            Dim Prefix As String
            Dim Suffix As String
            Dim DataNew() As SpanData
            Dim c As Double
            Dim Number As Integer

            ControlID = Site.ControlID
            ControlK = Site.ControlK
            ' A runtime error from here on is raised to the caller, so no half-worked chainages are
            ' kept and saved.
            Data = New DataIO.Datas(Site.RouteMain)
            Data.GetDatas()
            ' When the first span already holds a beam, an empty entry is inserted at index 0. The
            ' chainage loop starts at i = 1 and needs a predecessor with MileX = 0; for example,
            ' five entries become six.
            If Site.Datas(0).BeamDirFile <> "" Then
                ReDim Preserve DataNew(UBound(Site.Datas) + 1)
                For i = 0 To UBound(Site.Datas)
                    DataNew(i + 1) = Site.Datas(i)
                Next
            Else
                DataNew = Site.Datas.Clone()
            End If
            ' Count and Datas are replaced together before GetBeamsSize, and the loop below reads
            ' Size.
            Site.Count = UBound(DataNew) + 1
            Site.Datas = DataNew.Clone()
            Site.GetBeamsSize()
            Number = 0
            ' Number is the span whose LeftPierID equals ControlID. If none matches, Number and
            ' MileX both stay 0.
            For i = 0 To UBound(Site.Datas)
                If Site.Datas(i).LeftPierID = ControlID Then
                    Number = i
                    MileX = DataIO.RouteMain.GetMileX(ControlK)
                    Exit For
                End If
            Next
            Prefix = ""
            Suffix = ""
            GetPrefix(ControlID, Prefix, cn, Suffix)
            ' Piers are numbered outward from the control pier. For example, with "P12" at Number
            ' 3, index 5 becomes "P14" and index 0 becomes "P9". The suffix is not reattached.
            For i = Number + 1 To UBound(Site.Datas)
                Site.Datas(i).LeftPierID = Prefix & CStr(cn + i - Number)
            Next
            For i = 0 To Number - 1
                Site.Datas(i).LeftPierID = Prefix & CStr(cn - (Number - i))
            Next

            ' Chainage accumulates from 0. Each beam adds its span lengths, plus LeftGap on its
            ' first span and RightGap on its last. For example, spans of 20 and 30 with gaps of
            ' 0.05 add 20.05 and then 30.05. Entries without a beam are stepped over unchanged.
            i = 1
            Site.Datas(0).MileX = 0
            Do
                If Site.Datas(i).BeamDirFile <> "" Then
                    For k = 0 To Site.Datas(i).Size.SpanNum - 1
                        b = Site.Datas(i).Size.SpansL(k)
                        If k = 0 Then b = b + Site.Datas(i).Size.LeftGap
                        If k = Site.Datas(i).Size.SpanNum - 1 Then b = b + Site.Datas(i).Size.RightGap
                        Site.Datas(i + k).MileX = Site.Datas(i + k - 1).MileX + b
                    Next
                    i = i + System.Math.Max(Site.Datas(i).Size.SpanNum, 1)
                Else
                    i = i + 1
                End If
            Loop While i < Site.Count

            ' Every chainage is shifted by the same amount so the control pier lands on the
            ' control chainage.
            c = MileX - Site.Datas(Number).MileX
            For i = 0 To UBound(Site.Datas)
                Site.Datas(i).MileX = Site.Datas(i).MileX + c
            Next

            Site.GetPlusData()
            ' Distance is the gap to the previous pier, rounded to 3 decimals; index 0 keeps its
            ' existing Distance.
            For i = 0 To UBound(Site.Datas)
                Site.Datas(i).MileK = Site.RouteMain.GetMileK(Site.Datas(i).MileX)
                If i > 0 Then
                    Site.Datas(i).Distance = Site.Datas(i).MileX - Site.Datas(i - 1).MileX
                    Site.Datas(i).Distance = FormatNumber(Site.Datas(i).Distance, 3)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Pier centre positions become the N-1 gaps between neighbours; for example, 0, 20, 52 gives
    ''' 20 and 32.
    ''' </summary>
    Private Shared Function GetPierDistance(ByVal Size As DataIO.BeamSize) As Double()
        Dim DistanceCenter() As Double
        Dim i As Integer
        Dim DistanceCenterNew() As Double
        DistanceCenterNew = Size.PierCenterX.Clone()
        ReDim DistanceCenter(UBound(DistanceCenterNew) - 1)
        For i = 0 To UBound(DistanceCenterNew) - 1
            DistanceCenter(i) = DistanceCenterNew(i + 1) - DistanceCenterNew(i)
        Next
        Return DistanceCenter
    End Function

    ''' <summary>
    ''' The prefix is the non-digit characters before the first digit (codes 48 to 57), and Num is
    ''' all digits in the ID. The suffix is whatever length remains, taken from the right; for
    ''' example, "P12A" gives "P", 12 and "A". With no digits, Num is 0.
    ''' </summary>
    Public Shared Sub GetPrefix(ByVal PierIndex As String, ByRef PreFix As String, ByRef Num As Integer, ByRef suffix As String)
        If ResourceStrings.ResourceLookup.GetFlag(456) = True Then

            Dim Chr As Char
            Dim i As Integer
            Dim Numprefix As String
            PreFix = ""
            suffix = ""
            Num = 0
            Numprefix = ""
            Dim k As Integer
            Dim Lp As Integer
            Dim Lno As Integer
            For i = 1 To Len(PierIndex)
                Chr = Mid(PierIndex, i, 1)
                If Asc(Chr) < 48 Or Asc(Chr) > 57 Then
                    PreFix = PreFix & Chr
                End If
                If Asc(Chr) >= 48 And Asc(Chr) <= 57 Then
                    Exit For
                End If
            Next
            For i = 1 To Len(PierIndex)
                Chr = Mid(PierIndex, i, 1)
                If Asc(Chr) >= 48 And Asc(Chr) <= 57 Then
                    Numprefix = Numprefix & Chr
                End If
            Next


            If Numprefix <> "" Then Num = CInt(Numprefix)
            Lp = Len(PierIndex)
            Lno = 0
            If PreFix <> "" Then Lno = Len(PreFix)
            k = 0
            If Numprefix <> "" Then k = Len(Numprefix)
            If Lp > Lno + k Then
                suffix = Right(PierIndex, Lp - Lno - k)
            End If
        End If
    End Sub

End Class
