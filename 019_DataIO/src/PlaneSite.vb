''' <summary>
''' Holds one site's settings (enabled flag, a web ID kept as text, two DZ values, start and end saw
''' text, a mirror value), with a parsed view of the ID and a field-by-field duplicate.
''' </summary>
Public Class PlaneSite
    Public Enabled As Boolean
    Public WebIDStr As String
    Public DZi As Double
    Public DZj As Double
    Public StartSaw As String
    Public EndSaw As String
    Public Mirror As Integer
    '99转换失败，或者不是Integer
    Public ReadOnly Property WebID() As Integer
        Get
            ' In VB, Nothing also equals "", so an unset ID returns 99 here.
            If (WebIDStr = "") Then
                Return 99
            End If
            Try
                ' CInt rounds fractional text to the nearest even integer, so "2.5" gives 2.
                WebID = CInt(WebIDStr)
            Catch ex As Exception
                WebID = 99
            End Try
        End Get
    End Property

    Public Function Copy() As PlaneSite
        ' Every field is a value type or immutable string, so changing the copy never changes the
        ' source.
        Dim ts As New PlaneSite
        ts.Enabled = Enabled
        ts.WebIDStr = WebIDStr
        ts.DZi = DZi
        ts.DZj = DZj
        ts.StartSaw = StartSaw
        ts.EndSaw = EndSaw
        ts.Mirror = Mirror
        Copy = ts
    End Function
End Class
