' Stand-in for the vendor's licence server, which cannot be reached from here: it refuses every
' licence.
Public NotInheritable Class LicenseServer
    Private Sub New()
    End Sub

    Public Shared Function Validate(license As String) As Boolean
        Return False
    End Function
End Class
