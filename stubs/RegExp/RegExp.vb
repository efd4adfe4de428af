' Stand-in for VBScript_RegExp_55 (Microsoft VBScript Regular Expressions 5.5): no COM runs here, so
' RegExp hands its pattern on to System.Text.RegularExpressions. VBScript's \w and \d are ASCII-only,
' hence the ECMAScript option.
Namespace VBScript_RegExp_55

    <System.Runtime.InteropServices.ProgId("VBScript.RegExp")>
    Public Class RegExp
        Public Property Pattern As String = ""
        Public Property IgnoreCase As Boolean
        ' Global only matters to Execute and Replace, which the code never calls.
        Public Property [Global] As Boolean

        Public Function Test(ByVal sourceString As String) As Boolean
            Dim Options = Text.RegularExpressions.RegexOptions.ECMAScript
            If IgnoreCase Then Options = Options Or Text.RegularExpressions.RegexOptions.IgnoreCase
            Return Text.RegularExpressions.Regex.IsMatch(If(sourceString, ""), Pattern, Options)
        End Function
    End Class

End Namespace
