''' <summary>
''' STAND-IN for the outside licence check, which cannot be had here. It always refuses: the
''' licence is never registered, no key is made or accepted, and nothing passes it.
''' </summary>
Public Class ALVerify

    Public Class LicenseInfo
        Public ReadOnly Property LicenseType As String = "Trial"
        Public ReadOnly Property Expiration As Object = Nothing
        Public ReadOnly Property UsedDays As String = "0"
    End Class

    Public Shared ReadOnly Property License As New LicenseInfo

    ''' <summary>Hands a key to the licence check; this stand-in refuses every key.</summary>
    Public Shared Function Register(Serial As String, Key As String) As Boolean
        Return False
    End Function

End Class
