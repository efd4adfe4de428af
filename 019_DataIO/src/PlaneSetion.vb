''' <summary>
''' Both ends are TopBeamSecton structures, so copying this copies all their fields.
''' </summary>
Public Structure PlaneSetion
    Public SecI As TopBeamSecton
    Public SecJ As TopBeamSecton

End Structure
