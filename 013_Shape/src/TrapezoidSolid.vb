''' <summary>
''' Trapezoid solid class
''' </summary>
Public Class TrapezoidSolid
    Inherits Trapezoid

    ''' <summary>
    ''' A public field holding a Trapezoid that is separate from the Trapezoid this class inherits,
    ''' so each TrapezoidSolid carries two trapezoid objects: itself and the one referenced here.
    ''' Because it is a reference-type field, it starts as Nothing and must be assigned before its
    ''' members are read.
    ''' </summary>
    Public Region As Trapezoid

#Region "Parameters"
    ''' <summary>
    ''' Xi coordinate of the shape
    ''' </summary>
    Public Property CenterXi As Double


    ''' <summary>
    ''' Length of the shape in the local X direction
    ''' </summary>
    ''' <value>Length of the shape in the local X direction </value>
    Public Property LengthX As Double
    ''' <summary>
    ''' Top plane of the trapezoid
    ''' </summary>
    Public Property TopCharmfer As Double
    ''' <summary>
    ''' low plane length in the X direction
    ''' </summary>
    ''' <value>low plane length in the X direction</value>
    ''' <remarks>0 rectangle, if less exist a feel space</remarks>
    Public Property LowCharmferDX As Double

    ''' <summary>
    ''' low plane length in the Y direction
    ''' </summary>
    ''' <value>low plane length in the Y direction</value>
    ''' <remarks>0 rectangle, if less exist a feel space</remarks>
    Public Property LowCharmferDY As Double

    ''' <summary>
    ''' high plane length in the X direction
    ''' </summary>
    ''' <value>high plane length in the X direction</value>
    ''' <remarks>0 rectangle, if less exist a feel space</remarks>
    Public Property TopCharmferDX As Double
    ''' <summary>
    ''' high plane length in the Y direction
    ''' </summary>
    ''' <value>high plane length in the Y direction</value>
    ''' <remarks>0 rectangle, if less exist a feel space</remarks>
    Public Property TopCharmferDY As Double


 

#End Region


End Class
