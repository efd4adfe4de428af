''' <summary>
''' Holds a fixed table of 24 bearing sizes, listed in ascending order of Rck from 1500 to 50000.
''' Each ID is "ø" followed by WidthX, "x" and LengthZ, so WidthX 340 and LengthZ 410 give
''' "ø340x410". HeightY does not rise strictly: it repeats at 293 and at 298.
''' </summary>
Public Class SupportData9

    Public Shared Function GetData() As List(Of SpData)
        Dim list As New List(Of SpData)
        ' One variable is reused, and a New SpData is assigned before each entry's fields are set.
        ' Without that step, every list slot would point to the same object holding the last
        ' values.
        Dim i As SpData

        i = New SpData
        ' Smallest size; Rck then rises in steps of 1000 up to 10000.
        i.ID = "ø340x410" : i.WidthX = 340 : i.LengthZ = 410 : i.HeightY = 94 : i.Rck = 1500 : list.Add(i)
        i = New SpData
        i.ID = "ø390x430" : i.WidthX = 390 : i.LengthZ = 430 : i.HeightY = 99 : i.Rck = 2000 : list.Add(i)
        i = New SpData
        i.ID = "ø480x480" : i.WidthX = 480 : i.LengthZ = 480 : i.HeightY = 114 : i.Rck = 3000 : list.Add(i)
        i = New SpData
        i.ID = "ø550x720" : i.WidthX = 550 : i.LengthZ = 720 : i.HeightY = 133 : i.Rck = 4000 : list.Add(i)
        i = New SpData
        i.ID = "ø610x780" : i.WidthX = 610 : i.LengthZ = 780 : i.HeightY = 138 : i.Rck = 5000 : list.Add(i)
        i = New SpData
        i.ID = "ø670x850" : i.WidthX = 670 : i.LengthZ = 850 : i.HeightY = 170 : i.Rck = 6000 : list.Add(i)
        i = New SpData
        i.ID = "ø730x940" : i.WidthX = 730 : i.LengthZ = 940 : i.HeightY = 175 : i.Rck = 7000 : list.Add(i)
        i = New SpData
        i.ID = "ø780x1000" : i.WidthX = 780 : i.LengthZ = 1000 : i.HeightY = 175 : i.Rck = 8000 : list.Add(i)
        i = New SpData
        i.ID = "ø820x1060" : i.WidthX = 820 : i.LengthZ = 1060 : i.HeightY = 180 : i.Rck = 9000 : list.Add(i)
        i = New SpData
        i.ID = "ø880x1120" : i.WidthX = 880 : i.LengthZ = 1120 : i.HeightY = 200 : i.Rck = 10000 : list.Add(i)
        i = New SpData
        ' From here Rck rises in steps of 2500 up to 40000.
        i.ID = "ø970x1220" : i.WidthX = 970 : i.LengthZ = 1220 : i.HeightY = 205 : i.Rck = 12500 : list.Add(i)
        i = New SpData
        i.ID = "ø1080x1360" : i.WidthX = 1080 : i.LengthZ = 1360 : i.HeightY = 210 : i.Rck = 15000 : list.Add(i)

        i = New SpData
        i.ID = "ø1150x1470" : i.WidthX = 1150 : i.LengthZ = 1470 : i.HeightY = 219 : i.Rck = 17500 : list.Add(i)
        i = New SpData
        i.ID = "ø1220x1550" : i.WidthX = 1220 : i.LengthZ = 1550 : i.HeightY = 244 : i.Rck = 20000 : list.Add(i)
        i = New SpData
        i.ID = "ø1320x1680" : i.WidthX = 1320 : i.LengthZ = 1680 : i.HeightY = 249 : i.Rck = 22500 : list.Add(i)
        i = New SpData
        i.ID = "ø1380x1740" : i.WidthX = 1380 : i.LengthZ = 1740 : i.HeightY = 254 : i.Rck = 25000 : list.Add(i)
        i = New SpData
        i.ID = "ø1440x1810" : i.WidthX = 1440 : i.LengthZ = 1810 : i.HeightY = 259 : i.Rck = 27500 : list.Add(i)
        i = New SpData
        i.ID = "ø1500x1880" : i.WidthX = 1500 : i.LengthZ = 1880 : i.HeightY = 264 : i.Rck = 30000 : list.Add(i)
        i = New SpData
        i.ID = "ø1580x1980" : i.WidthX = 1580 : i.LengthZ = 1980 : i.HeightY = 288 : i.Rck = 32500 : list.Add(i)
        i = New SpData
        i.ID = "ø1640x2050" : i.WidthX = 1640 : i.LengthZ = 2050 : i.HeightY = 293 : i.Rck = 35000 : list.Add(i)
        i = New SpData
        i.ID = "ø1700x2120" : i.WidthX = 1700 : i.LengthZ = 2120 : i.HeightY = 293 : i.Rck = 37500 : list.Add(i)
        i = New SpData
        i.ID = "ø1750x2190" : i.WidthX = 1750 : i.LengthZ = 2190 : i.HeightY = 298 : i.Rck = 40000 : list.Add(i)
        i = New SpData
        ' Above 40000 the step widens to 5000.
        i.ID = "ø1850x2320" : i.WidthX = 1850 : i.LengthZ = 2320 : i.HeightY = 298 : i.Rck = 45000 : list.Add(i)
        i = New SpData
        i.ID = "ø1940x2430" : i.WidthX = 1940 : i.LengthZ = 2430 : i.HeightY = 303 : i.Rck = 50000 : list.Add(i)

        ' A new list is built on every call, so a caller can change it without affecting later
        ' calls.
        Return list
    End Function

End Class
