''' <summary>
''' Drives the main form's picture panel with a small test picture and checks what it shows after
''' each action. Open saves a 20 x 10 picture to the program folder and loads it before every test.
''' Tests then move sliders, click toolbar buttons or run private handlers by name, and read back
''' the shown bitmap, the size and coordinate boxes, and the settings held in ApplConst. Several
''' tests set a changed mode back before they end.
''' </summary>
<TestFixture>
Public Class ImageWindowTests
    Inherits ProgramFixture

    ''' <summary>A 20 x 10 picture: black, with a red pixel at 1,1 and a white column at x = 19.</summary>
    Public Shared Function Picture() As String
        ' A new Bitmap starts transparent; clearing it to black makes every pixel opaque before
        ' the red pixel and the white column are drawn.
        Dim B As New Bitmap(20, 10)
        Using G As Graphics = Graphics.FromImage(B)
            G.Clear(Color.Black)
        End Using
        B.SetPixel(1, 1, Color.Red)
        For Y As Integer = 0 To 9
            B.SetPixel(19, Y, Color.White)
        Next
        ' LoadFile takes a path, so the picture is saved first; each call writes over the same
        ' file.
        Dim Path As String = IO.Path.Combine(Program.Dir, "picture.png")
        B.Save(Path, Imaging.ImageFormat.Png)
        Return Path
    End Function

    <SetUp>
    Public Sub Open()
        F.LoadFile(Picture())
        Pump()
    End Sub

    ''' <summary>A control that the form keeps private.</summary>
    Private Function C(Name As String) As Object
        Return Field(F, Name)
    End Function

    Private Function Shown() As Bitmap
        Return CType(F.picImage.Image, Bitmap)
    End Function

    ''' <summary>Moves a slider as a user does: its value, then its Scroll event.</summary>
    Private Sub Slide(Name As String, Value As Integer)
        ' C returns Object, so Value is set by late binding. Setting Value alone does not raise
        ' Scroll, which is why OnScroll is run next.
        C(Name).Value = Value
        Run(C(Name), "OnScroll", EventArgs.Empty)
    End Sub

    <Test>
    Public Sub LoadShowsPictureGreyscaledWithItsSizeInMm()
        ' The red pixel is expected as grey 76 on each channel, which matches 255 × 0.299, the
        ' common luma weight for red; Within(1) allows for rounding.
        Assert.That(Shown().Size, Iz.EqualTo(New Size(20, 10)))
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(76).Within(1))
        Assert.That(Shown().GetPixel(1, 1).G, Iz.EqualTo(76).Within(1))
        ' 20 x 10 pixels read as 2 x 1 mm, so loading uses 0.1 mm a pixel.
        Assert.That(C("txtWidth").Text, Iz.EqualTo("2"))
        Assert.That(C("txtHeight").Text, Iz.EqualTo("1"))
        Assert.That(F.lblFileType.Text, Iz.EqualTo("PNG"))
        Assert.That(F.tsbGenerate.Enabled, Iz.True)
        Assert.That(C("cbDirthering").SelectedIndex, Iz.EqualTo(1))
    End Sub

    <Test>
    Public Sub ColorMap8KeepsColour()
        ' GreyMode is read while loading, so it is set before LoadFile and put back right after;
        ' the picture already shown keeps its colour.
        ApplConst.GreyMode = ApplConst.GreyType.ColorMap8
        F.LoadFile(Picture())
        ApplConst.GreyMode = ApplConst.GreyType.Grey256
        Assert.That(Shown().GetPixel(1, 1).ToArgb, Iz.EqualTo(Color.Red.ToArgb))
    End Sub

    <Test>
    Public Sub ZoomSwitchesBetweenFitAndActualSize()
        Assert.That(F.picImage.SizeMode, Iz.EqualTo(PictureBoxSizeMode.Zoom))
        ' AutoSize makes the box take the bitmap's own 20 x 10 size; the second click returns to
        ' fit and sets AutoZoom again.
        Click(F.tsbZoom)
        Assert.That(F.picImage.SizeMode, Iz.EqualTo(PictureBoxSizeMode.AutoSize))
        Assert.That(F.picImage.Size, Iz.EqualTo(New Size(20, 10)))
        Click(F.tsbZoom)
        Assert.That(ApplConst.AutoZoom, Iz.True)
    End Sub

    <Test>
    Public Sub RotateAndFlipTurnThePictureAndShowTheirState()
        ' Turning right swaps the sides, from 20 x 10 to 10 x 20, and the width box drops to 1 mm.
        Click(F.tsbRotRight)
        Assert.That(Shown().Size, Iz.EqualTo(New Size(10, 20)))
        ' Rotated right, the white right column becomes the bottom row.
        Assert.That(Shown().GetPixel(5, 19).R, Iz.EqualTo(255))
        Assert.That(C("txtWidth").Text, Iz.EqualTo("1"))
        ' A right turn is reported as 270.
        Assert.That(F.tslModInfo.Text, Does.StartWith("Rot 270"))
        ' Left undoes the right turn, so the flips act on the upright picture; the horizontal flip
        ' moves the white column from x = 19 to x = 0.
        Click(F.tsbRotLeft)
        Click(F.tsbFlipHor)
        Assert.That(Shown().GetPixel(0, 5).R, Iz.EqualTo(255))
        Click(F.tsbFlipVert)
        ' With both flips on, the status reads Flip 3.
        Assert.That(F.tslModInfo.Text, Does.Contain("Flip 3"))
        ' Reload drops every turn and flip, so the column is back at x = 19 and the status says
        ' None.
        Click(F.tsbReload)
        Assert.That(Shown().GetPixel(19, 5).R, Iz.EqualTo(255))
        Assert.That(F.tslModInfo.Text, Does.Contain("None"))
    End Sub

    <Test>
    Public Sub InvertThresholdContourAndDither()
        Click(F.tsbInvert)
        Assert.That(Shown().GetPixel(0, 0).R, Iz.EqualTo(255))
        ' Max speed gets a marked value first, so the threshold handler can be seen to leave it
        ' alone.
        F.nudMaxSpeed.Value = 1234
        F.txtSoglia.Text = "100"
        Run(F, "txtSoglia_Leave", F.txtSoglia, EventArgs.Empty)
        Assert.That(F.tbSoglia.Value, Iz.EqualTo(100))
        Assert.That(F.nudMaxSpeed.Value, Iz.EqualTo(1234), "leaving the threshold keeps Max speed")
        ' At threshold 100, grey 76 goes black and the white column (255) stays white, so values
        ' above the threshold end up white.
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(0))
        Assert.That(Shown().GetPixel(19, 1).R, Iz.EqualTo(255))
        ' The slider does what the box does: the red pixel (grey 76) goes white at 70.
        Slide("tbSoglia", 70)
        Assert.That(F.txtSoglia.Text, Iz.EqualTo("70"))
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(255))
        ' Dithering entry 2 must leave row 3 with only pure black or pure white pixels.
        C("cbDirthering").SelectedIndex = 2
        Pump()
        For X As Integer = 0 To 19
            Assert.That({0, 255}, Has.Member(CInt(Shown().GetPixel(X, 3).R)))
        Next
        ' A narrow 24-bit picture: three bytes a pixel, each row padded to whole words.
        Dim Narrow As New Bitmap(5, 2, Imaging.PixelFormat.Format24bppRgb)
        Narrow.SetPixel(0, 1, Color.White)
        ' Discretize(50) must keep each black and white pixel. A row is 5 × 3 = 15 bytes plus one
        ' padding byte, and reading that byte as a pixel would shift the white one out of place.
        Dim A As New ImgArray(Narrow)
        A.Discretize(50)
        Narrow = A.Release()
        For Y As Integer = 0 To 1
            For X As Integer = 0 To 4
                Assert.That(Narrow.GetPixel(X, Y).ToArgb, Iz.EqualTo(If(X = 0 And Y = 1, Color.White, Color.Black).ToArgb), X & ", " & Y)
            Next
        Next
        ' A 32-bit pixel reads and writes as its own colour.
        A = New ImgArray(New Bitmap(2, 1))
        ' Bitmap(2, 1) has the default 32-bit ARGB format; the colour must come back unchanged
        ' through the indexer and through Release.
        A(0, 0) = Color.FromArgb(255, 10, 20, 30)
        Assert.That(A(0, 0), Iz.EqualTo(Color.FromArgb(255, 10, 20, 30)))
        Assert.That(A.Release().GetPixel(0, 0), Iz.EqualTo(Color.FromArgb(255, 10, 20, 30)))
    End Sub

    <Test>
    Public Sub DitherSpreadsTheErrorToTheNearestPaletteColours()
        ' A flat 50% grey dithered to black and white comes out about half white.
        Dim Grey As New Bitmap(10, 10)
        Using G As Graphics = Graphics.FromImage(Grey)
            G.Clear(Color.FromArgb(128, 128, 128))
        End Using
        ' Grey 128 is almost midway between black and white, so error diffusion should make about
        ' half of the 100 pixels white; 45 to 55 allows for rounding of the spread error.
        Dim D As Bitmap = FloydSteinbergDither.Process(Grey, {Color.Black, Color.White})
        Dim White As Integer = 0
        For Y As Integer = 0 To 9
            For X As Integer = 0 To 9
                If D.GetPixel(X, Y).R = 255 Then White += 1 Else Assert.That(D.GetPixel(X, Y).R, Iz.EqualTo(0))
            Next
        Next
        Assert.That(White, Iz.InRange(45, 55))
    End Sub

    <Test>
    Public Sub WidthWithRatioLockedSetsHeight()
        ' With the ratio locked at 20:10, a width of 8 mm gives a height of 4.
        C("txtWidth").Text = "8"
        Run(F, "txtWidth_Leave", C("txtWidth"), EventArgs.Empty)
        Assert.That(C("txtHeight").Text, Iz.EqualTo("4"))
        Assert.That(ApplConst.ImgWidth, Iz.EqualTo(8))
        ' Unlocked, a new height leaves the width alone. Locking again takes the ratio from the
        ' boxes: 8 / 7 ≈ 1.143.
        C("cbLockRatio").Checked = False
        C("txtHeight").Text = "7"
        Run(F, "txtHeight_Leave", C("txtHeight"), EventArgs.Empty)
        Assert.That(C("txtWidth").Text, Iz.EqualTo("8"))
        Assert.That(ApplConst.ImgHeight, Iz.EqualTo(7))
        C("cbLockRatio").Checked = True
        Assert.That(Field(F, "Ratio"), Iz.EqualTo(8 / 7).Within(0.001))
        ' The resolution box accepts "0,2" with a comma, and the setting reads 0.2.
        C("txtRes").Text = "0,2"
        Run(F, "txtRes_Leave", C("txtRes"), EventArgs.Empty)
        Assert.That(ApplConst.Resolution, Iz.EqualTo(0.2F))
    End Sub

    <Test>
    Public Sub OriginBaseAndOffset()
        ' With base 5 the origin box shows one more than OriginX: 0 reads "1", and typing 11
        ' stores 10, which is shown as "(10)" beside it.
        F.rbOr5.Checked = True
        Assert.That(ApplConst.OriginBase, Iz.EqualTo(5))
        Assert.That(C("txtOriginX").Text, Iz.EqualTo("1"))
        C("txtOriginX").Text = "11"
        C("txtOriginY").Text = "20"
        Run(F, "txtOrigin_Leave", C("txtOriginX"), EventArgs.Empty)
        Assert.That(ApplConst.OriginX, Iz.EqualTo(10))
        Assert.That(C("lblOriginX0").Text, Iz.EqualTo("(10)"))
        ' The base goes back to 1 before the test ends.
        F.rbOr1.Checked = True
    End Sub

    <Test>
    Public Sub GammaBrightnessAndContrastAdjustThePictureAndShowTheirValues()
        ' Before is grey 76 for the red pixel; brightness 50 should add about 50, giving 126.
        Dim Before As Integer = Shown().GetPixel(1, 1).R
        Slide("tBarBrightness", 50)
        Assert.That(C("lblBrightness").Text, Iz.EqualTo("50"))
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(Before + 50).Within(2))
        Slide("tBarContrast", 100)
        Assert.That(C("lblContrast").Text, Iz.EqualTo("100"))
        ' Contrast 100 pushes values away from the middle: 0 stays 0, and 76, which is below the
        ' middle, gets darker.
        Assert.That(Shown().GetPixel(0, 0).R, Iz.EqualTo(0), "black stays black at a high contrast")
        Assert.That(Shown().GetPixel(1, 1).R, Iz.LessThan(Before), "a grey below the middle darkens")
        Slide("tBarContrast", 0)
        Slide("tBarBrightness", 0)
        ' Contrast and brightness are back at 0, so only gamma acts. Slider 200 reads as gamma 2,
        ' and 255 × √(76/255) ≈ 139.
        Slide("tBarGamma", 200)
        Assert.That(C("lblGamma").Text, Iz.EqualTo("2"))
        Assert.That(Shown().GetPixel(1, 1).R, Iz.Not.EqualTo(Before).Within(5))
        Assert.That(Shown().GetPixel(19, 1).R, Iz.EqualTo(255))
        ' The threshold and the dithering start from the picture that the sliders set: the red
        ' pixel's grey 76 is 139 at gamma 2, lighter than 127.
        F.txtSoglia.Text = "127"
        Run(F, "txtSoglia_Leave", F.txtSoglia, EventArgs.Empty)
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(255))
        ' Switching to dithering still starts from the gamma picture, so the pixel stays white.
        C("cbDirthering").SelectedIndex = 2
        Assert.That(Shown().GetPixel(1, 1).R, Iz.EqualTo(255))
        ' Each slider must fit inside the gbImg group so that a user can reach it.
        For Each Name As String In {"tBarGamma", "tBarBrightness", "tBarContrast"}
            Assert.That(C(Name).Bottom, Iz.LessThanOrEqualTo(C("gbImg").Height), Name & " shows")
        Next
    End Sub

    <Test>
    Public Sub ContourLeavesTheOutlineOfADisc()
        ' A black disc on white covering pixels 1 to 10: (5, 5) is inside it, while (5, 1) and (1,
        ' 5) lie on its edge.
        Dim B As New Bitmap(11, 11)
        Using G As Graphics = Graphics.FromImage(B)
            G.Clear(Color.White)
            G.FillEllipse(Brushes.Black, 1, 1, 9, 9)
        End Using
        Dim Path As String = IO.Path.Combine(Program.Dir, "disc.png")
        B.Save(Path, Imaging.ImageFormat.Png)
        F.LoadFile(Path)
        ' The threshold runs with the box's current value before Contour.
        Run(F, "txtSoglia_Leave", F.txtSoglia, EventArgs.Empty)
        Click(F.tsbContour)
        Assert.That(Shown().GetPixel(5, 5).R, Iz.EqualTo(255), "the inside goes")
        Assert.That(Shown().GetPixel(5, 1).R, Iz.LessThan(128), "the outline stays")
        Assert.That(Shown().GetPixel(1, 5).R, Iz.LessThan(128), "the outline stays")
    End Sub

    <Test>
    Public Sub ZoomShowsCheckedWhileOnAndEnabled()
        ' The button shows checked only while it is enabled, whatever AutoZoom holds.
        F.tsbZoom.Enabled = False
        Assert.That(F.tsbZoom.Checked, Iz.False)
        F.tsbZoom.Enabled = True
        Assert.That(F.tsbZoom.Checked, Iz.EqualTo(ApplConst.AutoZoom))
        Assert.That(F.tsbZoom.Checked, Iz.True)
    End Sub

    <Test>
    Public Sub AFileThatIsNoPictureIsReportedAndThePictureStays()
        Dim Path As String = IO.Path.Combine(Program.Dir, "text.png")
        ' A file named .png that holds text, so loading it must fail.
        IO.File.WriteAllText(Path, "no picture")
        Dim Reported As Boolean = False
        ' The dialog matched by "Error" is caught and closed so the test does not wait on it; the
        ' picture loaded by Open must stay 20 x 10.
        OnDialog(Of Form)(Sub(M)
                              Reported = True
                              M.Close()
                          End Sub, "Error")
        F.LoadFile(Path)
        Assert.That(Reported, Iz.True)
        Assert.That(ApplConst.LoadedImage.Size, Iz.EqualTo(New Size(20, 10)))
        Assert.That(Shown().Size, Iz.EqualTo(New Size(20, 10)))
    End Sub

    <Test>
    Public Sub PictureClickKeepsThePointInTheCodesMm()
        ' At actual size a click lands on the pixel it names. X counts from the left and Y from
        ' the bottom at 0.1 mm a pixel, so (4, 2) gives X 0.4 and Y (10 − 2) × 0.1 = 0.8.
        Click(F.tsbZoom)
        Run(F, "picImage_MouseDown", F.picImage, New MouseEventArgs(MouseButtons.Left, 1, 4, 2, 0))
        Assert.That(F.txtCoord.Text, Iz.EqualTo("X 0.4 Y 0.8"))
        ' Set 8 mm wide with an origin at 3, 1, the right edge is at X 11.
        C("txtWidth").Text = "8"
        Run(F, "txtWidth_Leave", C("txtWidth"), EventArgs.Empty)
        ApplConst.OriginX = 3
        ApplConst.OriginY = 1
        ' Now each pixel is 0.4 mm: (20, 10) gives X 20 × 0.4 + 3 = 11 and Y 0 × 0.4 + 1 = 1.
        Run(F, "picImage_MouseDown", F.picImage, New MouseEventArgs(MouseButtons.Left, 1, 20, 10, 0))
        Assert.That(F.txtCoord.Text, Iz.EqualTo("X 11.0 Y 1.0"))
        ' The mark stays where the click was.
        Run(F, "picImage_MouseDown", F.picImage, New MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0))
        ' (10, 5) gives X 10 × 0.4 + 3 = 7 and Y (10 − 5) × 0.4 + 1 = 3. DrawToBitmap then
        ' captures what the box paints, mark included.
        Assert.That(F.txtCoord.Text, Iz.EqualTo("X 7.0 Y 3.0"))
        Dim Mark As New Bitmap(F.picImage.Width, F.picImage.Height)
        F.picImage.DrawToBitmap(Mark, New Rectangle(Point.Empty, Mark.Size))
        Assert.That(Mark.GetPixel(10, 5).ToArgb, Iz.EqualTo(Color.Red.ToArgb))
    End Sub

    <Test>
    Public Sub ScanModesEnableTheirButtons()
        ' Silhouette selects the JARVIS_March trace, checks its own button and clears BiDir.
        Click(F.tsbSilhouette)
        Assert.That(ApplConst.TraceMode, Iz.EqualTo(ApplConst.TraceType.JARVIS_March))
        Assert.That(F.tsbSilhouette.Checked, Iz.True)
        Assert.That(F.tsbBiDir.Checked, Iz.False)
        Click(F.tsbEdge)
        ' In edge mode, neither horizontal scanning nor dot mode is available.
        Assert.That(F.tsbScanHor.Enabled Or F.tsbDotMode.Enabled, Iz.False)
        Click(F.tsbMonoDir)
        Assert.That(F.tsbMonoDir.Checked And Not F.tsbBiDir.Checked, Iz.True)
        Assert.That(F.tsbScanDiag.Enabled, Iz.False)
        ' Dot mode turns diagonal scanning back on and disables the border button; the second
        ' click leaves dot mode.
        Click(F.tsbDotMode)
        Assert.That(F.tsbScanDiag.Enabled And F.tsbDotMode.Checked, Iz.True)
        Assert.That(F.tsbAddBorder.Enabled, Iz.False)
        Click(F.tsbDotMode)
        Click(F.tsbScanVert)
        ' A vertical scan is a single pattern and allows no border; a horizontal scan lets the
        ' border be added, which sets WhiteBorder.
        Assert.That(ApplConst.PatternMode, Iz.EqualTo(ApplConst.PatternType.Single))
        Assert.That(F.tsbAddBorder.Enabled, Iz.False)
        Click(F.tsbScanHor)
        Click(F.tsbAddBorder)
        Assert.That(ApplConst.WhiteBorder And F.tsbAddBorder.Checked, Iz.True)
        ' The border is turned off and bidirectional scanning is restored before the test ends.
        Click(F.tsbAddBorder)
        Click(F.tsbBiDir)
    End Sub

End Class
