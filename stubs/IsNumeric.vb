' STAND-IN for one member of Visual Basic's runtime, Information.IsNumeric, which is seen to fail
' here: under the Czech culture (group separator: no-break space) Mono's Microsoft.VisualBasic takes
' an empty or blank string for a number, and converting it then overflows; Windows says False. Built
' into every part (Directory.Build.props), this module comes before the imported
' Microsoft.VisualBasic: a blank string is no number, and every other value goes to the runtime's
' IsNumeric.
Module IsNumericStandIn
    Public Function IsNumeric(ByVal Expression As Object) As Boolean
        If TypeOf Expression Is String AndAlso CStr(Expression).Trim() = "" Then Return False
        Return Information.IsNumeric(Expression)
    End Function
End Module
