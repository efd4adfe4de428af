Imports SystemData

Public Structure HoopData
    Public Mat As Reinforce
    Public Diameter As Integer
    ''' <summary>
    ''' The structure stores Count and Space independently of StartX and EndX.
    ''' </summary>
    Public Count As Integer
    Public Space As Double
    Public StartX As Double
    Public EndX As Double
End Structure
