' Stand-in for the maker's licence check, which cannot be had here. It always refuses: no code
' passes it, so the program stays behind its licence dialog.
Public NotInheritable Class LicenseCheck
    Public Shared Function IsValid(ByVal licenseCode As String) As Boolean
        Return False
    End Function
End Class
