''' <summary>
''' STAND-IN for the engraver, a device: a console program that answers on its standard input and
''' output as a GRBL 1.1 controller does, for socat to join to a pseudo-terminal. Each line it
''' takes is shown on standard error.
''' Welcome line at start and after a reset (Ctrl-X); "ok" for each G-code line, "error:n" for what
''' it does not take; status reports for "?"; feed hold "!" and resume "~" (no "ok" while held);
''' "$$" settings, "$n=v", "$X" unlock, "$RST=$" defaults. A reset during a job leaves it in alarm.
''' Its arguments, where there are any, are the welcome line instead of GRBL's (a Marlin one, say).
''' </summary>
Module Program
    Private ReadOnly Defaults As New SortedDictionary(Of Integer, String) From {
        {0, "10"}, {1, "25"}, {2, "0"}, {3, "0"}, {4, "0"}, {5, "0"}, {6, "0"}, {10, "1"}, {11, "0.010"}, {12, "0.002"},
        {13, "0"}, {20, "0"}, {21, "0"}, {22, "0"}, {23, "0"}, {24, "25.000"}, {25, "500.000"}, {26, "250"}, {27, "1.000"},
        {30, "1000"}, {31, "0"}, {32, "1"}, {100, "80.000"}, {101, "80.000"}, {102, "250.000"}, {110, "5000.000"},
        {111, "5000.000"}, {112, "500.000"}, {120, "10.000"}, {121, "10.000"}, {122, "10.000"}, {130, "300.000"},
        {131, "300.000"}, {132, "200.000"}}
    Private Settings As New SortedDictionary(Of Integer, String)(Defaults)
    Private State As String = "Idle"
    Private Held As Boolean
    Private Busy As Boolean
    Private X, Y As Double
    Private ReadOnly Out As IO.Stream = Console.OpenStandardOutput()
    Private ReadOnly Running As New Threading.ManualResetEvent(True)
    Private ReadOnly Queue As New Concurrent.BlockingCollection(Of String)
    Private WelcomeLine As String = "Grbl 1.1h ['$' for help]"

    Private Sub Send(Text As String)
        Dim B(Text.Length - 1) As Byte
        For I As Integer = 0 To Text.Length - 1
            B(I) = CByte(AscW(Text(I)) And 255)
        Next
        SyncLock Out
            Out.Write(B, 0, B.Length)
            Out.Write({13, 10}, 0, 2)
            Out.Flush()
        End SyncLock
    End Sub

    Private Sub Welcome()
        Send("")
        Send(WelcomeLine)
    End Sub

    ''' <summary>Lines are answered in order, one at a time, and not while held.</summary>
    Private Sub Work()
        For Each L As String In Queue.GetConsumingEnumerable()
            Running.WaitOne()
            Busy = True
            Send(Answer(L))
            Busy = Queue.Count > 0
        Next
    End Sub

    Sub Main(Args() As String)
        If Args.Length > 0 Then WelcomeLine = String.Join(" ", Args)
        Dim Input As IO.Stream = Console.OpenStandardInput()
        Dim Line As New Text.StringBuilder
        Dim Worker As New Threading.Thread(AddressOf Work)
        Worker.Start()
        Welcome()
        Do
            Dim B As Integer = Input.ReadByte()
            If B < 0 Then Exit Do
            Select Case B
                Case 24
                    Console.Error.WriteLine("> [reset]")
                    If Busy Or Held Then State = "Alarm"
                    Dim Dropped As String = Nothing
                    While Queue.TryTake(Dropped)
                    End While
                    Held = False
                    Running.Set()
                    Line.Clear()
                    Welcome()
                    If State = "Alarm" Then Send("ALARM:3")
                Case AscW("?")
                    Send(String.Format(Globalization.CultureInfo.InvariantCulture, "<{0}|MPos:{1:0.000},{2:0.000},0.000|FS:0,0>", If(Held, "Hold:0", State), X, Y))
                Case AscW("!")
                    Console.Error.WriteLine("> [feed hold]")
                    Held = True
                    Running.Reset()
                Case AscW("~")
                    Console.Error.WriteLine("> [resume]")
                    Held = False
                    Running.Set()
                Case 10, 13
                    If Line.Length > 0 Then
                        Dim L As String = Line.ToString
                        Line.Clear()
                        Console.Error.WriteLine("> " & L)
                        Busy = True
                        Queue.Add(L)
                    End If
                Case Else
                    Line.Append(ChrW(B))
            End Select
        Loop
        Queue.CompleteAdding()
        Worker.Join()
    End Sub

    Private Function Answer(L As String) As String
        SyncLock Settings
            Dim U As String = L.Trim.ToUpperInvariant
            If U = "$$" Then
                For Each S In Settings
                    Send("$" & S.Key & "=" & S.Value)
                Next
                Return "ok"
            ElseIf U = "$X" Then
                State = "Idle"
                Send("[MSG:Caution: Unlocked]")
                Return "ok"
            ElseIf U = "$RST=$" Then
                Settings = New SortedDictionary(Of Integer, String)(Defaults)
                Return "ok"
            ElseIf U.StartsWith("$") Then
                Dim M = Text.RegularExpressions.Regex.Match(U, "^\$(\d+)=(-?[\d.]+)$")
                If Not M.Success Then Return "error:3"
                If Not Settings.ContainsKey(CInt(M.Groups(1).Value)) Then Return "error:3"
                Settings(CInt(M.Groups(1).Value)) = M.Groups(2).Value
                Return "ok"
            End If
            If State = "Alarm" Then Return "error:9"
            Dim Code As String = Text.RegularExpressions.Regex.Replace(U, "\(.*?\)|;.*$", "").Replace(" ", "")
            If Not Text.RegularExpressions.Regex.IsMatch(Code, "^([GMXYZFS]-?[\d.]+)*$") Then Return "error:20"
            Dim Mx = Text.RegularExpressions.Regex.Match(Code, "X(-?[\d.]+)")
            If Mx.Success Then X = Val(Mx.Groups(1).Value)
            Dim My = Text.RegularExpressions.Regex.Match(Code, "Y(-?[\d.]+)")
            If My.Success Then Y = Val(My.Groups(1).Value)
            Return "ok"
        End SyncLock
    End Function
End Module
