<TestFixture>
Public Class GCodeTests
    Inherits ProgramFixture

    Public Sub New()
        MyBase.New("Resolution=1")
    End Sub

    ''' <summary>4 x 2 pixels: the top row black; the bottom row white, grey, grey, white.</summary>
    Private Shared Function Greys() As String
        Dim B As New Bitmap(4, 2)
        Dim Grey As Color = Color.FromArgb(128, 128, 128)
        For X As Integer = 0 To 3
            B.SetPixel(X, 0, Color.Black)
            B.SetPixel(X, 1, If(X = 1 Or X = 2, Grey, Color.White))
        Next
        Dim Path As String = IO.Path.Combine(Program.Dir, "greys.png")
        B.Save(Path, Imaging.ImageFormat.Png)
        Return Path
    End Function

    Private Function Code() As List(Of String)
        Return CType(Field(F, "GCode"), List(Of String)).Select(Function(L) L.Trim).ToList
    End Function

    ''' <summary>
    ''' 12 x 10 pixels, white with a black L: a bar down columns 2-3 (rows 2-7) and a foot along rows
    ''' 6-7 (columns 2-9).
    ''' </summary>
    Private Shared Function Ell() As String
        Dim B As New Bitmap(12, 10)
        Using G As Graphics = Graphics.FromImage(B)
            G.Clear(Color.White)
            G.FillRectangle(Brushes.Black, 2, 2, 2, 6)
            G.FillRectangle(Brushes.Black, 2, 6, 8, 2)
        End Using
        Dim Path As String = IO.Path.Combine(Program.Dir, "ell.png")
        B.Save(Path, Imaging.ImageFormat.Png)
        Return Path
    End Function

    ''' <summary>
    ''' The pixels (row from the top, column) that the code burns, at full power: the rows of the
    ''' raster spread over the 10 mm height, or the dots crossed corner to corner by diagonals.
    ''' </summary>
    Private Function Burnt(Diagonal As Boolean) As Boolean(,)
        Dim Map(9, 11) As Boolean
        Dim X, Y As Double
        For Each L As String In Code()
            Dim NX As Double = X, NY As Double = Y
            Dim P As GCPoint = Run(F, "gcExtract", L)
            If P.X >= 0 Then NX = P.X
            If P.Y >= 0 Then NY = P.Y
            If L.StartsWith("G1") AndAlso P.S > 0 Then
                Assert.That(P.S, Iz.EqualTo(1000), L)
                For T As Integer = 0 To CInt(Math.Abs(NX - X)) - 1
                    Dim MX As Double = Math.Min(X, NX) + T + 0.5, MY As Double = If(Diagonal, Math.Min(Y, NY) + T + 0.5, Y * 9 / 10)
                    Map(9 - CInt(Math.Floor(MY + If(Diagonal, 0, 0.5))), CInt(Math.Floor(MX))) = True
                Next
            End If
            X = NX
            Y = NY
        Next
        Return Map
    End Function

    Private Shared Function Rows(Map(,) As Boolean) As String()
        Dim R(9) As String
        For Row As Integer = 0 To 9
            For Col As Integer = 0 To 11
                R(Row) &= If(Map(Row, Col), "#", ".")
            Next
        Next
        Return R
    End Function

    Private Shared ReadOnly Dark() As String = {"............", "............", "..##........", "..##........", "..##........", "..##........", "..########..", "..########..", "............", "............"}

    <Test>
    Public Sub PictureGivesARasterWithPowerPerGreyMergedIntoRunsAndKeepsItsSize()
        F.LoadFile(Greys())
        Click(F.tsbMonoDir)
        Click(F.tsbGenerate)
        Click(F.tsbGenerate)
        Assert.That({Field(F, "txtWidth").Text, Field(F, "txtHeight").Text}, Iz.EqualTo({"4", "2"}), "generating again keeps the size")
        Dim L As List(Of String) = Code()
        Assert.That(L.Take(3), Iz.EqualTo({"G21", "G90", "M4 S0"}))
        Assert.That(L, Has.Member("(<RASTER> MODE OPTIMIZED)"))
        Assert.That(L.Where(Function(X) X.StartsWith("(START H")).Count, Iz.EqualTo(2))
        ' The bottom row, from the origin: white, two greys at 502, white.
        Dim Bottom As Integer = L.IndexOf("G0 X0 Y0 S0")
        Assert.That(L.Skip(Bottom + 1).Take(4).ToArray, Iz.EqualTo({"G1 X1 S0", "G1 X2 S502", "G1 X3 S502", "G1 X4 S0"}))
        ' The top row, at the top of the size set: the black dots burn as one run over the whole width.
        Dim Top As Integer = L.IndexOf("G0 X0 Y2 S0")
        Assert.That(L.Skip(Top + 1).Take(3).ToArray, Iz.EqualTo({"G1 X1 S1000", "G1 X4 S1000", "(END H)"}))
        Assert.That(L.Last, Iz.EqualTo("G0 X0 Y0"))
        Assert.That(F.tsbSaveGCode.Enabled And F.tsbViewGCode.Enabled And F.tsbCornice.Enabled, Iz.True)
        Assert.That(F.tsbSend.Enabled, Iz.False)
        ' A picture one row high: its code is 0 high, and generating again gives the same code.
        Dim Path As String = IO.Path.Combine(Program.Dir, "row.png")
        Dim Row As New Bitmap(4, 1)
        Row.Save(Path, Imaging.ImageFormat.Png)
        F.LoadFile(Path)
        Click(F.tsbGenerate)
        L = Code()
        Click(F.tsbGenerate)
        Click(F.tsbGenerate)
        Assert.That(Code(), Iz.EqualTo(L))
    End Sub

    <Test>
    Public Sub BothDirectionsAndDotModeKeepEveryDot()
        F.LoadFile(Greys())
        Click(F.tsbBiDir)
        Click(F.tsbGenerate)
        ' The second row runs back from X4 and burns the whole width.
        Dim L As List(Of String) = Code()
        Dim Top As Integer = L.IndexOf("G0 X4 Y2 S0")
        Assert.That(L.Skip(Top + 1).Take(3).ToArray, Iz.EqualTo({"G1 X3 S1000", "G1 X0 S1000", "(END H)"}))
        Click(F.tsbDotMode)
        Click(F.tsbGenerate)
        L = Code()
        Click(F.tsbDotMode)
        ' Without Dot2Line, a dot at each step.
        Top = L.IndexOf("G0 X4 Y2 S0")
        Assert.That(L.Skip(Top + 1).Take(4).ToArray, Iz.EqualTo({"G1 X3 S1000", "G1 X2 S1000", "G1 X1 S1000", "G1 X0 S1000"}))
    End Sub

    <Test>
    Public Sub SilhouetteBurnsTheRegionInsideTheOutlineOfTheDarkPixels()
        F.LoadFile(Ell())
        Click(F.tsbSilhouette)
        Click(F.tsbGenerate)
        Dim Map(,) As Boolean = Burnt(False)
        Click(F.tsbBiDir)
        ' The L's outline cuts across its inner corner, from the bar's top right to the foot's end.
        Assert.That(Rows(Map), Iz.EqualTo({"............", "............", "..##........", "..###.......", "..#####.....", "..######....", "..########..", "..########..", "............", "............"}))
    End Sub

    <Test>
    Public Sub EdgeBurnsTheOutlineOfTheDarkPixels()
        F.LoadFile(Ell())
        Click(F.tsbEdge)
        Click(F.tsbGenerate)
        Dim Map(,) As Boolean = Burnt(False)
        Click(F.tsbBiDir)
        Click(F.tsbGenerate)
        Assert.That(Rows(Map), Iz.Not.EqualTo(Rows(Burnt(False))), "Edge differs from the plain raster")
        For Row As Integer = 0 To 9
            For Col As Integer = 0 To 11
                ' A pixel is by the L's edge when the L holds some but not all of the 5 x 5 block
                ' round it (the smoothing moves an edge by up to a pixel).
                Dim Inside As Integer = 0
                For R As Integer = Row - 2 To Row + 2
                    For C As Integer = Col - 2 To Col + 2
                        If R >= 0 AndAlso R <= 9 AndAlso C >= 0 AndAlso C <= 11 AndAlso Dark(R)(C) = "#"c Then Inside += 1
                    Next
                Next
                If Map(Row, Col) Then Assert.That(Inside, Iz.InRange(1, 24), "burnt off the edge at " & Row & ", " & Col)
            Next
        Next
        ' Each side of the L has its edge burnt.
        Assert.That(Map(3, 1) Or Map(3, 2), Iz.True)

        Assert.That(Map(3, 3) Or Map(3, 4), Iz.True)
        Assert.That(Map(5, 6) Or Map(6, 6), Iz.True)
        Assert.That(Map(7, 6) Or Map(8, 6), Iz.True)
    End Sub

    <Test>
    Public Sub DiagonalDotsCrossThePictureAt45Degrees()
        F.LoadFile(Ell())
        Click(F.tsbDotMode)
        Click(F.tsbScanDiag)
        Click(F.tsbGenerate)
        Dim X As Single = 0, Y As Single = 0
        For Each L As String In Code()
            Dim P As GCPoint = Run(F, "gcExtract", L)
            If L.StartsWith("G1") Then Assert.That(Math.Abs(P.X - X), Iz.EqualTo(Math.Abs(P.Y - Y)).And.EqualTo(1), L)
            If P.X >= 0 Then X = P.X
            If P.Y >= 0 Then Y = P.Y
        Next
        Assert.That(Rows(Burnt(True)), Iz.EqualTo(Dark))
        Click(F.tsbScanHor)
        Click(F.tsbDotMode)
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
        ' The first row stands at the origin, its move at full speed and its dots at the feed set.
        Dim First As Integer = Array.IndexOf(L, "G0 X10 Y20 S0")
        Assert.That(L.Skip(First - 1).Take(4).ToArray, Iz.EqualTo({"F3000", "G0 X10 Y20 S0", "F800", "G1 X11 S0"}))
        ' Set_P_S leaves two spaces before the S it writes.
        Assert.That(L, Has.Member("G1 X12  S251"))
        Assert.That(L, Has.Member("G0 X10 Y22 S0"))
        Assert.That(L, Has.Member("G1 X14  S500"))
        Assert.That(L, Has.No.Member("G1 X1 S1000"))
        Assert.That(FindDrawArea(New List(Of String)(L)).Area, Iz.EqualTo(New RectangleF(10, 20, 4, 2)), "the frame runs round the picture")
        ' A negative coordinate takes the offset as a whole number.
        Assert.That(F.Set_Offset(New List(Of String) From {"G1 X-5 Y-3"}, 2, 1), Iz.EqualTo({"G1 X-3 Y-2 "}))
        F.LoadGCode(Path)
        Assert.That(Code(), Iz.EqualTo(L.Where(Function(X) X <> "").ToList))
        Assert.That(Field(F, "txtWidth").Text, Iz.EqualTo("4"))
        Assert.That(Field(F, "txtHeight").Text, Iz.EqualTo("2"))
    End Sub

    <Test>
    Public Sub ViewDrawsTheCodeAndViewRasterShowsThePicture()
        F.LoadFile(Greys())
        ApplConst.OriginX = -5
        ApplConst.OriginY = -7
        Click(F.tsbGenerate)
        ' With an origin that makes the code negative, the window's picture and the view show the
        ' code as without one.
        Assert.That(CType(F.picImage.Image, Bitmap).GetPixel(2, 0).ToArgb, Iz.EqualTo(Color.Blue.ToArgb))
        Click(F.tsbViewGCode)
        Dim V As frmView = Application.OpenForms.OfType(Of frmView).Single
        Dim B As Bitmap = CType(V.picView.Image, Bitmap)
        ' The top row burns at full power: pure blue.
        Assert.That(B.GetPixel(2, 0).ToArgb, Iz.EqualTo(Color.FromArgb(255, 0, 0, 255).ToArgb))
        ' Its bottom row holds the code's Y 0 and its right column X 4.
        Assert.That(B.Size, Iz.EqualTo(New Size(5, 3)))
        Assert.That(B.GetPixel(4, 2).A, Iz.GreaterThan(0))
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
        ' The sliders fill their boxes: a share of the highest power, and of the slow speeds' 2000.
        F.tbPower.Value = 40
        Run(F.tbPower, "OnScroll", EventArgs.Empty)
        F.tbSpeed.Value = 25
        Run(F.tbSpeed, "OnScroll", EventArgs.Empty)
        Assert.That({F.txtPowerPerc.Text, F.txtPowerAbs.Text, F.txtSpeedPerc.Text, F.txtSpeedAbs.Text}, Iz.EqualTo({"40", "400", "25", "500"}))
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
        ' View Raster shows the picture drawn from the code.
        Dim Drawn As Image = F.picImage.Image
        Click(F.tsbViewRaster)
        Assert.That(F.picImage.Image, Iz.SameAs(Drawn))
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
