Public Class Hatch
    ''' <summary>
    ''' OutPlineNum is a separate public field, and nothing here keeps it equal to OutPline.Count.
    ''' </summary>
    Public OutPlineNum As Integer
    Public OutPline As List(Of Pline)

    Private _PatternName As String
    Public Property PatternName As String      '名称
        Get
            PatternName = _PatternName
            ' In Visual Basic, an empty or Nothing name both compare equal to "", so either one
            ' reads back as "SOLID".
            If PatternName = "" Then PatternName = "SOLID"
        End Get
        Set(value As String)
            _PatternName = value
        End Set
    End Property
    ReadOnly Property PatternType As Short                 '图案，0－预定义图案，1－用户定义，2－自定义图案 
        Get
            ' The pattern type is always 0 and associativity always False, whatever pattern name
            ' is set.
            PatternType = 0
        End Get
    End Property
    ReadOnly Property bAssociativity As Boolean '相关性
        Get
            bAssociativity = False
        End Get
    End Property
    Public Property PatternAngle As Double     '角度
    Private _PatternScale As Double
    Public Property PatternScale As Double     '比例
        Get
            PatternScale = _PatternScale
            ' An unset or zero scale reads back as 1.
            If PatternScale = 0 Then PatternScale = 1
        End Get
        Set(value As Double)
            _PatternScale = value
        End Set
    End Property


End Class
