Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

    ''' <summary>True for a scan in both directions (tsbBiDir), False for one direction (tsbMonoDir).</summary>
    Private BiDir As Boolean = True

#Region "Form"
    Private Sub frmImage_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtWidth.Text = Normalize(ImgWidth.ToString)
        txtHeight.Text = Normalize(ImgHeight.ToString)
        txtRes.Text = Normalize(Resolution.ToString)
        txtSoglia.Text = tbSoglia.Value.ToString
        nudMaxSpeed.Value = Math.Max(nudMaxSpeed.Minimum, Math.Min(nudMaxSpeed.Maximum, ApplConst.MaxSpeed))
        chkOverride_CheckedChanged(chkOverride, EventArgs.Empty)
        For Each C As Control In GroupBox1.Controls
            If TypeOf C Is RadioButton AndAlso CStr(C.Tag) = OriginBase.ToString Then CType(C, RadioButton).Checked = True
        Next
        SetOrigin(-1)
        ClearImage()
        SetValidTSButtons()
        InvalidateGCode()
        UpdateModInfo()
        tsbGenerate.Enabled = False
        ApplConst.AutoZoom = False
        tsbZoom_Click(tsbZoom, EventArgs.Empty)
        tmrLocked.Start()
    End Sub
#End Region

#Region "Load and show"
    Private Sub tsbLoad_Click(sender As Object, e As EventArgs) Handles tsbLoad.Click
        Using Dlg As New OpenFileDialog
            Dlg.Filter = "Images and drawings|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.dxf|DXF|*.dxf|All|*.*"
            If Dlg.ShowDialog() = DialogResult.OK Then LoadFile(Dlg.FileName)
        End Using
    End Sub

    ''' <summary>
    ''' Opens a picture into ApplConst.LoadedImage, or a .dxf drawing through ReadDXFFile. A file that
    ''' is no picture is reported, and the program goes on with what it had.
    ''' </summary>
    Friend Sub LoadFile(FileName As String)
        Dim Kind As String = IO.Path.GetExtension(FileName).TrimStart("."c).ToUpper
        Dim Picture As Bitmap = Nothing
        If Kind <> "DXF" Then
            Try
                Using Img As Image = Image.FromFile(FileName)
                    Picture = New Bitmap(Img)
                End Using
            Catch ex As Exception
                MessageBox.Show("Error loading image: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
        End If
        ImgFileName = FileName
        lblFileType.Text = Kind
        DXFMode = Kind = "DXF"

        ' A drawing is traced through its geometry (NC2CL_NQE); a picture by a raster mode.
        If DXFMode Then
            ApplConst.TraceMode = TraceType.NC2CL_NQE
        ElseIf ApplConst.TraceMode = TraceType.NC2CL_NQE Then
            ApplConst.TraceMode = TraceType.D2T_NQE
        End If
        SetValidTSButtons()
        If DXFMode Then
            ApplConst.LoadedImage = Nothing
            ApplConst.adjustedImage = Nothing
            ReadDXFFile(FileName)
            ShowDXFSize()
        Else
            ApplConst.LoadedImage = Picture
            Ratio = ApplConst.LoadedImage.Width / ApplConst.LoadedImage.Height
            txtWidth.Text = Normalize(Math.Round(ApplConst.LoadedImage.Width * Resolution, 2).ToString)
            txtHeight.Text = Normalize(Math.Round(ApplConst.LoadedImage.Height * Resolution, 2).ToString)
            ResetImage()
            tsbGenerate.Enabled = True
        End If
        ' A new file starts unturned and unflipped.
        LastRot = Rotations.Rot0
        LastFlip = FlipMode.None
        CurrRot = Rotations.Rot0
        CurrFlip = FlipMode.None
        UpdateModInfo()
        SetOrigin(-1)
    End Sub

    ''' <summary>The drawing's size in mm, one drawing unit a mm.</summary>
    Private Sub ShowDXFSize()
        txtWidth.Text = Normalize(((DXF_Lib.MaxX - DXF_Lib.MinX) / DXF_Lib.Units).ToString)
        txtHeight.Text = Normalize(((DXF_Lib.MaxY - DXF_Lib.MinY) / DXF_Lib.Units).ToString)
        If DXF_Lib.MaxY > DXF_Lib.MinY Then Ratio = (DXF_Lib.MaxX - DXF_Lib.MinX) / (DXF_Lib.MaxY - DXF_Lib.MinY)
        DXF_Lib.DXF_Scale = 1
        DimRefresh()
    End Sub

    Private Sub tsbReload_Click(sender As Object, e As EventArgs) Handles tsbReload.Click
        If DXFMode Then
            ReadDXFFile(ImgFileName)
            ShowDXFSize()
            LastRot = Rotations.Rot0
            LastFlip = FlipMode.None
        End If
        ResetImage()
    End Sub

    ''' <summary>Switches between the picture fitted to its box and its actual size.</summary>
    Private Sub tsbZoom_Click(sender As Object, e As EventArgs) Handles tsbZoom.Click
        ApplConst.AutoZoom = Not ApplConst.AutoZoom
        tsbSetup_EnabledChanged(tsbZoom, EventArgs.Empty)
        Panel2.AutoScroll = Not ApplConst.AutoZoom
        picImage.Dock = If(ApplConst.AutoZoom, DockStyle.Fill, DockStyle.None)
        picImage.SizeMode = If(ApplConst.AutoZoom, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.AutoSize)
    End Sub
#End Region

#Region "Rotate and flip"
    ''' <summary>
    ''' A sweep A1 to A2 (radians) mirrored across the angle Across: from the mirrored end to the
    ''' mirrored start, over the same sweep, so that a whole ellipse stays whole.
    ''' </summary>
    Private Shared Sub Mirror(ByRef A1 As Single, ByRef A2 As Single, Across As Double)
        Dim Sweep As Double = A2 - A1
        If Sweep <= 0 Then Sweep += 2 * Math.PI
        Dim Start As Double = Across - A2
        If Start < 0 Then Start += 2 * Math.PI
        A1 = CSng(Start)
        A2 = CSng(Start + Sweep)
    End Sub

    ''' <summary>
    ''' A turned copy: under Mono a bitmap that was drawn on ignores a flip in place, while a copy
    ''' of its pixels takes it.
    ''' </summary>
    Private Shared Function Turned(Img As Bitmap, T As RotateFlipType) As Bitmap
        Turned = Img.Clone(New Rectangle(Point.Empty, Img.Size), Img.PixelFormat)
        Turned.RotateFlip(T)
    End Function

    Private Sub tsbRotate_Click(sender As Object, e As EventArgs) Handles tsbRotRight.Click, tsbRotLeft.Click
        ' Rotations count counter-clockwise: a turn to the right adds 270.
        Dim Turn As Integer = If(sender Is tsbRotRight, 270, 90)
        CurrRot = CType((CurrRot + Turn) Mod 360, Rotations)
        If DXFMode Then
            ModifyDXF(CurrRot, CurrFlip)
        ElseIf ApplConst.adjustedImage IsNot Nothing Then
            Dim T As RotateFlipType = If(sender Is tsbRotRight, RotateFlipType.Rotate90FlipNone, RotateFlipType.Rotate270FlipNone)
            ApplConst.originalImage = Turned(ApplConst.originalImage, T)
            ApplConst.adjustedImage = Turned(ApplConst.adjustedImage, T)
            userAdjust()
        End If
        If DXFMode OrElse ApplConst.adjustedImage IsNot Nothing Then
            ' A turn swaps the size set; a drawing keeps its scale.
            Ratio = 1 / Ratio
            Dim W As String = txtWidth.Text
            txtWidth.Text = txtHeight.Text
            txtHeight.Text = W
            DimRefresh()
            SetOrigin(-1)
            InvalidateGCode()
        End If
        UpdateModInfo()
    End Sub

    Private Sub tsbFlip_Click(sender As Object, e As EventArgs) Handles tsbFlipVert.Click, tsbFlipHor.Click
        Dim F As FlipMode = If(sender Is tsbFlipVert, FlipMode.Vert, FlipMode.Horiz)
        CurrFlip = CurrFlip Xor F
        If DXFMode Then
            ModifyDXF(CurrRot, CurrFlip)
        ElseIf ApplConst.adjustedImage IsNot Nothing Then
            Dim T As RotateFlipType = If(F = FlipMode.Vert, RotateFlipType.RotateNoneFlipY, RotateFlipType.RotateNoneFlipX)
            ApplConst.originalImage = Turned(ApplConst.originalImage, T)
            ApplConst.adjustedImage = Turned(ApplConst.adjustedImage, T)
            userAdjust()
            InvalidateGCode()
        End If
        UpdateModInfo()
    End Sub
#End Region

#Region "Adjustments"
    Private Sub ShowAdjusted(Img As Bitmap)
        ApplConst.adjustedImage = Img
        userAdjust()
        InvalidateGCode()
    End Sub

    Private Sub tsbInvert_Click(sender As Object, e As EventArgs) Handles tsbInvert.Click
        If ApplConst.adjustedImage IsNot Nothing Then ShowAdjusted(imgInvert(ApplConst.adjustedImage))
    End Sub

    Private Sub txtSoglia_Leave(sender As Object, e As EventArgs) Handles txtSoglia.Leave
        tbSoglia.Value = Math.Max(tbSoglia.Minimum, Math.Min(tbSoglia.Maximum, CInt(Val(txtSoglia.Text))))
        txtSoglia.Text = tbSoglia.Value.ToString
        If ApplConst.originalImage Is Nothing Then Exit Sub
        Dim A As New ImgArray(Adjusted())
        A.Discretize(CByte(tbSoglia.Value))
        ShowAdjusted(A.Release())
    End Sub

    ''' <summary>Moving the threshold slider does what leaving its box does.</summary>
    Private Sub tbSoglia_Scroll(sender As Object, e As EventArgs) Handles tbSoglia.Scroll
        txtSoglia.Text = tbSoglia.Value.ToString
        txtSoglia_Leave(sender, e)
    End Sub

    ''' <summary>The original with the gamma (in hundredths), brightness and contrast of the sliders.</summary>
    Private Function Adjusted() As Bitmap
        Return imgAdjust(ApplConst.originalImage, CSng(tBarGamma.Value / 100), tBarBrightness.Value, tBarContrast.Value)
    End Function

    ''' <summary>
    ''' The gamma, brightness and contrast sliders: the adjusted picture is built anew from the
    ''' original with all three, and each label shows its value.
    ''' </summary>
    Private Sub tBarAdjust_Scroll(sender As Object, e As EventArgs) Handles tBarGamma.Scroll, tBarBrightness.Scroll, tBarContrast.Scroll
        lblGamma.Text = (tBarGamma.Value / 100).ToString
        lblBrightness.Text = tBarBrightness.Value.ToString
        lblContrast.Text = tBarContrast.Value.ToString
        If ApplConst.originalImage Is Nothing Then Exit Sub
        ShowAdjusted(Adjusted())
    End Sub

    ''' <summary>
    ''' Contour keeps the outline: the black pixels that touch a lighter one than the threshold are
    ''' first moved off pure black, which ImgArray.Contour whitens.
    ''' </summary>
    Private Sub tsbContour_Click(sender As Object, e As EventArgs) Handles tsbContour.Click
        If ApplConst.adjustedImage Is Nothing Then Exit Sub
        Dim A As New ImgArray(New Bitmap(ApplConst.adjustedImage))
        For Row As Integer = 0 To ApplConst.adjustedImage.Height - 1
            For Col As Integer = 0 To ApplConst.adjustedImage.Width - 1
                If A.GreyVal(Row, Col) = ImgArray.ImgColor.Black Then
                    For Each Grey As Byte In A.GetMatrix(Row, Col)
                        If Grey > tbSoglia.Value Then
                            A.GreyVal(Row, Col) = 1
                            Exit For
                        End If
                    Next
                End If
            Next
        Next
        A.Contour()
        ShowAdjusted(A.Release())
    End Sub

    ''' <summary>
    ''' Dithers the picture that the sliders set: 0 to the eight colours, 1 is none, 2 to black and
    ''' white, 3 to four greys.
    ''' </summary>
    Private Sub cbDirthering_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDirthering.SelectedIndexChanged
        If ApplConst.originalImage Is Nothing Then Exit Sub
        Dim Img As Bitmap = Adjusted()
        Select Case cbDirthering.SelectedIndex
            Case 0
                ShowAdjusted(imgDirther(Img))
            Case 1
                ShowAdjusted(Img)
            Case 2
                ShowAdjusted(FloydSteinbergDither.Process(Img, New Color() {Color.Black, Color.White}))
            Case 3
                ShowAdjusted(FloydSteinbergDither.Process(Img, New Color() {Color.Black, Color.FromArgb(85, 85, 85), Color.FromArgb(170, 170, 170), Color.White}))
        End Select
    End Sub
#End Region

#Region "Size, resolution and origin"
    Private Sub txtWidth_Leave(sender As Object, e As EventArgs) Handles txtWidth.Leave
        widthChangedCheck()
    End Sub

    Private Sub txtHeight_Leave(sender As Object, e As EventArgs) Handles txtHeight.Leave
        heightChangedCheck()
    End Sub

    Private Sub txtRes_Leave(sender As Object, e As EventArgs) Handles txtRes.Leave
        resolutionChangedCheck()
    End Sub

    Private Sub txtDigit_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtWidth.KeyPress, txtHeight.KeyPress, txtRes.KeyPress
        e.Handled = Not checkDigitFloat(e.KeyChar)
    End Sub

    Private Sub cbLockRatio_CheckedChanged(sender As Object, e As EventArgs) Handles cbLockRatio.CheckedChanged
        If cbLockRatio.Checked AndAlso Val(txtHeight.Text) > 0 Then Ratio = Val(txtWidth.Text) / Val(txtHeight.Text)
    End Sub

    Private Sub rbOr_CheckedChanged(sender As Object, e As EventArgs) Handles rbOr1.CheckedChanged, rbOr2.CheckedChanged, rbOr3.CheckedChanged, rbOr4.CheckedChanged, rbOr5.CheckedChanged, rbOr6.CheckedChanged, rbOr7.CheckedChanged, rbOr8.CheckedChanged, rbOr9.CheckedChanged
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        OriginBase = CInt(CType(sender, RadioButton).Tag)
        SetOrigin(-1)
        InvalidateGCode()
    End Sub

    ''' <summary>The boxes show the origin shifted by its base; the shift is undone before it is kept.</summary>
    Private Sub txtOrigin_Leave(sender As Object, e As EventArgs) Handles txtOriginX.Leave, txtOriginY.Leave
        Dim P As Point = ShiftOrigin(-1, New Point(CInt(Val(txtOriginX.Text)), CInt(Val(txtOriginY.Text))), False)
        OriginX = P.X
        OriginY = P.Y
        SetOrigin(-1)
        InvalidateGCode()
    End Sub
#End Region

#Region "Picture"
    ''' <summary>Where the picture stands in its box: fitted and centred when zoomed, else at the top left, a pixel a pixel.</summary>
    Private Function PictureBounds() As RectangleF
        If picImage.SizeMode <> PictureBoxSizeMode.Zoom Then Return New RectangleF(PointF.Empty, picImage.Image.Size)
        Dim Sc As Single = Math.Min(picImage.Width / picImage.Image.Width, picImage.Height / picImage.Image.Height)
        Return New RectangleF((picImage.Width - picImage.Image.Width * Sc) / 2, (picImage.Height - picImage.Image.Height * Sc) / 2, picImage.Image.Width * Sc, picImage.Image.Height * Sc)
    End Function

    ''' <summary>
    ''' From the box to the coordinates (mm) that the generated code reaches: through the picture's
    ''' pixels to the size set and the origin, or for a drawing to its plot's scale.
    ''' </summary>
    Private Function BoxToMm() As Drawing2D.Matrix
        Dim R As RectangleF = PictureBounds()
        Dim W As Single = picImage.Image.Width, H As Single = picImage.Image.Height
        Dim M As Drawing2D.Matrix
        If DXFMode Then
            Dim S As Single = CSng(1 / (DXF_Lib.Scaling * DXF_Lib.Units * DXF_Lib.DXF_Scale))
            M = New Drawing2D.Matrix(S, 0, 0, -S, OriginX - dxfOffset * S, OriginY + (H - 1 + dxfOffset) * S)
        Else
            M = New Drawing2D.Matrix(ImgWidth / W, 0, 0, -ImgHeight / H, OriginX, OriginY + ImgHeight)
        End If
        M.Multiply(New Drawing2D.Matrix(W / R.Width, 0, 0, H / R.Height, -R.X * W / R.Width, -R.Y * H / R.Height))
        Return M
    End Function

    ''' <summary>Keeps the point last clicked, in steps of the resolution from the robot's zero, and shows it in mm.</summary>
    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picImage.MouseDown
        If picImage.Image Is Nothing Then Exit Sub
        Dim P() As PointF = {New PointF(e.X, e.Y)}
        BoxToMm().TransformPoints(P)
        LastClick.X = CInt(P(0).X / Resolution)
        LastClick.Y = CInt(P(0).Y / Resolution)
        txtCoord.Text = "X " & Format(LastClick.X * Resolution, "0.0") & " Y " & Format(LastClick.Y * Resolution, "0.0")
    End Sub

    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles picImage.Click
        picImage.Invalidate()
    End Sub

    ''' <summary>Marks the point last clicked with a small cross.</summary>
    Private Sub picImage_Paint(sender As Object, e As PaintEventArgs) Handles picImage.Paint
        If picImage.Image Is Nothing OrElse txtCoord.Text = "" Then Exit Sub
        Dim M As Drawing2D.Matrix = BoxToMm()
        Dim P() As PointF = {New PointF(LastClick.X * Resolution, LastClick.Y * Resolution)}
        M.Invert()
        M.TransformPoints(P)
        e.Graphics.DrawLine(Pens.Red, P(0).X - 5, P(0).Y, P(0).X + 5, P(0).Y)
        e.Graphics.DrawLine(Pens.Red, P(0).X, P(0).Y - 5, P(0).X, P(0).Y + 5)
    End Sub
#End Region

#Region "Scan modes"
    Private Sub tsbMode_Click(sender As Object, e As EventArgs) Handles tsbBiDir.Click, tsbMonoDir.Click, tsbSilhouette.Click, tsbEdge.Click, tsbDXF.Click, tsbDotMode.Click, tsbAddBorder.Click, tsbScanHor.Click, tsbScanDiag.Click, tsbScanVert.Click
        If sender Is tsbBiDir OrElse sender Is tsbMonoDir Then
            ApplConst.TraceMode = TraceType.D2T_NQE
            BiDir = sender Is tsbBiDir
        ElseIf sender Is tsbSilhouette Then
            ApplConst.TraceMode = TraceType.JARVIS_March
        ElseIf sender Is tsbEdge Then
            ApplConst.TraceMode = TraceType.CANNY_Edge
        ElseIf sender Is tsbDXF Then
            ApplConst.TraceMode = TraceType.NC2CL_NQE
        ElseIf sender Is tsbDotMode Then
            ApplConst.DotMode = Not ApplConst.DotMode
        ElseIf sender Is tsbAddBorder Then
            ApplConst.WhiteBorder = Not ApplConst.WhiteBorder
        ElseIf sender Is tsbScanHor Then
            ApplConst.PatternMode = PatternType.Horizontal
        ElseIf sender Is tsbScanDiag Then
            ApplConst.PatternMode = PatternType.Sinusoidal
        ElseIf sender Is tsbScanVert Then
            ApplConst.PatternMode = PatternType.Single
        End If
        SetValidTSButtons()
        InvalidateGCode()
    End Sub

    ''' <summary>
    ''' A button shows as checked when it is enabled and its mode is chosen (Zoom while the zoom is
    ''' on); the buttons that only act are never checked.
    ''' </summary>
    Private Sub tsbSetup_EnabledChanged(sender As Object, e As EventArgs) Handles tsbBiDir.EnabledChanged, tsbMonoDir.EnabledChanged, tsbSilhouette.EnabledChanged, tsbEdge.EnabledChanged, tsbScanHor.EnabledChanged, tsbScanDiag.EnabledChanged, tsbScanVert.EnabledChanged, tsbDotMode.EnabledChanged, tsbAddBorder.EnabledChanged, tsbZoom.EnabledChanged, tsbInvert.EnabledChanged, tsbContour.EnabledChanged
        Dim B As ToolStripButton = CType(sender, ToolStripButton)
        Dim Chosen As Boolean = False
        If B Is tsbBiDir Then
            Chosen = ApplConst.TraceMode <> TraceType.JARVIS_March And BiDir
        ElseIf B Is tsbMonoDir Then
            Chosen = ApplConst.TraceMode <> TraceType.JARVIS_March And Not BiDir
        ElseIf B Is tsbSilhouette Then
            Chosen = ApplConst.TraceMode = TraceType.JARVIS_March
        ElseIf B Is tsbEdge Then
            Chosen = ApplConst.TraceMode = TraceType.CANNY_Edge
        ElseIf B Is tsbScanHor Then
            Chosen = ApplConst.PatternMode = PatternType.Horizontal
        ElseIf B Is tsbScanDiag Then
            Chosen = ApplConst.PatternMode = PatternType.Sinusoidal
        ElseIf B Is tsbScanVert Then
            Chosen = ApplConst.PatternMode = PatternType.Single
        ElseIf B Is tsbDotMode Then
            Chosen = ApplConst.DotMode
        ElseIf B Is tsbAddBorder Then
            Chosen = ApplConst.WhiteBorder
        ElseIf B Is tsbZoom Then
            Chosen = ApplConst.AutoZoom
        End If
        B.Checked = B.Enabled And Chosen
        B.BackColor = If(B.Checked, Color.LightGreen, SystemColors.Control)
    End Sub

    Private Sub tsbDXF_EnabledChanged(sender As Object, e As EventArgs) Handles tsbDXF.EnabledChanged
        tsbDXF.Checked = tsbDXF.Enabled And ApplConst.TraceMode = TraceType.NC2CL_NQE
        tsbDXF.BackColor = If(tsbDXF.Checked, Color.LightGreen, SystemColors.Control)
    End Sub
#End Region

End Class
