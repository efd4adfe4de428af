''' <summary>
''' Fills a constant-height beam form with default reinforcement values, and moves the form's
''' contents into and out of a PreModelA. AutoPreWebSameHData takes the beam height, spans and web
''' heights from a PlaneSide and writes fixed or derived values into the web, top and bottom control
''' groups. GetFormData reads those same controls into DataWeb, DataTop and DataLow, splitting comma
''' lists into arrays and keeping each paired array's length equal to its count field.
''' ShowPreWebSameHData loads a saved model through Input and joins each array back into comma text,
''' so the two methods use the same control-to-field mapping. Both form-writing methods do nothing
''' unless the auto-reinforcement setting is on.
''' </summary>
Public Class GetPreDataA
    Public Shared Sub AutoPreWebSameHData(ByVal MyForm As 等高度梁模板, ByVal Edge As BeamData.PlaneSide)
        ' The whole default fill is gated by this user setting, so turning it off leaves every
        ' control as the user left it.
        If Not My.Settings.是否自动按规范配筋 Then Exit Sub
        MyForm.TextBox1().Text() = "YL1"
        MyForm.ComboBoxMain().Text() = "C50"
        MyForm.ComboBoxThird().Text() = "0.55"
        MyForm.ComboBoxSecond().Text() = "0.55"
        ' Control names do not match what they hold: GetFormData reads this box into DataTop.ID0,
        ' and the next three combos into DataTop.Mat, LeftAnchor and RightAnchor, while
        ' GetLoadTextBox, GetTypeCombo, GetProfileCombo and GetSectionCombo feed DataLow.
        MyForm.GetLoadValueBox().Text() = "0.45"
        MyForm.GetMaterialCombo().Text() = "0.45"
        MyForm.GetUnitCombo().Text() = "0.30"
        MyForm.GetSupportTypeCombo().Text() = "22D"
        MyForm.GetLoadTextBox().Text() = "22D"
        MyForm.GetTypeCombo().Text() = "15D"
        MyForm.GetProfileCombo().Text() = "焊接,非主筋位置"
        MyForm.GetSectionCombo().Text() = "焊接,非主筋位置"
        Dim HiDu As DataIO.BeamSize = Edge.Datas.SizeData
        ' Nweb is the upper bound of Webs, not its length, so the later Nweb > 1 tests need at
        ' least three entries.
        Dim Nweb = UBound(Edge.Datas.Webs)
        Dim PreBeamH = HiDu.InputBeamH  '预制梁总高度(底模顶面到下模具顶面)
        Dim AsL, T1 As Double
        Dim Mid1, Mid2, A3, H0 As Double  '空心箱的壁厚，中高，探出高度
        ' PreL is the mean of the first and last spans, e.g. spans 30 and 24 give 27, and it
        ' drives the default lengths written below.
        Dim PreL = (HiDu.SpansL(0) + HiDu.SpansL(HiDu.SpanNum - 1)) / 2
        Dim ML_mid = PreL
        If HiDu.SpanNum > 1 Then ML_mid = HiDu.SpansL(1)
        Dim OutSecMid As DataIO.DataOutSec = BeamData.OutSec.GetMidOutSecData(0.01, Edge.Datas.OutSec)
        ' AsL takes the larger of (H - 1.1) / 2, rounded to two decimals, and 0.2H - 0.2. For H =
        ' 1.6 this gives 0.25 against 0.12, so 0.25. For H = 1.0 it gives -0.05 against 0, so 0.
        ' The second term wins below about H = 1.167.
        AsL = FormatNumber((PreBeamH - 1.1) / 2, 2)
        T1 = PreBeamH * 0.2 - 0.2
        AsL = Math.Max(AsL, T1)
        H0 = 0.55   '探出高度
        MyForm.TextBox2().Text() = 0.15
        MyForm.TextBoxThirteenth().Text() = FormatNumber(PreL / 3 - 0.15, 1)
        ' With PreL = 27 and H = 1.6, TextBoxTenth is 2.4, TextBoxSeventh is 9 - 2.4 = 6.6, and
        ' TextBoxSixth is 1.2.
        MyForm.TextBoxTenth().Text = 1.5 * PreBeamH
        MyForm.TextBoxSeventh().Text = FormatNumber(PreL / 3 - 1.5 * PreBeamH, 1)
        MyForm.TextBoxSixth().Text = FormatNumber(0.75 * PreBeamH, 1)
        MyForm.TextBoxThird().Text() = MyForm.TextBoxSeventh().Text  '简支梁时
        ' The first value of each three-item list here pairs with the same position in TextBox4
        ' and TextBoxEighth. GetFormData uses the count in this box as Nv and resizes the other
        ' two lists to match.
        MyForm.TextBoxTwelfth().Text() = H0 & "," & AsL & "," & AsL
        MyForm.TextBox4().Text() = 0.15 & "," & 0.2 & "," & 0.2
        MyForm.TextBoxEighth().Text() = 0.15 & "," & 0.2 & "," & 0.2
        MyForm.TextBox5().Text() = 5
        MyForm.TextBox6().Text() = 5
        MyForm.TextBox7().Text() = 10
        MyForm.TextBox8().Text() = 10
        ' Mid2 is the height left after H0 and the fixed 0.15, 0.2 and 0.2 entries. Mid1 is the
        ' height left after H0, two AsL values and 0.15. For H = 1.6 and AsL = 0.25, Mid2 = 0.5
        ' and Mid1 = 0.4. Mid2 is zero when H is 1.1.
        Mid2 = PreBeamH - H0 - 0.15 - 0.2 - 0.2
        Mid1 = PreBeamH - H0 - AsL - AsL - 0.15
        ' A3 scales the rounded text already in TextBoxThirteenth, not PreL / 3 - 0.15 itself, by
        ' Mid1 / Mid2. With the numbers above that is 0.8 times that value.
        If Mid2 > 0 Then
            A3 = MyForm.TextBoxThirteenth().Text() / Mid2 * Mid1
            MyForm.TextBox3().Text() = FormatNumber(A3, 1)
        End If
        ' The minimum web height is taken over the first web group only. If that group is empty,
        ' Web_Min stays at 9999 and the widest-web branches below are chosen.
        Dim Web_Min = 9999.0
        For n0 = 0 To Edge.Datas.Webs(0).Count - 1
            Web_Min = Math.Min(Web_Min, Edge.Datas.Webs(0)(n0).WebH)
        Next
        Dim LLTi As Double
        ' LLTi is Web_Min times sqrt(1 + LeftWEBi²), the hypotenuse whose legs are Web_Min and
        ' LeftWEBi times Web_Min. For LeftWEBi = 0.75 and Web_Min = 0.4 it is 1.25 × 0.4 = 0.5.
        LLTi = (1 + OutSecMid.LeftWEBi ^ 2) ^ 0.5 * Web_Min
        ' There are three bands. At 0.4 or below there is a single value at LLTi / 2. Above 0.4
        ' there are two values at LLTi / 2 ± 0.08. At 0.45 or above the inner If overwrites these
        ' with ±0.09. For example, Web_Min = 0.48 with LeftWEBi = 0 gives "0.150+0.330".
        If Web_Min > 0.4 Then
            MyForm.TextBoxFifth().Text() = 0.28 & ",腹板结合部挖K槽," & 0.66
            ' The "+" joined pair goes into the box that GetFormData reads as Zb0, paired by index
            ' with the list in TextBoxFifth.
            MyForm.TextBoxFourth().Text() = FormatNumber(LLTi / 2 - 0.08, 3) & "+" & FormatNumber(LLTi / 2 + 0.08, 3)
            If Web_Min >= 0.45 Then
                MyForm.TextBoxFifth().Text() = 0.28 & ",腹板结合部挖K槽," & 0.66
                MyForm.TextBoxFourth().Text() = FormatNumber(LLTi / 2 - 0.09, 3) & "+" & FormatNumber(LLTi / 2 + 0.09, 3)
            End If
        Else
            MyForm.TextBoxFifth().Text() = 0.28
            MyForm.TextBoxFourth().Text() = FormatNumber(LLTi / 2, 3)
        End If
        MyForm.TextBoxEleventh().Text() = 2
        MyForm.TextBoxNinth().Text() = 2
        ' The second slot pair gets the same height bands as the first, but only when Webs has
        ' more than two entries. Otherwise both boxes are set to 0.
        If Nweb > 1 Then
            If Web_Min > 0.4 Then
                MyForm.TextBoxSecond().Text = "结合部,挖L槽"
                MyForm.TextBoxFirst().Text() = "0.05+0.17"
                If Web_Min >= 0.45 Then
                    MyForm.TextBoxSecond().Text = "结合部,挖L槽"
                    MyForm.TextBoxFirst().Text() = "0.07+0.17"
                End If
            Else
                MyForm.TextBoxSecond().Text() = 0
                MyForm.TextBoxFirst().Text() = 0
            End If
        Else
            MyForm.TextBoxSecond().Text() = 0
            MyForm.TextBoxFirst().Text() = 0
        End If
        '---顶部搁置筋-----------
        MyForm.Ft0().Text = 0.15
        MyForm.GetSectionNameBox().Text = 2
        MyForm.GetResultBox().Text = 0.22
        MyForm.GetMaterialBox().Text = 0.15
        MyForm.GetCodeBox().Text = 10
        MyForm.GetNoteBox().Text = 10
        MyForm.GetBeamWidthBox().Text = 0.2
        MyForm.TextBox9().Text = 0.2
        MyForm.GetDeflectionBox().Text = 2
        MyForm.GetStressBox().Text = 2
        MyForm.GetBeamHeightBox().Text = 0.2
        MyForm.TextBox10().Text = 0.2
        ' The middle pair, ZaM and ZbM, is set to 0 when Webs has two or fewer entries, the same
        ' as the second web slot pair above.
        If Nweb > 1 Then
            MyForm.GetSpanLengthBox().Text = 0.2
            MyForm.TextBox11().Text = 0.2
        Else
            MyForm.GetSpanLengthBox().Text = 0
            MyForm.TextBox11().Text = 0
        End If
        '----底部搁置筋-------------
        MyForm.GetCapacityBox().Text = 0.15
        MyForm.GetModulusBox().Text = 2
        MyForm.GetOffsetBox().Text = 0.22
        MyForm.GetShearBox().Text = 0.15
        MyForm.R01().Text = 10
        MyForm.GetDepthTextBox().Text = 10
        MyForm.GetFactorBox().Text = 0.4
        MyForm.GetLimitBox().Text = 0.4
        MyForm.GetSpanTextBox().Text = 2
        MyForm.GetNameTextBox().Text = 2
        ' This uses the same Nweb rule as the top group, so the middle bottom pair is only
        ' non-zero for more than two web entries.
        If Nweb > 1 Then
            MyForm.GetRatioBox().Text = 0.4
            MyForm.GetMomentBox().Text = 0.4
        Else
            MyForm.GetRatioBox().Text = 0
            MyForm.GetMomentBox().Text = 0
        End If
    End Sub
    ''' <summary>
    ''' Builds a new PreModelA keyed by the form's mode name, form number and file combo text, then
    ''' fills it from the controls. It does not save the model.
    ''' </summary>
    Public Shared Function GetFormData(ByVal MyForm As 等高度梁模板) As PreModelA
        ' Any failed conversion or parse skips only that one statement. The field then keeps
        ' whatever the constructor gave it, and the rest of the form is still read.
        On Error Resume Next
        Dim StrNumber As String = MyForm.GetFileCombo().Text()
        ' The file combo text is part of the model key. ShowPreWebSameHData builds its model the
        ' same way, so both methods work on the same entry.
        Dim PreDataA As New PreModelA(MyForm.ModeName, MyForm.FormNumber, StrNumber)
        Dim DataString1, DataString2, DataString0 As String

        With PreDataA
            .DataWeb.Mat = MyForm.ComboBoxMain().Text
            .DataWeb.LeftAnchor = MyForm.ComboBoxThird().Text()
            .DataWeb.RightAnchor = MyForm.ComboBoxSecond().Text()
            .DataWeb.ID0 = MyForm.TextBox1().Text()
            .DataWeb.A1 = MyForm.TextBox2().Text()
            .DataWeb.A2 = MyForm.TextBoxThirteenth().Text()
            .DataWeb.B1 = MyForm.TextBoxTenth().Text()
            .DataWeb.B2 = MyForm.TextBoxSeventh().Text()
            .DataWeb.A2_ = MyForm.TextBox3().Text()
            .DataWeb.B1_ = MyForm.TextBoxSixth().Text()
            .DataWeb.B2_ = MyForm.TextBoxThird().Text()
            DataString0 = MyForm.TextBoxTwelfth().Text
            DataString1 = MyForm.TextBox4().Text
            DataString2 = MyForm.TextBoxEighth().Text
            .DataWeb.Ya = Maths.Array.ApartDouble(DataString0, False)
            .DataWeb.Yb = Maths.Array.ApartDouble(DataString1, False)
            .DataWeb.Yc = Maths.Array.ApartDouble(DataString2, False)
            ' Ya's length fixes Nv, and Yb and Yc are resized to Nv so that indexes 0 to Nv - 1
            ' exist in all three when ShowPreWebSameHData joins them. Extra items typed in
            ' TextBox4 or TextBoxEighth are dropped.
            If .DataWeb.Ya IsNot Nothing Then
                .DataWeb.Nv = UBound(.DataWeb.Ya) + 1
                ReDim Preserve .DataWeb.Yb(0 To .DataWeb.Nv - 1)
                ReDim Preserve .DataWeb.Yc(0 To .DataWeb.Nv - 1)
            End If
            .DataWeb.R1 = MyForm.TextBox5().Text
            .DataWeb.R2 = MyForm.TextBox6().Text
            .DataWeb.R3 = MyForm.TextBox7().Text
            .DataWeb.R4 = MyForm.TextBox8().Text
            DataString1 = MyForm.TextBoxFifth().Text
            DataString2 = MyForm.TextBoxFourth().Text()
            .DataWeb.Za0 = Maths.Array.ApartDouble(DataString1, False)
            .DataWeb.Zb0 = Maths.Array.ApartDouble(DataString2, False)
            ' The first list of each pair sets the count and the second is resized to it. If the
            ' first list gives Nothing, the count field is not set here.
            If .DataWeb.Za0 IsNot Nothing Then
                .DataWeb.Np0 = UBound(.DataWeb.Za0) + 1
                ReDim Preserve .DataWeb.Zb0(0 To .DataWeb.Np0 - 1)
            End If
            .DataWeb.d1 = MyForm.TextBoxEleventh().Text
            .DataWeb.d2 = MyForm.TextBoxNinth().Text
            DataString1 = MyForm.TextBoxSecond().Text
            DataString2 = MyForm.TextBoxFirst().Text()
            .DataWeb.Za1 = Maths.Array.ApartDouble(DataString1, False)
            .DataWeb.Zb1 = Maths.Array.ApartDouble(DataString2, False)
            If .DataWeb.Za1 IsNot Nothing Then
                .DataWeb.Np1 = UBound(.DataWeb.Za1) + 1
                ReDim Preserve .DataWeb.Zb1(0 To .DataWeb.Np1 - 1)
            End If
        End With

        With PreDataA
            .DataTop.Mat = MyForm.GetMaterialCombo().Text
            .DataTop.LeftAnchor = MyForm.GetUnitCombo().Text()
            .DataTop.RightAnchor = MyForm.GetSupportTypeCombo().Text
            .DataTop.ID0 = MyForm.GetLoadValueBox().Text

            .DataTop.A1 = MyForm.Ft0().Text()
            .DataTop.A2 = MyForm.GetSectionNameBox().Text
            .DataTop.Y1 = MyForm.GetResultBox().Text
            .DataTop.Y2 = MyForm.GetMaterialBox().Text
            .DataTop.R1 = MyForm.GetCodeBox().Text
            .DataTop.R2 = MyForm.GetNoteBox().Text
            DataString1 = MyForm.GetBeamWidthBox().Text
            DataString2 = MyForm.TextBox9().Text

            .DataTop.ZaL = Maths.Array.ApartDouble(DataString1, False)
            .DataTop.ZbL = Maths.Array.ApartDouble(DataString2, False)
            ' Here ZaL is also re-dimensioned to its own length, so only ZbL changes size.
            If .DataTop.ZaL IsNot Nothing Then
                .DataTop.NpL = UBound(.DataTop.ZaL) + 1
                ReDim Preserve .DataTop.ZaL(0 To .DataTop.NpL - 1)
                ReDim Preserve .DataTop.ZbL(0 To .DataTop.NpL - 1)
            End If

            .DataTop.d1 = MyForm.GetDeflectionBox().Text
            .DataTop.d2 = MyForm.GetStressBox().Text
            DataString1 = MyForm.GetBeamHeightBox().Text
            DataString2 = MyForm.TextBox10().Text
            .DataTop.ZaR = Maths.Array.ApartDouble(DataString1, False)
            .DataTop.ZbR = Maths.Array.ApartDouble(DataString2, False)
            If .DataTop.ZaR IsNot Nothing Then
                .DataTop.NpR = UBound(.DataTop.ZaR) + 1
                ReDim Preserve .DataTop.ZbR(0 To .DataTop.NpR - 1)
            End If

            DataString1 = MyForm.GetSpanLengthBox().Text
            DataString2 = MyForm.TextBox11().Text
            .DataTop.ZaM = Maths.Array.ApartDouble(DataString1, False)
            .DataTop.ZbM = Maths.Array.ApartDouble(DataString2, False)
            If .DataTop.ZaM IsNot Nothing Then
                .DataTop.NpM = UBound(.DataTop.ZaM) + 1
                ReDim Preserve .DataTop.ZaM(0 To .DataTop.NpM - 1)
                ReDim Preserve .DataTop.ZbM(0 To .DataTop.NpM - 1)
            End If

        End With

        With PreDataA
            .DataLow.Mat = MyForm.GetTypeCombo().Text
            .DataLow.LeftAnchor = MyForm.GetProfileCombo().Text
            .DataLow.RightAnchor = MyForm.GetSectionCombo().Text
            .DataLow.ID0 = MyForm.GetLoadTextBox().Text

            .DataLow.A1 = MyForm.GetCapacityBox().Text()
            .DataLow.A2 = MyForm.GetModulusBox().Text
            .DataLow.Y1 = MyForm.GetOffsetBox().Text
            .DataLow.Y2 = MyForm.GetShearBox().Text
            .DataLow.R1 = MyForm.R01().Text
            .DataLow.R2 = MyForm.GetDepthTextBox().Text
            DataString1 = MyForm.GetFactorBox().Text
            DataString2 = MyForm.GetLimitBox().Text
            .DataLow.ZaR = Maths.Array.ApartDouble(DataString1, False)
            .DataLow.ZbR = Maths.Array.ApartDouble(DataString2, False)
            ' d1 and d2 of DataLow are read only when ZaR was parsed. Otherwise they keep their
            ' constructor values.
            If .DataLow.ZaR IsNot Nothing Then
                .DataLow.NpR = UBound(.DataLow.ZaR) + 1
                ReDim Preserve .DataLow.ZbR(0 To .DataLow.NpR - 1)
                .DataLow.d1 = MyForm.GetSpanTextBox().Text
                .DataLow.d2 = MyForm.GetNameTextBox().Text
            End If
            DataString1 = MyForm.GetRatioBox().Text
            DataString2 = MyForm.GetMomentBox().Text
            .DataLow.ZaM = Maths.Array.ApartDouble(DataString1, False)
            .DataLow.ZbM = Maths.Array.ApartDouble(DataString2, False)
            If .DataLow.ZaM IsNot Nothing Then
                .DataLow.NpM = UBound(.DataLow.ZaM) + 1
                ReDim Preserve .DataLow.ZaM(0 To .DataLow.NpM - 1)
                ReDim Preserve .DataLow.ZbM(0 To .DataLow.NpM - 1)
            End If
        End With
        Return PreDataA
    End Function

    ''' <summary>
    ''' Loads a saved model through Input and writes every field back to the controls used by
    ''' GetFormData. It also runs only when the auto-reinforcement setting is on.
    ''' </summary>
    Public Shared Sub ShowPreWebSameHData(ByVal MyForm As 等高度梁模板)
        If Not My.Settings.是否自动按规范配筋 Then Exit Sub
        ' If a field is missing or an index is out of range, only that one assignment is skipped,
        ' and the rest of the form is still filled.
        On Error Resume Next
        Dim StrNumber As String = MyForm.GetFileCombo().Text()
        Dim i As Integer
        Dim PreDataA As New PreModelA(MyForm.ModeName, MyForm.FormNumber, StrNumber)
        Call PreDataA.Input()
        Dim DataString1, DataString2, DataString0 As String

        With PreDataA
            MyForm.ComboBoxMain().Text = PreDataA.DataWeb.Mat
            MyForm.ComboBoxThird().Text = .DataWeb.LeftAnchor
            MyForm.ComboBoxSecond().Text = .DataWeb.RightAnchor
            MyForm.TextBox1().Text = .DataWeb.ID0
            MyForm.TextBox2().Text = .DataWeb.A1
            MyForm.TextBoxThirteenth().Text = .DataWeb.A2
            MyForm.TextBoxTenth().Text = .DataWeb.B1
            MyForm.TextBoxSeventh().Text = .DataWeb.B2
            MyForm.TextBox3().Text = .DataWeb.A2_
            MyForm.TextBoxSixth().Text = .DataWeb.B1_
            MyForm.TextBoxThird().Text = .DataWeb.B2_
            ' All three strings are cleared first, so Nv = 0 leaves the boxes empty instead of
            ' holding text from an earlier pass.
            DataString0 = ""
            DataString1 = ""
            DataString2 = ""
            ' Each array is joined with commas, the reverse of the split in GetFormData. For
            ' example, Ya = {0.55, 0.25, 0.25} becomes "0.55,0.25,0.25".
            For i = 0 To .DataWeb.Nv - 1
                If i = 0 Then
                    DataString0 = .DataWeb.Ya(i)
                    DataString1 = .DataWeb.Yb(i)
                    DataString2 = .DataWeb.Yc(i)
                Else
                    DataString0 = DataString0 & "," & .DataWeb.Ya(i)
                    DataString1 = DataString1 & "," & .DataWeb.Yb(i)
                    DataString2 = DataString2 & "," & .DataWeb.Yc(i)
                End If
            Next i
            MyForm.TextBoxTwelfth().Text() = DataString0
            MyForm.TextBox4().Text() = DataString1
            MyForm.TextBoxEighth().Text() = DataString2
            MyForm.TextBox5().Text = .DataWeb.R1
            MyForm.TextBox6().Text = .DataWeb.R2
            MyForm.TextBox7().Text = .DataWeb.R3
            MyForm.TextBox8().Text = .DataWeb.R4

            DataString1 = ""
            DataString2 = ""

            ' Each pair is cleared and joined by its own count field, Np0 here and then Np1, NpL,
            ' NpR and NpM. A count of zero leaves both boxes of the pair empty.
            If .DataWeb.Np0 > 0 Then
                For i = 0 To .DataWeb.Np0 - 1
                    If i = 0 Then
                        DataString1 = .DataWeb.Za0(i)
                        DataString2 = .DataWeb.Zb0(i)
                    Else
                        DataString1 = DataString1 & "," & .DataWeb.Za0(i)
                        DataString2 = DataString2 & "," & .DataWeb.Zb0(i)
                    End If
                Next i
            End If

            MyForm.TextBoxFifth().Text = DataString1
            MyForm.TextBoxFourth().Text() = DataString2
            MyForm.TextBoxEleventh().Text = .DataWeb.d1
            MyForm.TextBoxNinth().Text = .DataWeb.d2

            DataString1 = ""
            DataString2 = ""
            If .DataWeb.Np1 > 0 Then
                For i = 0 To .DataWeb.Np1 - 1
                    If i = 0 Then
                        DataString1 = .DataWeb.Za1(i)
                        DataString2 = .DataWeb.Zb1(i)
                    Else
                        DataString1 = DataString1 & "," & .DataWeb.Za1(i)
                        DataString2 = DataString2 & "," & .DataWeb.Zb1(i)
                    End If
                Next i
            End If

            MyForm.TextBoxSecond().Text = DataString1
            MyForm.TextBoxFirst().Text = DataString2
        End With

        With PreDataA

            MyForm.GetMaterialCombo().Text = .DataTop.Mat
            MyForm.GetUnitCombo().Text = .DataTop.LeftAnchor
            MyForm.GetSupportTypeCombo().Text = .DataTop.RightAnchor
            MyForm.GetLoadValueBox().Text = .DataTop.ID0

            MyForm.Ft0().Text = .DataTop.A1
            MyForm.GetSectionNameBox().Text = .DataTop.A2
            MyForm.GetResultBox().Text = .DataTop.Y1
            MyForm.GetMaterialBox().Text = .DataTop.Y2
            MyForm.GetCodeBox().Text = .DataTop.R1
            MyForm.GetNoteBox().Text = .DataTop.R2

            DataString1 = ""
            DataString2 = ""

            ' This follows the same pattern as the web pairs, with the top left, right and middle
            ' lists going back to the controls that GetFormData read them from.
            If .DataTop.NpL > 0 Then
                For i = 0 To .DataTop.NpL - 1
                    If i = 0 Then
                        DataString1 = .DataTop.ZaL(i)
                        DataString2 = .DataTop.ZbL(i)
                    Else
                        DataString1 = DataString1 & "," & .DataTop.ZaL(i)
                        DataString2 = DataString2 & "," & .DataTop.ZbL(i)
                    End If
                Next i
            End If

            MyForm.GetBeamWidthBox().Text = DataString1
            MyForm.TextBox9().Text = DataString2

            MyForm.GetDeflectionBox().Text = .DataTop.d1
            MyForm.GetStressBox().Text = .DataTop.d2

            DataString1 = ""
            DataString2 = ""
            If .DataTop.NpR > 0 Then
                For i = 0 To .DataTop.NpR - 1
                    If i = 0 Then
                        DataString1 = .DataTop.ZaR(i)
                        DataString2 = .DataTop.ZbR(i)
                    Else
                        DataString1 = DataString1 & "," & .DataTop.ZaR(i)
                        DataString2 = DataString2 & "," & .DataTop.ZbR(i)
                    End If
                Next i
            End If

            MyForm.GetBeamHeightBox().Text = DataString1
            MyForm.TextBox10().Text = DataString2

            DataString1 = ""
            DataString2 = ""
            If .DataTop.NpM > 0 Then
                For i = 0 To .DataTop.NpM - 1
                    If i = 0 Then
                        DataString1 = .DataTop.ZaM(i)
                        DataString2 = .DataTop.ZbM(i)
                    Else
                        DataString1 = DataString1 & "," & .DataTop.ZaM(i)
                        DataString2 = DataString2 & "," & .DataTop.ZbM(i)
                    End If
                Next i
            End If

            MyForm.GetSpanLengthBox().Text = DataString1
            MyForm.TextBox11().Text = DataString2

        End With

        With PreDataA
            MyForm.GetTypeCombo().Text = .DataLow.Mat
            MyForm.GetProfileCombo().Text = .DataLow.LeftAnchor
            MyForm.GetSectionCombo().Text = .DataLow.RightAnchor
            MyForm.GetLoadTextBox().Text = .DataLow.ID0

            MyForm.GetCapacityBox().Text = .DataLow.A1
            MyForm.GetModulusBox().Text = .DataLow.A2
            MyForm.GetOffsetBox().Text = .DataLow.Y1
            MyForm.GetShearBox().Text = .DataLow.Y2
            MyForm.R01().Text = .DataLow.R1
            MyForm.GetDepthTextBox().Text = .DataLow.R2

            DataString1 = ""
            DataString2 = ""

            ' The bottom right pair is joined by NpR, but d1 and d2 below are written even when
            ' NpR is zero.
            If .DataLow.NpR > 0 Then
                For i = 0 To .DataLow.NpR - 1
                    If i = 0 Then
                        DataString1 = .DataLow.ZaR(i)
                        DataString2 = .DataLow.ZbR(i)
                    Else
                        DataString1 = DataString1 & "," & .DataLow.ZaR(i)
                        DataString2 = DataString2 & "," & .DataLow.ZbR(i)
                    End If
                Next i
            End If
            MyForm.GetFactorBox().Text = DataString1
            MyForm.GetLimitBox().Text = DataString2
            MyForm.GetSpanTextBox().Text = .DataLow.d1
            MyForm.GetNameTextBox().Text = .DataLow.d2

            DataString1 = ""
            DataString2 = ""

            ' This is the last pair. The bottom middle lists go back to GetRatioBox and
            ' GetMomentBox, which completes the reverse of GetFormData's mapping.
            If .DataLow.NpM > 0 Then
                For i = 0 To .DataLow.NpM - 1
                    If i = 0 Then
                        DataString1 = .DataLow.ZaM(i)
                        DataString2 = .DataLow.ZbM(i)
                    Else
                        DataString1 = DataString1 & "," & .DataLow.ZaM(i)
                        DataString2 = DataString2 & "," & .DataLow.ZbM(i)
                    End If
                Next i
            End If
            MyForm.GetRatioBox().Text = DataString1
            MyForm.GetMomentBox().Text = DataString2
        End With

    End Sub

End Class
