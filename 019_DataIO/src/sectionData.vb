''' <summary>
''' Ki is a Double but the other ten fields are Object, so they may hold any boxed value and
''' start as Nothing.
''' </summary>
Public Structure SectionData
    Public Ki As Double  '左分界线
    Public A0 As Object     '支座边距
    Public A1 As Object
    Public A2 As Object

    Public B1 As Object
    Public B2 As Object
    Public B3 As Object

    Public H0 As Object
    Public H1 As Object
    Public H2 As Object
    Public H3 As Object

End Structure
