''' <summary>
''' Holds one opening's measurements as public fields with no checks, so any values are kept as
''' given, including zero or negative ones.
''' </summary>
Public Class GridHole

    Public HoleCenterSTR As String
    Public HoleCenterX As Double
    Public HoleLowHy As Double
    Public HoleWidth As Double
    Public HoleHeight As Double
    Public HoleTopDx As Double
    Public HoleTopDy As Double
    Public HoleLowDx As Double
    Public HoleLowDy As Double

    ''' <summary>
    ''' Builds a new instance and assigns the centre string and the eight Double fields one by one.
    ''' Strings are immutable and the rest are value types, so later edits to the copy leave this
    ''' instance unchanged.
    ''' </summary>
    Public Function copy() As GridHole

        Dim temp As New GridHole

        temp.HoleCenterSTR = Me.HoleCenterSTR
        temp.HoleCenterX = Me.HoleCenterX
        temp.HoleLowHy = Me.HoleLowHy
        temp.HoleWidth = Me.HoleWidth
        temp.HoleHeight = Me.HoleHeight
        temp.HoleTopDx = Me.HoleTopDx
        temp.HoleTopDy = Me.HoleTopDy
        temp.HoleLowDx = Me.HoleLowDx
        temp.HoleLowDy = Me.HoleLowDy


        Return temp
    End Function

End Class
