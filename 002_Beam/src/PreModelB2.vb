Public Class PreModelB2
    ''' <summary>
    ''' Every field below is written to the preset file by Write and read back by Input in the same
    ''' order, so adding, removing or reordering a field means changing both methods together or
    ''' older files will load into the wrong fields.
    ''' </summary>
    Public Mat, LeftAnchor, RightAnchor As String
    Public PartId As String
    Public Factor, InnerRadius, OuterRadius As Double
    ''' <summary>
    ''' ArmCount sets how many entries of each per-arm array are saved, loaded and shown; every
    ''' array must hold at least ArmCount entries before Write or ShowPreData runs.
    ''' </summary>
    Public ArmCount As Integer
    Public XCoords(), YCoords(), Depths() As Double ' 变截面梁数据
    Public TopHeights(), BottomHeights() As Double
    Public FirstSpacings(), SecondSpacings() As Double
    Public UserID, FileID As String
    Public Sub New()

    End Sub
    Public Sub New(UserID As String, Railway As Boolean, FileID As String)
        Me.UserID = UserID
        Me.FileID = FileID
        Me.bWithoutRail = Railway
    End Sub
    Private bWithoutRail As Boolean
    ''' <summary>
    ''' Builds the path from UserID used as a folder and FileID as a suffix, e.g. UserID "U1" and
    ''' FileID "3" give "U1\PreData3.beam"; Overridable lets a derived class point Input and Write
    ''' at another file.
    ''' </summary>
    Public Overridable ReadOnly Property FileName() As String
        Get
            FileName = UserID & "\PreData" & FileID & ".beam"
        End Get
    End Property
    Public Sub Input()
        ' Any read error is skipped and the loop carries on, so a short or damaged file leaves the
        ' remaining fields at their earlier values instead of stopping the load.
        On Error Resume Next
        Dim i As Integer

        If System.IO.File.Exists(FileName) = False Then Exit Sub
        ' Input uses file number 1 and Write uses 6; a caller must not already hold those numbers
        ' open through the same VB file functions.
        FileOpen(1, FileName, OpenMode.Binary)
        Seek(1, 1)
        FileGetObject(1, Mat)
        FileGetObject(1, LeftAnchor)
        FileGetObject(1, RightAnchor)
        FileGetObject(1, PartId)
        FileGetObject(1, Factor)
        FileGetObject(1, InnerRadius)
        FileGetObject(1, OuterRadius)
        FileGetObject(1, ArmCount)
        ' With no arm no arrays were written, so the arrays are left as they were and the
        ' method jumps straight to closing the file.
        If ArmCount <= 0 Then GoTo 11


        ReDim XCoords(ArmCount - 1)
        ReDim YCoords(ArmCount - 1)
        ReDim Depths(ArmCount - 1)
        ReDim TopHeights(ArmCount - 1)
        ReDim BottomHeights(ArmCount - 1)
        ReDim FirstSpacings(ArmCount - 1)
        ReDim SecondSpacings(ArmCount - 1)

        ' The seven values of each arm are interleaved per arm, matching the order Write puts them
        ' in.
        For i = 0 To ArmCount - 1
            FileGetObject(1, XCoords(i))
            FileGetObject(1, YCoords(i))
            FileGetObject(1, Depths(i))
            FileGetObject(1, TopHeights(i))
            FileGetObject(1, BottomHeights(i))
            FileGetObject(1, FirstSpacings(i))
            FileGetObject(1, SecondSpacings(i))
        Next i
11:     FileClose(1)
    End Sub
    Public Sub Write()
        Dim i As Integer

        FileOpen(6, FileName, OpenMode.Binary)
        FilePutObject(6, Mat)
        FilePutObject(6, LeftAnchor)
        FilePutObject(6, RightAnchor)
        FilePutObject(6, PartId)
        FilePutObject(6, Factor)
        FilePutObject(6, InnerRadius)
        FilePutObject(6, OuterRadius)
        FilePutObject(6, ArmCount)
        ' Arrays are stored only when there is at least one arm, which is the same test Input
        ' uses before it reads them.
        If ArmCount > 0 Then
            For i = 0 To ArmCount - 1
                FilePutObject(6, XCoords(i))
                FilePutObject(6, YCoords(i))
                FilePutObject(6, Depths(i))
                FilePutObject(6, TopHeights(i))
                FilePutObject(6, BottomHeights(i))
                FilePutObject(6, FirstSpacings(i))
                FilePutObject(6, SecondSpacings(i))
            Next i
        End If
        FileClose(6)
    End Sub


    Public Shared Sub AutoPreData(MyForm As 变高度梁模板, Edge As BeamData.PlaneSide, Arm() As DataIO.ArmData)
        ' Nothing is filled in when there are no arms, so the form keeps its current contents.
        If Arm Is Nothing OrElse Arm.Length = 0 Then Exit Sub

        Dim MyData As PreModelB2

        Dim i As Integer
        Dim K As Double

        MyData = New PreModelB2


        MyData.Mat = "m262"
        MyData.LeftAnchor = "1"
        MyData.RightAnchor = "1"
        MyData.PartId = "走台横梁"

        MyData.Factor = 0.15
        MyData.InnerRadius = 5
        MyData.OuterRadius = 10
        ' ArmCount comes from Num, but the arrays are sized from the upper bound of Xi;
        ' ShowPreData loops to ArmCount - 1, so Num should not be larger than the number of Xi
        ' entries.
        MyData.ArmCount = Arm(0).Num

        ReDim MyData.Depths(UBound(Arm(0).Xi))
        ReDim MyData.TopHeights(UBound(Arm(0).Xi))
        ReDim MyData.BottomHeights(UBound(Arm(0).Xi))
        ReDim MyData.XCoords(UBound(Arm(0).Xi))
        ReDim MyData.YCoords(UBound(Arm(0).Xi))
        ReDim MyData.FirstSpacings(UBound(Arm(0).Xi))
        ReDim MyData.SecondSpacings(UBound(Arm(0).Xi))

        ' K is read once from the first outer section and scales every bottom height.
        K = Edge.Datas.OutSec(0).LeftWEBi

        For i = 0 To UBound(Arm(0).Xi)
            MyData.XCoords(i) = 1.5
            MyData.YCoords(i) = 0.18
            MyData.Depths(i) = 0.15
            ' Heights rise by 0.2 per arm: arm 0 gives 0.2 and arm 2 gives 0.6.
            MyData.TopHeights(i) = FormatNumber((i + 1) * 0.2, 2)
            ' With K = 2 each bottom height is 0.25 + 0.18 * 2 = 0.61.
            MyData.BottomHeights(i) = 0.25 + MyData.YCoords(i) * K

            MyData.FirstSpacings(i) = 2

            ' Spacing grows linearly: arm 0 gives 1.5 and arm 1 gives 3.
            MyData.SecondSpacings(i) = 1.5 * (i + 1)
        Next
        ShowPreData(MyForm, MyData)
    End Sub


    Public Shared Sub ShowPreData(MyForm As 变高度梁模板, MyData As PreModelB2)
        ' A missing array or an index past its end only skips that statement, so the form still
        ' receives the values that could be read.
        On Error Resume Next

        MyForm.GetComboBox01().Text = MyData.Mat


        ' The boxes are cleared first so that values from an earlier preset do not remain if a
        ' later assignment fails.
        MyForm.GetComboBox02().Text = ""
        MyForm.GetTextBox052().Text = ""
        MyForm.GetTextBox01().Text = ""
        MyForm.GetTextBox06().Text = ""
        MyForm.GetTextBox032().Text = ""
        MyForm.GetTextBox102().Text = ""
        MyForm.GetTextBox092().Text = ""
        MyForm.GetTextBox02().Text = ""
        MyForm.GetTextBox112().Text = ""
        MyForm.GetTextBox082().Text = ""


        With MyData
            Dim AA As Integer
            Dim A1, A2, A3, A4, A5, A6, B1 As String

            A1 = "" : A2 = ""
            A3 = "" : A4 = ""
            A5 = ""
            A6 = ""
            B1 = ""
            ' Each array is joined into a comma list, e.g. TopHeights {0.2, 0.4, 0.6} gives
            ' "0.2,0.4,0.6", before it is passed to CompressSameOne for display.
            For AA = 0 To .ArmCount - 1

                If AA = 0 Then
                    A1 = .XCoords(AA)
                    A2 = .YCoords(AA)
                    A3 = .Depths(AA)
                    A4 = .TopHeights(AA)
                    A5 = .BottomHeights(AA)
                    A6 = .FirstSpacings(AA)
                    B1 = .SecondSpacings(AA)
                Else
                    A1 = A1 & "," & .XCoords(AA)
                    A2 = A2 & "," & .YCoords(AA)
                    A3 = A3 & "," & .Depths(AA)
                    A4 = A4 & "," & .TopHeights(AA)
                    A5 = A5 & "," & .BottomHeights(AA)
                    A6 = A6 & "," & .FirstSpacings(AA)
                    B1 = B1 & "," & .SecondSpacings(AA)
                End If
            Next
            MyForm.GetComboBox01().Text = MyData.Mat
            ' Only LeftAnchor is shown; GetFormData later copies this same box into both anchors.
            MyForm.GetComboBox02().Text = .LeftAnchor
            MyForm.GetTextBox052().Text = .PartId


            MyForm.GetTextBox01().Text = .Factor
            MyForm.GetTextBox06().Text = .InnerRadius
            MyForm.GetTextBox032().Text = .OuterRadius

            MyForm.GetTextBox102().Text = Maths.Array.CompressSameOne(A1)
            MyForm.GetTextBox092().Text = Maths.Array.CompressSameOne(A2)
            MyForm.GetTextBox02().Text = Maths.Array.CompressSameOne(A3)
            MyForm.GetTextBox112().Text = Maths.Array.CompressSameOne(A4)
            MyForm.GetTextBox082().Text = Maths.Array.CompressSameOne(A5)
            MyForm.GetTextBox122().Text = Maths.Array.CompressSameOne(A6)
            MyForm.GetTextBox072().Text = Maths.Array.CompressSameOne(B1)
        End With
    End Sub

    Public Shared Sub GetFormData(MyForm As 变高度梁模板, ByRef MyData As PreModelB2, NV As Integer)
        ' A text box that does not convert to a Double raises an error here that is skipped, so
        ' that field keeps its previous value.
        On Error Resume Next
        Dim AA1, AA2, AA3, AA4, AA5, AA6, AA7 As String
        With MyData
            MyData.Mat = MyForm.GetComboBox01().Text
            .LeftAnchor = MyForm.GetComboBox02().Text
            .RightAnchor = MyForm.GetComboBox02().Text
            .PartId = MyForm.GetTextBox052().Text

            .Factor = MyForm.GetTextBox01().Text
            .InnerRadius = MyForm.GetTextBox06().Text
            .OuterRadius = MyForm.GetTextBox032().Text

            ' The arm count comes from NV, not from how many values the user typed.
            .ArmCount = NV


            AA1 = MyForm.GetTextBox102().Text
            AA2 = MyForm.GetTextBox092().Text
            AA3 = MyForm.GetTextBox02().Text

            AA4 = MyForm.GetTextBox112().Text
            AA5 = MyForm.GetTextBox082().Text

            AA6 = MyForm.GetTextBox122().Text
            AA7 = MyForm.GetTextBox072().Text

            If .ArmCount > 0 Then
                .XCoords = Maths.Array.ApartDouble(AA1, True)
                .YCoords = Maths.Array.ApartDouble(AA2, True)
                .Depths = Maths.Array.ApartDouble(AA3, True)
                .TopHeights = Maths.Array.ApartDouble(AA4, True)
                .BottomHeights = Maths.Array.ApartDouble(AA5, True)
                .FirstSpacings = Maths.Array.ApartDouble(AA6, True)
                .SecondSpacings = Maths.Array.ApartDouble(AA7, True)
                ' ReDim Preserve forces every array to exactly NV entries, cutting extra values or
                ' padding with zeros: with NV = 3 and only two parsed values, the third entry
                ' becomes 0.
                ReDim Preserve .XCoords(.ArmCount - 1)
                ReDim Preserve .YCoords(.ArmCount - 1)
                ReDim Preserve .Depths(.ArmCount - 1)
                ReDim Preserve .TopHeights(.ArmCount - 1)
                ReDim Preserve .BottomHeights(.ArmCount - 1)
                ReDim Preserve .FirstSpacings(.ArmCount - 1)
                ReDim Preserve .SecondSpacings(.ArmCount - 1)
            End If
        End With
    End Sub

End Class
