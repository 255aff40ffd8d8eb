Namespace Source.Marlin
    ''' <summary>
    ''' Configuration values used only with the Marlin firmware.
    ''' </summary>
    Public Module MarlinCfg
        Public LaserMode As Boolean
        Public M106Std As Boolean
        Public Z0 As Integer
        Public Z255 As Integer
        Public ZFocus As Integer
    End Module
End Namespace
