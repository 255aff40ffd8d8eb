''' <summary>
''' Opens the Options dialog from the main window and checks that changes are saved on OK, dropped
''' on Cancel and read back from the configuration. The constructor gives the base fixture two
''' configuration lines that several tests rely on: a curve named Soft and FirmwareGRBL=False. Each
''' test passes its actions to Options, which registers them as the dialog handler and then clicks
''' the menu item. Values read inside the dialog are copied to locals and checked after it closes.
''' </summary>
<TestFixture>
Public Class OptionsTests
    Inherits ProgramFixture

    Public Sub New()
        ' Soft holds nine power values from 255 down to 0, which the lookup test expects back from
        ' the optimized reset.
        MyBase.New("Curves=Soft : 255 : 250 : 240 : 200 : 150 : 100 : 60 : 20 : 0", "FirmwareGRBL=False")
    End Sub

    ''' <summary>Opens Options from the main window's menu and acts on it until it closes.</summary>
    Private Sub Options(Act As Action(Of frmOptions))
        ' The handler is registered before the click that opens the dialog, so it is in place when
        ' the dialog shows.
        OnDialog(Act)
        Click(ApplConst.F_Main.mnuOptions)
    End Sub

    <Test>
    Public Sub ChangesOnEveryPageSurviveOKAndAreReadBack()
        Dim M106 As Boolean = True
        Options(Sub(O)
                    Field(O, "rb106_1").Checked = True
                    ' This is read inside the dialog: ticking rb106_1 changes M106Std at once,
                    ' before OK.
                    M106 = Source.Marlin.M106Std
                    Field(O, "nudZ0").Value = 2.5D
                    Field(O, "cboBaud").SelectedItem = "9600"
                    Field(O, "udReaderTO").Value = 3.5D
                    Field(O, "txtHeader").Text = "G21" & vbCrLf & "G90" & vbCrLf
                    Field(O, "dgvProfili").Rows.Add("Oak", "900", "800", "2", "1", "5", "6")
                    Field(O, "dgvLookup").Item(1, 0).Value = 200
                    Field(O, "nudClr")(1).Value = 50
                    Field(O, "rbSortY").Checked = True
                    ' 30 here reads back as an ArcResol of 0.3.
                    Field(O, "nudApproxResol").Value = 30
                    Field(O, "nudBorder").Value = 7
                    Field(O, "rbCNCMode").Checked = True
                    O.btnOK.PerformClick()
                End Sub)
        ' ReadCfg reloads the saved settings, so the checks below test what OK wrote, not only
        ' what the dialog set.
        ApplConst.ReadCfg(False)
        Assert.That(SerialPortCfg.Split(","c)(1), Iz.EqualTo("9600"))
        Assert.That(SerTimeOut, Iz.EqualTo(3.5))
        ' The header's trailing line break leaves no empty third line.
        Assert.That(ApplConst.Header, Iz.EqualTo({"G21", "G90"}))
        ' A profile row's cells are joined with " : ".
        Assert.That(ApplConst.Profiles, Has.Member("Oak : 900 : 800 : 2 : 1 : 5 : 6"))
        Assert.That(ApplConst.LookupTable(0), Iz.EqualTo(200))
        Assert.That(ApplConst.CMap(1), Iz.EqualTo(50))
        ' ColorMap lists each colour row's value: row 0 is fixed at 100, and row 1 was set to 50.
        Assert.That(ApplConst.ColorMap, Does.StartWith("100;50;"))
        Assert.That(ApplConst.VectSorted, Iz.EqualTo(ApplConst.SortType.Y))
        Assert.That(ApplConst.ArcResol, Iz.EqualTo(0.3F))
        Assert.That(ApplConst.OptimizedBorder, Iz.EqualTo(7))
        ' CNC mode turns laser mode off.
        Assert.That(Source.Marlin.LaserMode, Iz.False)
        Assert.That(M106, Iz.False, "M106Std follows rb106_1")
        Assert.That(Source.Marlin.M106Std, Iz.False)
        Assert.That(Source.Marlin.Z0, Iz.EqualTo(2.5))
    End Sub

    <Test>
    Public Sub ColourRowsShowTheirOwnControls()
        Dim Templates As Boolean = True, Row0 As String = "", Fixed As Boolean = True
        Options(Sub(O)
                    Field(O, "tabOptions").SelectedTab = Field(O, "tcColors")
                    Templates = Field(O, "pbRef").Visible Or Field(O, "txtClrRef").Visible Or Field(O, "nudRef").Visible
                    ' Row 0 shows its label "r g b" and its fixed value 100.
                    Row0 = Field(O, "TxtClr")(0).Text & " " & Field(O, "nudClr")(0).Value
                    Fixed = Field(O, "nudClr")(0).Visible And Not Field(O, "nudClr")(0).Enabled
                    O.btnCancel.PerformClick()
                End Sub)
        Assert.That(Templates, Iz.False, "the templates stay hidden under row 0")
        Assert.That(Row0, Iz.EqualTo("r g b 100"))
        Assert.That(Fixed, Iz.True)
    End Sub

    <Test>
    Public Sub CancelKeepsTheOldValues()
        Dim Before As String = SerialPortCfg
        Options(Sub(O)
                    Field(O, "cboBaud").SelectedItem = "9600"
                    Field(O, "nudBorder").Value = 9
                    O.btnCancel.PerformClick()
                End Sub)
        ' Cancel leaves the serial settings untouched and saves nothing, so the border reads back
        ' as 5, not 9.
        Assert.That(SerialPortCfg, Iz.EqualTo(Before))
        ApplConst.ReadCfg(False)
        Assert.That(ApplConst.OptimizedBorder, Iz.EqualTo(5))
    End Sub

    <Test>
    Public Sub PagesFollowTheFirmwareAndTheLicenceKeepsMarlinOff()
        Dim Pages As New List(Of String), Marlin As Boolean = True, Shown As Boolean
        Options(Sub(O)
                    Dim Tc As TabControl = Field(O, "tabOptions")
                    Shown = Tc.TabPages.Cast(Of TabPage).Any(Function(P) P.Name = "tcSetup")
                    Marlin = Field(O, "rbFirmwareMarlin").Enabled
                    ' The test expects RemoveTab at index 2 to take out tcSetup while the other
                    ' pages stay.
                    Run(O, "RemoveTab", Tc, 2)
                    Pages.AddRange(Tc.TabPages.Cast(Of TabPage).Select(Function(P) P.Name))
                    O.btnCancel.PerformClick()
                End Sub)
        ' FirmwareGRBL=False from the file still gives GRBL, and the Marlin button stays disabled.
        Assert.That(ApplConst.FirmwareGRBL, Iz.True, "FirmwareGRBL=False in the file does not pass the licence")
        Assert.That(Shown, Iz.True, "GRBL shows its settings page")
        Assert.That(Pages, Has.No.Member("tcSetup"))
        Assert.That(Pages, Has.Member("tcSerial").And.Member("tcFirmware").And.Member("tcVari"))
        Assert.That(Marlin, Iz.False)
    End Sub

    <Test>
    Public Sub LanguageChangeRestartsThroughTheStart()
        Dim Old As frmMain = ApplConst.F_Main
        Options(Sub(O)
                    ' Entry 0 is Italian; OK replaces the main form, and Pump lets that finish
                    ' before the checks.
                    Field(O, "cbLanguage").SelectedIndex = 0
                    O.btnOK.PerformClick()
                End Sub)
        Pump()
        ' The old form must be disposed and replaced, and the UI thread takes it-IT.
        Assert.That(ApplConst.F_Main, Iz.Not.SameAs(Old))
        Assert.That(Old.IsDisposed, Iz.True)
        Assert.That(ApplConst.Culture, Iz.EqualTo("it-IT"))
        Assert.That(Threading.Thread.CurrentThread.CurrentUICulture.Name, Iz.EqualTo("it-IT"))
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Does.StartWith("Not connected: "))

    End Sub

    <Test>
    Public Sub ResetButtonsFillTheLookupGrid()
        Dim Linear, Chosen As New List(Of Integer), Name As String = ""
        ' Registered first so that it handles the curves dialog opened during the Options session:
        ' row 1 is chosen, then the Half row is added and chosen, and OK is clicked.
        OnDialog(Of frmPwrCurves)(Sub(P)
                                      Dim G As DataGridView = Field(P, "dgvCurve")
                                      G.CurrentCell = G.Item(0, 1)
                                      ' A row with an empty and a wrong cell is passed over.
                                      G.Rows.Add("Half", "x")
                                      G.Item(9, 2).Value = 0
                                      G.CurrentCell = G.Item(0, 2)
                                      P.OK_Button.PerformClick()
                                  End Sub)
        Options(Sub(O)
                    Dim G As DataGridView = Field(O, "dgvLookup")
                    Field(O, "tabOptions").SelectedTab = Field(O, "tcLookup")
                    ' Linear steps 255 down by 32, as 255 − 32 × I; row 8 would be −1 and is held
                    ' at 0.
                    Field(O, "btnResetLinear").PerformClick()
                    Linear.AddRange(Enumerable.Range(0, 9).Select(Function(I) CInt(G.Item(1, I).Value)))
                    ' Because the Half row is passed over, the optimized reset fills in Soft's
                    ' values and its name.
                    Field(O, "btnResetOptimized").PerformClick()
                    Chosen.AddRange(Enumerable.Range(0, 9).Select(Function(I) CInt(G.Item(1, I).Value)))
                    Name = Field(O, "txtPowerName").Text
                    O.btnCancel.PerformClick()
                End Sub)
        Assert.That(Linear, Iz.EqualTo({255, 224, 192, 160, 128, 96, 64, 32, 0}))
        Assert.That(Chosen, Iz.EqualTo({255, 250, 240, 200, 150, 100, 60, 20, 0}))
        Assert.That(Name, Iz.EqualTo("Soft"))
    End Sub

    <Test>
    Public Sub FlashRunsAvrdudeForTheChosenBoard()
        ' A port that does not exist makes the flash fail, so the output reports exit code 1.
        SerialPortCfg = "/nonexistent/ttyFlash,115200,None,8,One,None"
        Dim Args As String = "", Output As String = ""
        Options(Sub(O)
                    Field(O, "tabOptions").SelectedTab = Field(O, "tcFirmware")
                    ' Entry 1 is the m328p board with the arduino programmer at 57600 baud; the
                    ' port is the first field of SerialPortCfg.
                    Field(O, "cbDevice").SelectedIndex = 1
                    Field(O, "txtFirmware").Text = "/tmp/grbl.hex"
                    Args = O.FlashArguments()
                    ' The response box starts with the avrdude command line that was run.
                    Field(O, "btnFlash").PerformClick()
                    Output = Field(O, "rtbResponse").Text
                    O.btnCancel.PerformClick()
                End Sub)
        Assert.That(Args, Iz.EqualTo("-p m328p -c arduino -P /nonexistent/ttyFlash -b 57600 -D -U flash:w:""/tmp/grbl.hex"":i"))
        Assert.That(Output, Does.StartWith("avrdude " & Args))
        Assert.That(Output, Does.Contain("exit code 1"))
    End Sub

End Class
