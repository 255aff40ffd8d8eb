''' <summary>
''' The program's link to the engraver stand-in, joined to a pseudo-terminal by socat as the
''' README says.
''' </summary>
<TestFixture>
Public Class DeviceTests
    Inherits ProgramFixture

    Private Socat As Process
    Private ReadOnly Received As New List(Of String)
    Private Shared ReadOnly Pty As String = IO.Path.Combine(IO.Path.GetTempPath(), "ttyRobotLaserTest")

    Public Sub New()
        ' The fixture's base gets these settings, with the program's serial port pointed at the
        ' link that socat makes.
        MyBase.New("SerTimeOut=0.5", "SerialPortCfg=" & Pty & ",115200,None,8,One,None")
    End Sub

    ''' <summary>socat joining the stand-in, started with Args, to the pseudo-terminal Link.</summary>
    Private Shared Function StandIn(Link As String, ParamArray Args() As String) As Process
        ' Deleting any old link first means the File.Exists wait succeeds only once this socat has
        ' made its own link.
        IO.File.Delete(Link)
        Dim Info As New ProcessStartInfo("socat", "-d PTY,raw,echo=0,min=0,time=5,link=" & Link & " EXEC:""mono " & String.Join(" ", {IO.Path.Combine(Program.Dir, "GrblStandIn.exe")}.Concat(Args)) & """") With {.UseShellExecute = False, .RedirectStandardError = True}

        StandIn = Process.Start(Info)
        Assert.That(WaitFor(Function() IO.File.Exists(Link)), Iz.True, "socat made no pseudo-terminal")
    End Function

    <OneTimeSetUp>
    Public Sub StartStandIn()
        Socat = StandIn(Pty)
        ' Only lines starting with "> " are kept, with the prefix removed, so socat's -d notices
        ' never reach Received.
        AddHandler Socat.ErrorDataReceived, Sub(S, E)
                                                 If E.Data IsNot Nothing AndAlso E.Data.StartsWith("> ") Then SyncLock Received : Received.Add(E.Data.Substring(2)) : End SyncLock
                                             End Sub
        ' Reading starts only after the handler is attached, so no line comes in before it can be
        ' collected.
        Socat.BeginErrorReadLine()
        ' Waits for the stand-in to answer a reset, however long it takes to start.
        SerialPortCfg = Pty & ",115200,None,8,One,None"
        SerPort.Open()
        ' Each try sends Ctrl-X and reads one line. Because a reset is first answered with a blank
        ' line, the welcome is usually read on a later try. The longer limit leaves time for mono
        ' to start.
        Assert.That(WaitFor(Function()
                                SerPort.Write(Chr(24))
                                Return SerPort.ReadLine().StartsWith("Grbl")
                            End Function, 20), Iz.True, "the stand-in does not answer")
        ' The port is closed again so the program under test can open the same link.
        SerPort.Close()
    End Sub

    <OneTimeTearDown>
    Public Sub StopStandIn()
        SerPort.Close()
        If Not Socat.HasExited Then Socat.Kill()
    End Sub

    <SetUp>
    Public Sub Open()
        ' The stand-in is left unlocked whatever an earlier test did (whose own $X may still be listed).
        SyncLock Received : Received.Clear() : End SyncLock
        Grbl.Send("$X")
        WaitFor(Function() Got.Contains("$X"))
        SyncLock Received : Received.Clear() : End SyncLock
    End Sub

    ''' <summary>The lines the stand-in took, once Done holds of them (they come in on their own time).</summary>
    Private Function Got(Optional Done As Func(Of List(Of String), Boolean) = Nothing) As List(Of String)
        ' Inside the lambda, the parameterless Got is called, since VB prefers it to filling the
        ' optional argument. If WaitFor gives up, the current lines are still returned, so the
        ' assertion shows what actually came.
        If Done IsNot Nothing Then WaitFor(Function() Done(Got()))
        Return Got()
    End Function

    Private Function Got() As List(Of String)
        SyncLock Received
            ' A copy is returned so callers can enumerate it while the handler keeps adding lines.
            Return New List(Of String)(Received)
        End SyncLock
    End Function

    <Test>
    Public Sub StartConnectsAndReadsVersionAndSettings()
        Assert.That(Grbl.Connected, Iz.True)
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Iz.EqualTo("Connected"))
        Assert.That(ApplConst.FirmwareVersion, Iz.EqualTo("1.1h"))
        Assert.That(ApplConst.FirmwareGRBL, Iz.True)
        Assert.That(Grbl.Grbl_1x, Iz.True)
        Assert.That(Grbl.MaxPower, Iz.EqualTo(1000))
        Assert.That(Grbl.GrblLaserMode, Iz.True)
        Assert.That(Grbl.CurrParam.First(Function(P) P.P = 110).Name, Iz.EqualTo("X max rate"))
        Assert.That(F.btnTestPosit.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub SendStreamsEveryLineInOrderAndRepeats()
        Dim Path As String = IO.Path.Combine(Program.Dir, "send.nc")
        IO.File.WriteAllLines(Path, {"G21", "(a comment)", "G0 X1 Y1", "G1 X5 Y4 S300", "M5"})
        F.LoadGCode(Path)
        F.nudRepeat.Value = 2
        Assert.That(F.tsbSend.Enabled, Iz.True)
        Click(F.tsbSend)
        Assert.That(WaitFor(Function() F.tsbSend.Enabled), Iz.True)
        ' The comment line is not sent, so the 4 remaining lines go out twice, 8 in all, in file
        ' order each time.
        Assert.That(Got(Function(L) L.Count >= 8), Iz.EqualTo({"G21", "G0 X1 Y1", "G1 X5 Y4 S300", "M5", "G21", "G0 X1 Y1", "G1 X5 Y4 S300", "M5"}))
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Iz.EqualTo("Sent 8 / 8"))
    End Sub

    <Test>
    Public Sub PauseHoldsResumeGoesOnHaltLeavesAnAlarmThatUnlocks()
        Dim P = F.tsbPause
        P.Visible = True
        Click(P)
        Assert.That(Got(Function(L) L.Contains("[feed hold]")), Has.Member("[feed hold]"))
        Assert.That(Grbl.Send("G0 X3"), Iz.EqualTo(""), "no answer while held")
        ' This click resumes. The held G0 X3 is answered now, and its late ok is read straight
        ' from the port.
        Click(P)
        Assert.That(SerPort.ReadLine(), Iz.EqualTo("ok"))
        Click(P)
        F.tsbHALT.Enabled = True
        Click(F.tsbHALT)
        Assert.That(Field(F, "Break"), Iz.True)
        Assert.That(Got(Function(L) L.Contains("[reset]")), Has.Member("[reset]"))
        Assert.That(WaitFor(Function() SerPort.ReadLine() = "ALARM:3"), Iz.True)
        Assert.That(Grbl.Send("G0 X4"), Iz.EqualTo("error:9"))
        Run(F, "tmrLocked_Tick", Nothing, EventArgs.Empty)
        Assert.That(F.tsbUnLock.BackColor, Iz.EqualTo(Color.Red))
        Click(F.tsbUnLock)
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Iz.EqualTo("$X : ok"))
        Assert.That(Grbl.State(), Iz.EqualTo("Idle"))
    End Sub

    <Test>
    Public Sub OptionsTestTheLinkAndReadAndWriteTheControllerSettings()
        Dim Welcome As String = "", Green As Boolean, Rows As Integer
        ' As a start with no port leaves it.
        Dim Kept As String = SerialPortCfg
        ' A port that cannot open leaves the program not connected, so the dialog's Test button
        ' has to connect again on the real link.
        SerialPortCfg = "/nonexistent/tty,115200,None,8,One,None"
        Grbl.Connect()
        SerialPortCfg = Kept
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Does.StartWith("Not connected: "))
        OnDialog(Of frmOptions)(Sub(O)
                                    Field(O, "btnTest").PerformClick()
                                    Welcome = Field(O, "rtbResponse").Text
                                    Green = Field(O, "picGreen").Visible
                                    Field(O, "tabOptions").SelectedTab = Field(O, "tcSetup")
                                    Field(O, "btnLoadParam").PerformClick()
                                    Dim G As DataGridView = Field(O, "dgvParam")
                                    Rows = G.Rows.Count
                                    G.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells(3).Value) = "$30").Cells(2).Value = "600"
                                    Field(O, "btnSaveParam").PerformClick()
                                    O.btnCancel.PerformClick()
                                End Sub)
        Click(ApplConst.F_Main.mnuOptions)
        Assert.That(Welcome, Does.StartWith("Grbl 1.1h"))
        Assert.That(Green, Iz.True)
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Iz.EqualTo("Connected"))
        Assert.That(Rows, Iz.EqualTo(34))
        ' Only lines containing "=" are kept, and $30=600 must be the only one, because unchanged
        ' settings are not written.
        Assert.That(Got(Function(L) L.Contains("$30=600")).Where(Function(L) L.Contains("=")), Iz.EqualTo({"$30=600"}), "only the changed setting is written")
        Assert.That(Grbl.MaxPower, Iz.EqualTo(600))
        Assert.That(Grbl.Send("$RST=$"), Iz.EqualTo("ok"))
    End Sub

    <Test>
    Public Sub AWelcomeNamingMarlinLeavesTheUnregisteredProgramOnGrbl()
        Dim Marlin As Process = StandIn(Pty & "M", "Marlin 2.1.2")
        SerialPortCfg = Pty & "M,115200,None,8,One,None"
        Assert.That(WaitFor(Function() Grbl.Connect() = "Marlin 2.1.2", 20), Iz.True)
        Marlin.Kill()
        Assert.That(Grbl.Connected And ApplConst.FirmwareGRBL, Iz.True)
    End Sub

    <Test>
    Public Sub FrameAndMovesGoToTheirPlaces()

        Dim Path As String = IO.Path.Combine(Program.Dir, "frame.nc")
        IO.File.WriteAllLines(Path, {"G0 X2 Y3", "G1 X12 Y8 S100"})
        F.LoadGCode(Path)
        Click(F.tsbCornice)
        ' The frame walks, with G0, the rectangle from (2, 3) to (12, 8) that holds the code, and
        ' closes back at its start.
        Assert.That(Got(Function(L) L.Count >= 5).Where(Function(L) L.StartsWith("G0")).ToList, Iz.EqualTo({"G0 X2 Y3", "G0 X12 Y3", "G0 X12 Y8", "G0 X2 Y8", "G0 X2 Y3"}))
        Field(F, "txtRefX").Text = "7"
        Field(F, "txtRefY").Text = "9.5"
        Click(F.btnRef)
        Assert.That(Got(Function(L) L.LastOrDefault = "G0 X7 Y9.5").Last, Iz.EqualTo("G0 X7 Y9.5"))
        ApplConst.OriginX = 4
        Click(F.btnTestPosit)
        Assert.That(Got(Function(L) L.LastOrDefault = "G0 X4 Y0").Last, Iz.EqualTo("G0 X4 Y0"))
    End Sub

    <Test>
    Public Sub ErrorAnswerAndClosedPortAreReported()
        Dim Path As String = IO.Path.Combine(Program.Dir, "bad.nc")
        IO.File.WriteAllLines(Path, {"G0 X1 Y1", "FOO", "G1 X2 Y2"})
        F.LoadGCode(Path)
        Click(F.tsbSend)
        Assert.That(WaitFor(Function() F.tsbSend.Enabled), Iz.True)
        Assert.That(WaitFor(Function() ApplConst.F_Main.stbPanelInfo.Text = "FOO : error:20"), Iz.True)
        SerPort.Close()
        Click(F.tsbSend)
        ' With the port closed, the panel shows an error starting "Send: ".
        Assert.That(WaitFor(Function() ApplConst.F_Main.stbPanelInfo.Text.StartsWith("Send: ")), Iz.True)
        SerialPortCfg = "/nonexistent/tty,115200,None,8,One,None"
        Assert.That(Grbl.Connect(), Iz.EqualTo(""))
        ' The failed connection leaves the program not connected, with a message in LastError.
        Assert.That(Grbl.Connected Or Grbl.LastError = "", Iz.False)
        Assert.That(F.btnRef.Visible, Iz.False)
    End Sub

End Class
