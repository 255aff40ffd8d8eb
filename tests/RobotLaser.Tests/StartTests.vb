''' <summary>
''' Tests start-up through the Program helpers: a first run that offers the language choice, a saved
''' culture that skips it, status text sent from a worker thread, and a configuration round trip.
''' Each test first writes or removes Setup/RobotLaser.cfg with WriteCfg, because Start opens
''' frmStart in the current directory and returns the main window it leads to.
''' </summary>
<TestFixture>
Public Class StartTests

    <Test>
    Public Sub StartWithDefaultsShowsLanguageChoiceThenMainWindowReadyWithVersion()
        ' Started from another folder, with no configuration there: the language folders stand
        ' beside the program.
        Dim Elsewhere As String = IO.Path.Combine(Dir, "elsewhere")
        ' A fresh, empty folder guarantees that no Setup folder from an earlier run is found, so
        ' the language window must appear.
        If IO.Directory.Exists(Elsewhere) Then IO.Directory.Delete(Elsewhere, True)
        IO.Directory.CreateDirectory(Elsewhere)
        Dim Main = Start("en-US", Elsewhere)
        Assert.That(Offered, Iz.True)
        Assert.That(Main.Visible, Iz.True)
        ' The default port, COM1, is not there: the status bar says why.
        Assert.That(Grbl.LastError, Iz.Not.Empty)
        Assert.That(Main.stbPanelInfo.Text, Iz.EqualTo("Not connected: " & Grbl.LastError))
        Assert.That(Main.stbPanelVersion.Text, Iz.EqualTo("Ver. 1.0.0.0"))
        Assert.That(Threading.Thread.CurrentThread.CurrentUICulture.Name, Iz.EqualTo("en-US"))
        Assert.That(Main.FImage.Visible, Iz.True)
        Main.Close()
        ' The relative path resolves inside Elsewhere, which Start made the current directory, and
        ' the test expects closing the main window to have saved the chosen culture there.
        Assert.That(IO.File.ReadAllLines(IO.Path.Combine("Setup", "RobotLaser.cfg")), Has.Member("Culture=en-US"))
    End Sub

    <Test>
    Public Sub SavedLanguageGoesStraightToMainWindow()
        WriteCfg("Culture=it-IT")
        Dim Main = Start()
        Assert.That(Main.Visible, Iz.True)
        Assert.That(ApplConst.Culture, Iz.EqualTo("it-IT"))

        Main.Close()
    End Sub

    <Test>
    Public Sub InfoFromAnotherThreadReachesStatusBar()
        WriteCfg("Culture=en-US")
        Dim Main = Start()
        Dim T As New Threading.Thread(Sub() Main.Info("from worker"))
        T.Start()
        ' Joining before Pump makes sure Info has been called from the worker before the main
        ' window processes its pending messages.
        T.Join()
        Pump()
        Assert.That(Main.stbPanelInfo.Text, Iz.EqualTo("from worker"))
        Main.Form(-1)
        Assert.That(Main.FImage, Iz.Null)
        Main.Close()
    End Sub

    <Test>
    Public Sub ConfigurationSurvivesWriteAndRead()
        ' Passing Nothing deletes the Setup folder, so the following ReadCfg(True) finds no file.
        WriteCfg(Nothing)
        ApplConst.ReadCfg(True)
        ApplConst.Resolution = 0.25
        ApplConst.Header = New List(Of String)
        ApplConst.Profiles = New List(Of String) From {"Oak : 900 : 800 : 2 : 1 : 5 : 6"}
        ApplConst.UpdateCfg()
        ApplConst.ReadCfg(False)
        Assert.That(ApplConst.Resolution, Iz.EqualTo(0.25))
        Assert.That(ApplConst.Header, Iz.Empty)
        Assert.That(ApplConst.Profiles, Iz.EqualTo({"Oak : 900 : 800 : 2 : 1 : 5 : 6"}))
        ' Reading with True is expected to give defaults again (resolution 0.1 and a non-empty
        ' header) even though the file saved at UpdateCfg holds 0.25 and no header.
        ApplConst.ReadCfg(True)
        Assert.That(ApplConst.Resolution, Iz.EqualTo(0.1F))
        Assert.That(ApplConst.Header, Iz.Not.Empty)
    End Sub

End Class
