<TestFixture>
Public Class GCodeTests
    Inherits ProgramFixture

    Public Sub New()
        MyBase.New("Resolution=1")
    End Sub

    ''' <summary>4 x 2 pixels: the top row black, black, black, white; the bottom row white, grey, grey, white.</summary>
    Private Shared Function Greys() As String
        Dim B As New Bitmap(4, 2)
        Dim Grey As Color = Color.FromArgb(128, 128, 128)
        For X As Integer = 0 To 3
            B.SetPixel(X, 0, If(X < 3, Color.Black, Color.White))
            B.SetPixel(X, 1, If(X = 1 Or X = 2, Grey, Color.White))
        Next
        Dim Path As String = IO.Path.Combine(Program.Dir, "greys.png")
        B.Save(Path, Imaging.ImageFormat.Png)
        Return Path
    End Function

    Private Function Code() As List(Of String)
        Return CType(Field(F, "GCode"), List(Of String)).Select(Function(L) L.Trim).ToList
    End Function

    <Test>
    Public Sub PictureGivesARasterWithPowerPerGreyMergedIntoRuns()
        F.LoadFile(Greys())
        Click(F.tsbMonoDir)
        Click(F.tsbGenerate)
        Dim L As List(Of String) = Code()
        Assert.That(L.Take(3), Iz.EqualTo({"G21", "G90", "M4 S0"}))
        Assert.That(L, Has.Member("(<RASTER> MODE OPTIMIZED)"))
        Assert.That(L.Where(Function(X) X.StartsWith("(START H")).Count, Iz.EqualTo(2))
        ' The bottom row, from where the head stands: white, two greys at 502, white.
        Dim Bottom As Integer = L.IndexOf("(START H)")
        Assert.That(L.Skip(Bottom + 1).Take(4).ToArray, Iz.EqualTo({"G1 X1 S0", "G1 X2 S502", "G1 X3 S502", "G1 X4 S0"}))
        ' The top row: the three black dots burn as one run from X1 to X3 at full power.
        Dim Top As Integer = L.IndexOf("G0 X0 Y1 S0")
        Assert.That(L.Skip(Top + 1).Take(3).ToArray, Iz.EqualTo({"G1 X1 S1000", "G1 X3 S1000", "G1 X4 S0"}))
        Assert.That(L.Last, Iz.EqualTo("G0 X0 Y0"))
        Assert.That(F.tsbSaveGCode.Enabled And F.tsbViewGCode.Enabled And F.tsbCornice.Enabled, Iz.True)
        Assert.That(F.tsbSend.Enabled, Iz.False)
    End Sub

    <Test>
    Public Sub BothDirectionsAndDotModeKeepEveryDot()
        F.LoadFile(Greys())
        Click(F.tsbBiDir)
        Click(F.tsbDotMode)
        Click(F.tsbGenerate)
        Dim L As List(Of String) = Code()
        Click(F.tsbDotMode)
        ' The second row runs back from X4, a dot at each step.
        Dim Top As Integer = L.IndexOf("G0 X4 Y1 S0")
        Assert.That(L.Skip(Top + 1).Take(4).ToArray, Iz.EqualTo({"G1 X3 S0", "G1 X2 S1000", "G1 X1 S1000", "G1 X0 S1000"}))
    End Sub

    <Test>
    Public Sub OverrideAndOffsetShowInTheSavedLines()
        F.LoadFile(Greys())
        Click(F.tsbMonoDir)
        F.chkOverride.Checked = True
        F.txtPowerAbs.Text = "500"
        F.txtSpeedAbs.Text = "800"
        ApplConst.OriginX = 10
        ApplConst.OriginY = 20
        Click(F.tsbGenerate)
        Dim Path As String = IO.Path.Combine(Program.Dir, "saved.nc")
        F.SaveGCode(Path)
        Dim L() As String = IO.File.ReadAllLines(Path).Select(Function(X) X.Trim).ToArray
        ' Set_P_S leaves two spaces before the S it writes.
        Assert.That(L, Has.Member("G1 X11  S500"))
        Assert.That(L, Has.Member("G1 X12  S251"))
        Assert.That(L, Has.Member("F800"))
        Assert.That(L, Has.No.Member("G1 X1 S1000"))
        F.LoadGCode(Path)
        Assert.That(Code(), Iz.EqualTo(L.Where(Function(X) X <> "").ToList))
        Assert.That(Field(F, "txtWidth").Text, Iz.EqualTo("4"))
    End Sub

    <Test>
    Public Sub ViewDrawsTheCodeAndViewRasterShowsThePicture()
        F.LoadFile(Greys())
        Click(F.tsbGenerate)
        Click(F.tsbViewGCode)
        Dim V As frmView = Application.OpenForms.OfType(Of frmView).Single
        Dim B As Bitmap = CType(V.picView.Image, Bitmap)
        ' The top row burns at full power: pure blue.
        Assert.That(B.GetPixel(2, 0).ToArgb, Iz.EqualTo(Color.FromArgb(255, 0, 0, 255).ToArgb))
        V.Close()
        Click(F.tsbViewRaster)
        Assert.That(F.picImage.Image.Size, Iz.EqualTo(New Size(4, 2)))
    End Sub

    <Test>
    Public Sub OverrideFieldsSpeedRangeAndProfiles()
        Assert.That(F.txtPowerAbs.Enabled, Iz.False)
        F.chkOverride.Checked = True
        Assert.That(F.txtPowerAbs.Enabled And F.rbSlow.Enabled, Iz.True)
        F.txtSpeedAbs.Text = "2600"
        F.rbSlow.Checked = True
        Assert.That(F.txtSpeedAbs.Text, Iz.EqualTo("2000"))
        ApplConst.Profiles = New List(Of String) From {"Oak : 900 : 2500 : 3 : 4 : 5 : 6"}
        Click(F.btnProfiles)
        F.btnProfiles.ContextMenuStrip.Items(0).PerformClick()
        Pump()
        Assert.That({F.lblProfilo.Text, F.txtPowerAbs.Text, F.txtSpeedAbs.Text, Field(F, "txtRefX").Text}, Iz.EqualTo({"Oak", "900", "2500", "5"}))
        Assert.That(F.rbFast.Checked, Iz.True)
        Assert.That({F.nudRepeat.Value, F.nudPace.Value}, Iz.EqualTo({3, 4}))
    End Sub

    <Test>
    Public Sub DrawingGivesPathsAtTheirLayersPower()
        F.LoadFile(DxfTests.Drawing())
        Click(F.tsbGenerate)
        Dim L As List(Of String) = Code()
        Assert.That(L, Has.Member("(<DXF> MODE)"))
        Dim Line As Integer = L.IndexOf("G0 X0 Y0 S0")
        Assert.That(L(Line + 1), Iz.EqualTo("G1 X10 Y5 S1000"))
        ' The circle on layer Mark (85%) starts at its rightmost point.
        Dim Circle As Integer = L.IndexOf("G0 X23 Y10 S0")
        Assert.That(L(Circle + 1), Does.EndWith("S850"))
        ' The closed polyline ends back at its first vertex.
        Assert.That(L.IndexOf("G0 X0 Y30 S0"), Iz.GreaterThan(0))
        Assert.That(L, Has.Member("G1 X0 Y30 S1000"))
    End Sub

    <Test>
    Public Sub LoadedCodeGivesItsDrawArea()
        Dim Path As String = IO.Path.Combine(Program.Dir, "area.nc")
        IO.File.WriteAllLines(Path, {"G21", "G0 X5 Y5", "", "G1 X15 Y5 S300", "G1 Y25 S800", "M5"})
        F.LoadGCode(Path)
        Dim A As ApplConst.GCodeLimit = FindDrawArea(CType(Field(F, "GCode"), List(Of String)))
        Assert.That(A.Area, Iz.EqualTo(New RectangleF(5, 5, 10, 20)))
        Assert.That(A.Power, Iz.EqualTo({300, 800}))
        Assert.That(Field(F, "txtHeight").Text, Iz.EqualTo("20"))
        Assert.That(F.tsbViewGCode.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub SetPowerSpeedScalesPowerAndSetsFeedPerMove()
        Dim L As List(Of String) = F.Set_P_S(New List(Of String) From {"G0 X0 Y0", "F100", "G1 X10 S1000", "G1 X20 S500", "G1 X30 S0"}, 500, 800)
        Assert.That(L, Iz.EqualTo({"F3000", "G0 X0 Y0", "F800", "G1 X10  S500", "G1 X20  S250", "G1 X30 S0"}))
    End Sub

    <Test>
    Public Sub SetOffsetMovesOnlyCoordinates()
        Dim L As List(Of String) = F.Set_Offset(New List(Of String) From {"G1 X10.5 Y2 S7", "g0 y1", "M5"}, 5, 3)
        Assert.That(L, Iz.EqualTo({"G1 X15.5 Y5 S7 ", "G0 Y4 ", "M5 "}))
    End Sub

    <Test>
    Public Sub ExtractAndCreateLineWithAndWithoutEachWord()
        Dim P As GCPoint = Run(F, "gcExtract", "G1 X1.5 Y2 Z3 S300 F1200")
        Assert.That({P.X, P.Y, P.Z, P.S, P.F, P.GMode}, Iz.EqualTo({1.5, 2, 3, 300, 1200, 1}))
        P = Run(F, "gcExtract", "G0 X3")
        Assert.That({P.X, P.Y, P.S, P.F, P.GMode}, Iz.EqualTo({3, -1, -1, -1, 0}))
        P = Run(F, "gcExtract", "(start h)")
        Assert.That({P.X, P.S, P.GMode}, Iz.EqualTo({-1, -1, -1}))
        P = Run(F, "gcExtract", "M4 S200")
        Assert.That({P.X, P.S}, Iz.EqualTo({-1, 200}))
        P.X = 1.5
        P.Y = -1
        P.S = 10
        Assert.That(Run(F, "CreateLine", P), Iz.EqualTo(" X1.50 S10"))
        P.S = -1
        P.Y = 0
        Assert.That(Run(F, "CreateLine", P), Iz.EqualTo(" X1.50 Y0.00"))
    End Sub

End Class
