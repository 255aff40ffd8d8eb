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
    ''' <summary>Why the last Connect failed: the port's error, or "no answer".</summary>
    Public LastError As String = ""

    ''' <summary>Names and units of GRBL's settings, "number|name|unit".</summary>
    Private ReadOnly ParamNames() As String = {
        "0|Step pulse|usec", "1|Step idle delay|msec", "2|Step port invert|mask", "3|Direction port invert|mask",
        "4|Step enable invert|bool", "5|Limit pins invert|bool", "6|Probe pin invert|bool", "10|Status report|mask",
        "11|Junction deviation|mm", "12|Arc tolerance|mm", "13|Report inches|bool", "20|Soft limits|bool",
        "21|Hard limits|bool", "22|Homing cycle|bool", "23|Homing dir invert|mask", "24|Homing feed|mm/min",
        "25|Homing seek|mm/min", "26|Homing debounce|msec", "27|Homing pull-off|mm", "30|Max spindle speed|RPM",
        "31|Min spindle speed|RPM", "32|Laser mode|bool", "100|X steps|step/mm", "101|Y steps|step/mm",
        "102|Z steps|step/mm", "110|X max rate|mm/min", "111|Y max rate|mm/min", "112|Z max rate|mm/min",
        "120|X acceleration|mm/sec^2", "121|Y acceleration|mm/sec^2", "122|Z acceleration|mm/sec^2",
        "130|X max travel|mm", "131|Y max travel|mm", "132|Z max travel|mm"}

    ''' <summary>
    ''' Opens the configured port, resets the controller and reads its welcome line into
    ''' FirmwareGRBL, FirmwareVersion and Grbl_1x, then its settings; sets Connected and tells the
    ''' main window.
    ''' Returns the welcome line, or "" when nothing answered.
    ''' </summary>
    Public Function Connect() As String
        Dim Welcome As String = ""
        Connected = False
        LastError = ""
        Try
            SerPort.Open()
            SerPort.Write(Chr(24))
            Do
                Dim Line As String = SerPort.ReadLine()
                If Line = "" OrElse Line.StartsWith("Grbl") OrElse Line.Contains("Marlin") Then
                    Welcome = Line
                    Exit Do
                End If
            Loop
            ' Marlin is for a registered licence only: without it the program stays on GRBL.
            If Welcome <> "" Then FirmwareGRBL = Welcome.StartsWith("Grbl") OrElse (AppDesc.Functionality And AppDesc.FunctionalityType.Option1) = 0
            If Welcome.StartsWith("Grbl") Then
                FirmwareVersion = Welcome.Split(" "c)(1)
                Grbl_1x = FirmwareVersion.StartsWith("1.")
                Connected = True
                ReadParams()
            ElseIf Welcome <> "" Then
                FirmwareVersion = Welcome
                Connected = True
            Else
                LastError = "no answer"
                SerPort.Close()
            End If
        Catch ex As Exception
            Welcome = ""
            LastError = ex.Message
        End Try
        If ApplConst.F_Main IsNot Nothing Then ApplConst.F_Main.Conn(Connected)
        Return Welcome
    End Function

    ''' <summary>
    ''' Writes a line and returns the answer that ends it ("ok", "error:n" or "ALARM:n"); the lines
    ''' before it are added to Lines. "" after the time-out.
    ''' </summary>
    Public Function Send(Line As String, Optional Lines As List(Of String) = Nothing) As String
        SerPort.WriteLine(Line)
        Do
            Dim Answer As String = SerPort.ReadLine()
            If Answer = "" OrElse Answer = "ok" OrElse Answer.StartsWith("error") OrElse Answer.StartsWith("ALARM") Then Return Answer
            If Lines IsNot Nothing Then Lines.Add(Answer)
        Loop
    End Function

    ''' <summary>Reads "$$" into CurrParam, MaxPower ($30) and GrblLaserMode ($32).</summary>
    Public Sub ReadParams()
        Dim Lines As New List(Of String)
        Send("$$", Lines)
        Dim Params As New List(Of ParamType)
        For Each Line As String In Lines
            Dim M = Text.RegularExpressions.Regex.Match(Line, "^\$(\d+)=(-?[\d.]+)")
            If Not M.Success Then Continue For
            Dim P As ParamType
            P.P = CInt(M.Groups(1).Value)
            P.def = CSng(Val(M.Groups(2).Value))
            P.Name = "$" & P.P
            P.Um = ""
            For Each Known As String In ParamNames
                If Known.StartsWith(P.P & "|") Then
                    P.Name = Known.Split("|"c)(1)
                    P.Um = Known.Split("|"c)(2)
                End If
            Next
            Params.Add(P)
            If P.P = 30 Then MaxPower = CInt(P.def)
            If P.P = 32 Then GrblLaserMode = P.def <> 0
        Next
        CurrParam = Params.ToArray
    End Sub

    ''' <summary>The controller's state from a status report: Idle, Run, Hold, Alarm ...</summary>
    Public Function State() As String
        SerPort.Write("?")
        Do
            Dim Line As String = SerPort.ReadLine()
            If Line = "" Then Return ""
            If Line.StartsWith("<") Then Return Line.Trim("<"c, ">"c).Split("|"c, ","c)(0)
        Loop
    End Function

End Module
