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
        Using Dlg As New OpenFileDialog With {.Filter = "Images and drawings|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.dxf|DXF|*.dxf|All|*.*"}
            If Dlg.ShowDialog() = DialogResult.OK Then LoadFile(Dlg.FileName)
        End Using
    End Sub

    ''' <summary>Opens a picture into ApplConst.LoadedImage, or a .dxf drawing through ReadDXFFile.</summary>
    Friend Sub LoadFile(FileName As String)
        ImgFileName = FileName
        lblFileType.Text = IO.Path.GetExtension(FileName).TrimStart("."c).ToUpper
        DXFMode = lblFileType.Text = "DXF"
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
            Using Img As Image = Image.FromFile(FileName)
                ApplConst.LoadedImage = New Bitmap(Img)
            End Using
            Ratio = ApplConst.LoadedImage.Width / ApplConst.LoadedImage.Height
            txtWidth.Text = Normalize(Math.Round(ApplConst.LoadedImage.Width * Resolution, 2).ToString)
            txtHeight.Text = Normalize(Math.Round(ApplConst.LoadedImage.Height * Resolution, 2).ToString)
            ResetImage()
            tsbGenerate.Enabled = True
        End If
        LastRot = Rotations.Rot0
        LastFlip = FlipMode.None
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
        tsbZoom.Checked = ApplConst.AutoZoom
        Panel2.AutoScroll = Not ApplConst.AutoZoom
        picImage.Dock = If(ApplConst.AutoZoom, DockStyle.Fill, DockStyle.None)
        picImage.SizeMode = If(ApplConst.AutoZoom, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.AutoSize)
    End Sub
#End Region

#Region "Rotate and flip"
    ''' <summary>A sweep A1 to A2 (radians) mirrored across the angle Across: from the mirrored end to the mirrored start.</summary>
    Private Shared Sub Mirror(ByRef A1 As Single, ByRef A2 As Single, Across As Double)
        Dim Start As Double = Across - A2, Finish As Double = Across - A1
        A1 = CSng(If(Start < 0, Start + 2 * Math.PI, Start))
        A2 = CSng(If(Finish < 0, Finish + 2 * Math.PI, Finish))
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
            ShowDXFSize()
        ElseIf ApplConst.adjustedImage IsNot Nothing Then
            Dim T As RotateFlipType = If(sender Is tsbRotRight, RotateFlipType.Rotate90FlipNone, RotateFlipType.Rotate270FlipNone)
            ApplConst.originalImage = Turned(ApplConst.originalImage, T)
            ApplConst.adjustedImage = Turned(ApplConst.adjustedImage, T)
            Ratio = 1 / Ratio
            Dim W As String = txtWidth.Text
            txtWidth.Text = txtHeight.Text
            txtHeight.Text = W
            DimRefresh()
            SetOrigin(-1)
            userAdjust()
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
        nudMaxSpeed.Value = Math.Max(nudMaxSpeed.Minimum, Math.Min(nudMaxSpeed.Maximum, ApplConst.MaxSpeed))
        chkOverride_CheckedChanged(chkOverride, EventArgs.Empty)
        If ApplConst.originalImage Is Nothing Then Exit Sub
        Dim A As New ImgArray(New Bitmap(ApplConst.originalImage))
        A.Discretize(CByte(tbSoglia.Value))
        ShowAdjusted(A.Release())
    End Sub

    Private Sub tsbContour_Click(sender As Object, e As EventArgs) Handles tsbContour.Click
        If ApplConst.adjustedImage Is Nothing Then Exit Sub
        Dim A As New ImgArray(New Bitmap(ApplConst.adjustedImage))
        A.Contour()
        ShowAdjusted(A.Release())
    End Sub

    ''' <summary>0 dithers to the eight colours, 1 is none, 2 to black and white, 3 to four greys.</summary>
    Private Sub cbDirthering_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDirthering.SelectedIndexChanged
        If ApplConst.originalImage Is Nothing Then Exit Sub
        Select Case cbDirthering.SelectedIndex
            Case 0 : ShowAdjusted(imgDirther(ApplConst.originalImage))
            Case 1 : ShowAdjusted(New Bitmap(ApplConst.originalImage))
            Case 2 : ShowAdjusted(FloydSteinbergDither.Process(ApplConst.originalImage, {Color.Black, Color.White}))
            Case 3 : ShowAdjusted(FloydSteinbergDither.Process(ApplConst.originalImage, {Color.Black, Color.FromArgb(85, 85, 85), Color.FromArgb(170, 170, 170), Color.White}))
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
    Private Function Shown() As RectangleF
        If picImage.SizeMode <> PictureBoxSizeMode.Zoom Then Return New RectangleF(PointF.Empty, picImage.Image.Size)
        Dim Sc As Single = Math.Min(picImage.Width / picImage.Image.Width, picImage.Height / picImage.Image.Height)
        Return New RectangleF((picImage.Width - picImage.Image.Width * Sc) / 2, (picImage.Height - picImage.Image.Height * Sc) / 2, picImage.Image.Width * Sc, picImage.Image.Height * Sc)
    End Function

    ''' <summary>Keeps the point last clicked, in pixels from the picture's lower left corner, and shows it in mm.</summary>
    Private Sub picImage_MouseDown(sender As Object, e As MouseEventArgs) Handles picImage.MouseDown
        If picImage.Image Is Nothing Then Exit Sub
        Dim R As RectangleF = Shown()
        LastClick.X = CInt((e.X - R.X) * picImage.Image.Width / R.Width)
        LastClick.Y = CInt((R.Bottom - e.Y) * picImage.Image.Height / R.Height)
        txtCoord.Text = "X " & Format(LastClick.X * Resolution, "0.0") & " Y " & Format(LastClick.Y * Resolution, "0.0")
    End Sub

    Private Sub picImage_Click(sender As Object, e As EventArgs) Handles picImage.Click
        picImage.Invalidate()
    End Sub

    ''' <summary>Marks the point last clicked with a small cross.</summary>
    Private Sub picImage_Paint(sender As Object, e As PaintEventArgs) Handles picImage.Paint
        If picImage.Image Is Nothing OrElse txtCoord.Text = "" Then Exit Sub
        Dim R As RectangleF = Shown()
        Dim X As Single = R.X + LastClick.X * R.Width / picImage.Image.Width, Y As Single = R.Bottom - LastClick.Y * R.Height / picImage.Image.Height
        e.Graphics.DrawLine(Pens.Red, X - 5, Y, X + 5, Y)
        e.Graphics.DrawLine(Pens.Red, X, Y - 5, X, Y + 5)
    End Sub
#End Region

#Region "Scan modes"
    Private Sub tsbMode_Click(sender As Object, e As EventArgs) Handles tsbBiDir.Click, tsbMonoDir.Click, tsbSilhouette.Click, tsbEdge.Click, tsbDXF.Click, tsbDotMode.Click, tsbAddBorder.Click, tsbScanHor.Click, tsbScanDiag.Click, tsbScanVert.Click
        Select Case True
            Case sender Is tsbBiDir, sender Is tsbMonoDir
                ApplConst.TraceMode = TraceType.D2T_NQE
                BiDir = sender Is tsbBiDir
            Case sender Is tsbSilhouette : ApplConst.TraceMode = TraceType.JARVIS_March
            Case sender Is tsbEdge : ApplConst.TraceMode = TraceType.CANNY_Edge
            Case sender Is tsbDXF : ApplConst.TraceMode = TraceType.NC2CL_NQE
            Case sender Is tsbDotMode : ApplConst.DotMode = Not ApplConst.DotMode
            Case sender Is tsbAddBorder : ApplConst.WhiteBorder = Not ApplConst.WhiteBorder
            Case sender Is tsbScanHor : ApplConst.PatternMode = PatternType.Horizontal
            Case sender Is tsbScanDiag : ApplConst.PatternMode = PatternType.Sinusoidal
            Case sender Is tsbScanVert : ApplConst.PatternMode = PatternType.Single
        End Select
        SetValidTSButtons()
        InvalidateGCode()
    End Sub

    ''' <summary>A scan button shows as checked when it is enabled and its mode is chosen.</summary>
    Private Sub tsbSetup_EnabledChanged(sender As Object, e As EventArgs) Handles tsbBiDir.EnabledChanged, tsbMonoDir.EnabledChanged, tsbSilhouette.EnabledChanged, tsbScanHor.EnabledChanged, tsbScanDiag.EnabledChanged, tsbScanVert.EnabledChanged, tsbDotMode.EnabledChanged, tsbAddBorder.EnabledChanged
        Dim B As ToolStripButton = CType(sender, ToolStripButton)
        Dim Chosen As Boolean
        Select Case True
            Case B Is tsbBiDir : Chosen = ApplConst.TraceMode <> TraceType.JARVIS_March And BiDir
            Case B Is tsbMonoDir : Chosen = ApplConst.TraceMode <> TraceType.JARVIS_March And Not BiDir
            Case B Is tsbSilhouette : Chosen = ApplConst.TraceMode = TraceType.JARVIS_March
            Case B Is tsbScanHor : Chosen = ApplConst.PatternMode = PatternType.Horizontal
            Case B Is tsbScanDiag : Chosen = ApplConst.PatternMode = PatternType.Sinusoidal
            Case B Is tsbScanVert : Chosen = ApplConst.PatternMode = PatternType.Single
            Case B Is tsbDotMode : Chosen = ApplConst.DotMode
            Case B Is tsbAddBorder : Chosen = ApplConst.WhiteBorder
        End Select
        B.Checked = B.Enabled And Chosen
        B.BackColor = If(B.Checked, Color.LightGreen, SystemColors.Control)
        tsbEdge.Checked = ApplConst.TraceMode = TraceType.CANNY_Edge
    End Sub

    Private Sub tsbDXF_EnabledChanged(sender As Object, e As EventArgs) Handles tsbDXF.EnabledChanged
        tsbDXF.Checked = tsbDXF.Enabled And ApplConst.TraceMode = TraceType.NC2CL_NQE
        tsbDXF.BackColor = If(tsbDXF.Checked, Color.LightGreen, SystemColors.Control)
    End Sub
#End Region

End Class
