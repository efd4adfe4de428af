''' <summary>
''' All eight Double fields carry the suffix 0 and are zero in a new value; PlaneSetion holds
''' two of these.
''' </summary>
Public Structure TopBeamSecton
    Public X0 As Double
    Public Y0 As Double
    Public Z0 As Double
    Public Width0 As Double
    Public Height0 As Double
    Public Dx0 As Double
    Public Dz0 As Double
    Public Slope0 As Double

End Structure
