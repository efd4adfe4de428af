''' <summary>
''' Has no members, so it carries no data or behaviour.
''' </summary>
Public Class SlopeBar

End Class
