''' <summary>
''' The program's link to a GRBL (or Marlin) controller over SerPort: the state read from it and
''' the commands it takes.
''' </summary>
Public Module Grbl

    Public Structure ParamType
        Dim P As Integer
        Dim Name As String
        Dim Um As String
        Dim def As Single
    End Structure

    Public Connected As Boolean
    Public Grbl_1x As Boolean
    Public GrblLaserMode As Boolean
    Public GrblDynamicPower As Boolean
    ''' <summary>The controller's highest S ($30).</summary>
    Public MaxPower As Integer = 1000
    Public CurrParam() As ParamType = {}

End Module
