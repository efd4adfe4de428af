''' <summary>
''' Holds a second fixed table of 28 rows in which WidthX always equals LengthZ, so every row is
''' square in plan.
''' </summary>
Public Class SupportData7
    ''' <summary>
    ''' Follows the same contract as SupportData6.GetData: it returns Nothing under
    ''' MaterialData.PrivateAccess, and otherwise a new list on each call. The list is in ascending
    ''' ID and rising Rck, with exactly one row per rating.
    ''' </summary>
    Public Shared Function GetData() As List(Of SpData)
        If MaterialData.PrivateAccess Then
            Return Nothing
        End If


        ' The Rck values are the same 28 steps as in SupportData6, from 1000 to 50000. Each row's
        ' side equals that table's LengthZ for the same Rck (305 at 1000, 1400 at 22500). HeightY
        ' is always 5 lower here (65 against 70 at Rck 1000, and 335 against 340 at 50000).
        Dim d As New List(Of SpData)
        Dim reinf As New SpData


        ' IDs start at 12744, which is 46 above SupportData6's last ID of 12698, so the two
        ' tables' IDs do not overlap. Within this first run they rise by 22 (12744, 12766, 12788
        ' and so on up to 13030).
        reinf = New SpData
        reinf.ID = 12744
        reinf.WidthX = 305
        reinf.LengthZ = 305
        reinf.HeightY = 65
        reinf.Rck = 1000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12766
        reinf.WidthX = 330
        reinf.LengthZ = 330
        reinf.HeightY = 70
        reinf.Rck = 1250
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12788
        reinf.WidthX = 370
        reinf.LengthZ = 370
        reinf.HeightY = 80
        reinf.Rck = 1500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12810
        reinf.WidthX = 410
        reinf.LengthZ = 410
        reinf.HeightY = 85
        reinf.Rck = 2000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12832
        reinf.WidthX = 465
        reinf.LengthZ = 465
        reinf.HeightY = 95
        reinf.Rck = 2500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12854
        reinf.WidthX = 515
        reinf.LengthZ = 515
        reinf.HeightY = 105
        reinf.Rck = 3000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12876
        reinf.WidthX = 545
        reinf.LengthZ = 545
        reinf.HeightY = 115
        reinf.Rck = 3500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12898
        reinf.WidthX = 590
        reinf.LengthZ = 590
        reinf.HeightY = 125
        reinf.Rck = 4000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12920
        reinf.WidthX = 660
        reinf.LengthZ = 660
        reinf.HeightY = 135
        reinf.Rck = 5000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12942
        reinf.WidthX = 725
        reinf.LengthZ = 725
        reinf.HeightY = 145
        reinf.Rck = 6000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12964
        reinf.WidthX = 780
        reinf.LengthZ = 780
        reinf.HeightY = 155
        reinf.Rck = 7000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 12986
        reinf.WidthX = 820
        reinf.LengthZ = 820
        reinf.HeightY = 165
        reinf.Rck = 8000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13008
        reinf.WidthX = 875
        reinf.LengthZ = 875
        reinf.HeightY = 175
        reinf.Rck = 9000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13030
        reinf.WidthX = 930
        reinf.LengthZ = 930
        reinf.HeightY = 185
        reinf.Rck = 10000
        d.Add(reinf)


        ' After 13030 the ID step becomes 24 (13030 + 24 = 13054) and stays 24 to the end at
        ' 13366.
        reinf = New SpData
        reinf.ID = 13054
        reinf.WidthX = 1025
        reinf.LengthZ = 1025
        reinf.HeightY = 195
        reinf.Rck = 12500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13078
        reinf.WidthX = 1135
        reinf.LengthZ = 1135
        reinf.HeightY = 215
        reinf.Rck = 15000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13102
        reinf.WidthX = 1220
        reinf.LengthZ = 1220
        reinf.HeightY = 225
        reinf.Rck = 17500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13126
        reinf.WidthX = 1305
        reinf.LengthZ = 1305
        reinf.HeightY = 245
        reinf.Rck = 20000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13150
        reinf.WidthX = 1400
        reinf.LengthZ = 1400
        reinf.HeightY = 260
        reinf.Rck = 22500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13174
        reinf.WidthX = 1480
        reinf.LengthZ = 1480
        reinf.HeightY = 265
        reinf.Rck = 25000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13198
        reinf.WidthX = 1540
        reinf.LengthZ = 1540
        reinf.HeightY = 270
        reinf.Rck = 27500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13222
        reinf.WidthX = 1610
        reinf.LengthZ = 1610
        reinf.HeightY = 285
        reinf.Rck = 30000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13246
        reinf.WidthX = 1670
        reinf.LengthZ = 1670
        reinf.HeightY = 290
        reinf.Rck = 32500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13270
        reinf.WidthX = 1740
        reinf.LengthZ = 1740
        reinf.HeightY = 305
        reinf.Rck = 35000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13294
        reinf.WidthX = 1800
        reinf.LengthZ = 1800
        reinf.HeightY = 310
        reinf.Rck = 37500
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13318
        reinf.WidthX = 1870
        reinf.LengthZ = 1870
        reinf.HeightY = 315
        reinf.Rck = 40000
        d.Add(reinf)

        ' As in SupportData6, ratings above 40000 rise by 5000 rather than 2500: 45000, then
        ' 50000.
        reinf = New SpData
        reinf.ID = 13342
        reinf.WidthX = 2000
        reinf.LengthZ = 2000
        reinf.HeightY = 330
        reinf.Rck = 45000
        d.Add(reinf)

        reinf = New SpData
        reinf.ID = 13366
        reinf.WidthX = 2080
        reinf.LengthZ = 2080
        reinf.HeightY = 335
        reinf.Rck = 50000
        d.Add(reinf)

        ' On this path the list always holds exactly 28 rows and is never empty.
        Return d
    End Function
End Class
