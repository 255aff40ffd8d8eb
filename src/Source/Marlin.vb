Namespace Source.Marlin
    ''' <summary>
    ''' Configuration values used only with the Marlin firmware.
    ''' </summary>
    Public Module MarlinCfg
        Public LaserMode As Boolean
        Public M106Std As Boolean
        Public Z0 As Single
        Public Z255 As Single
        Public ZFocus As Single
    End Module
End Namespace
