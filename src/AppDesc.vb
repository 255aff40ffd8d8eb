''' <summary>
''' What the program may do: the functionality flags come from the licence check.
''' </summary>
Public Module AppDesc
    <Flags()> Public Enum FunctionalityType
        None = 0
        Option1 = 1
    End Enum

    ''' <summary>Option1 (the Marlin firmware) only for a registered licence.</summary>
    Public Function Functionality() As FunctionalityType
        If ALVerify.License.LicenseType.ToLower.Contains("registered") Then Return FunctionalityType.Option1
        Return FunctionalityType.None
    End Function

    Public Function Is64Bit() As Boolean
        Return Environment.Is64BitProcess
    End Function
End Module
