Imports System.Math
Imports Entity

Partial Public Class AddDxf

#Region "TEXT "

    ''' <summary>
    ''' Appends each usable label to F as a fixed run of lines, with each value following its
    ''' resource-string marker, in list order.
    ''' </summary>
    Sub AddText(ByVal Texts As List(Of Entity.Text), ByVal F As List(Of String))
        Dim T As Entity.Text
        Dim BS As Integer, ALi As Integer, H As Double, AG As Double, W As Double
        Dim i As Integer
        ' A null or empty list writes nothing and uses no handle.
        If Texts Is Nothing Then Exit Sub
        If Texts.Count = 0 Then Exit Sub

        For i = 0 To Texts.Count - 1
            T = Texts(i)
            If Not T Is Nothing Then
                If IsNothing(T.InsertPt) = False Then
                    ' VB treats Nothing as "", so labels without text are skipped too, like null
                    ' labels or ones without an insert point, and none of these use a handle.
                    If T.TextString <> "" Then
                        ALi = T.Alignment
                        If T.Alignment = Entity.Text.acAlignment.acAlignmentFit Then
                            ALi = 5
                        Else
                            ' For other alignments the second point written is a copy of the
                            ' insert point; for fit alignment the label's own SecondPt is written,
                            ' so it must already hold three coordinates.
                            T.SecondPt = T.InsertPt.Clone
                        End If


                        BS = 0
                        H = T.Height
                        If H = 0 Then H = DrawingData.SetDWG.DimTextH
                        W = T.Width
                        If W = 0 Then W = 0.8
                        ' 4 * Atan(1) is pi, so this turns radians into degrees: an angle of
                        ' 1.5708 gives about 90.
                        AG = T.Angle * 180 / 4 / Atan(1)

                        Dim ID As String
                        _handleCounter += 1
                        ' Hex gives the handle text, so the tenth handle becomes "A".
                        ID = Hex(_handleCounter)

                        ' Markers and values must keep this order, because moving one pair shifts
                        ' every field after it.
                        F.Add(Resources.StringTable.GetString(7444))
                        F.Add(Resources.StringTable.GetString(7450))
                        F.Add(Resources.StringTable.GetString(7462)) : F.Add(ID)
                        F.Add(Resources.StringTable.GetString(7468))
                        F.Add(Resources.StringTable.GetString(7478))
                        F.Add(Resources.StringTable.GetString(7502))
                        F.Add(Resources.StringTable.GetString(7508))
                        F.Add(Resources.StringTable.GetString(7520))
                        F.Add(Resources.StringTable.GetString(7530))
                        F.Add(Resources.StringTable.GetString(7550))
                        F.Add(T.InsertPt(0))
                        F.Add(Resources.StringTable.GetString(7558))
                        F.Add(T.InsertPt(1))
                        F.Add(Resources.StringTable.GetString(7566))
                        F.Add(T.InsertPt(2))
                        F.Add(Resources.StringTable.GetString(7574))
                        F.Add(H)
                        F.Add(Resources.StringTable.GetString(7582))
                        F.Add(AG)
                        F.Add(Resources.StringTable.GetString(7590))
                        F.Add(W)
                        F.Add(Resources.StringTable.GetString(7598))
                        F.Add(T.TextString)
                        F.Add(Resources.StringTable.GetString(7604))
                        F.Add(T.TextStyle)
                        F.Add(Resources.StringTable.GetString(7610))
                        F.Add(ALi)
                        F.Add(Resources.StringTable.GetString(7618))
                        F.Add(T.SecondPt(0))
                        F.Add(Resources.StringTable.GetString(7626))
                        F.Add(T.SecondPt(1))
                        F.Add(Resources.StringTable.GetString(7634))
                        F.Add(T.SecondPt(2))
                        ' Two markers close the entry with no value between them.
                        F.Add(Resources.StringTable.GetString(7642))
                        F.Add(Resources.StringTable.GetString(7652))
                    End If
                End If
            End If
        Next

    End Sub

#End Region


End Class
