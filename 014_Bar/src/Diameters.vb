''' <summary>
''' 多根筋的直径列表
''' </summary>
''' <remarks></remarks>
Public Structure Diameters
    ''' <summary>
    ''' One integer per bar; the array stays Nothing until assigned.
    ''' </summary>
    Public Values() As Integer
End Structure
