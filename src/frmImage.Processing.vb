' Holds the image form's processing helpers: toolbar state for each trace mode, resetting the
' picture, reading and rewriting G-code, handling resize input, and bitmap filters. ResetImage
' restores the loaded picture and turns it grey unless ColorMap8 is chosen. It then copies the
' result into adjustedImage and calls InvalidateGCode. The width and height handlers also call
' InvalidateGCode. The width, height and resolution handlers write into ApplConst and then call
' userAdjust, which redraws adjustedImage through the zoom handler. Set_P_S and Set_Offset each
' take a list of G-code lines and return a new rewritten list, advancing the pb progress bar once
' per input line.
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Math

Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

#Region "Gestione controlli dopo selezione modalità scansione"

    ''' <summary>
    ''' Switches the toolbar to the options each trace mode supports. In D2T_NQE and JARVIS_March,
    ''' diagonal scanning is offered only in dot mode, and the border only with a horizontal pattern
    ''' outside dot mode. CANNY_Edge keeps only the four direction and shape buttons, and NC2CL_NQE
    ''' keeps only DXF. A TraceMode outside these four cases leaves every button as it was.
    ''' </summary>
    Private Sub SetValidTSButtons()
        Select Case ApplConst.TraceMode
            'Invio dettaglio Raster D2T+NQE
            Case TraceType.D2T_NQE
                tsbBiDir.Enabled = True
                tsbMonoDir.Enabled = True
                tsbSilhouette.Enabled = True
                tsbEdge.Enabled = True
                tsbScanHor.Enabled = True
                tsbScanDiag.Enabled = ApplConst.DotMode
                tsbScanVert.Enabled = True
                tsbDotMode.Enabled = True
                tsbAddBorder.Enabled = ApplConst.PatternMode = PatternType.Horizontal And (ApplConst.DotMode = False)
                tsbDXF.Enabled = False

            'Invio Raster Jarvis
            Case TraceType.JARVIS_March
                tsbBiDir.Enabled = True
                tsbMonoDir.Enabled = True
                tsbSilhouette.Enabled = True
                tsbEdge.Enabled = True
                tsbScanHor.Enabled = True
                tsbScanDiag.Enabled = ApplConst.DotMode
                tsbScanVert.Enabled = True
                tsbDotMode.Enabled = True
                tsbAddBorder.Enabled = ApplConst.PatternMode = PatternType.Horizontal And (ApplConst.DotMode = False)
                tsbDXF.Enabled = False

            'Invio dettaglio Raster Direct Scan
            Case TraceType.CANNY_Edge
                tsbBiDir.Enabled = True
                tsbMonoDir.Enabled = True
                tsbSilhouette.Enabled = True
                tsbEdge.Enabled = True
                tsbScanHor.Enabled = False
                tsbScanDiag.Enabled = False
                tsbScanVert.Enabled = False
                tsbDotMode.Enabled = False
                tsbAddBorder.Enabled = False
                tsbDXF.Enabled = False

            'Invio raster interpretazione geometrica immagine
            Case TraceType.NC2CL_NQE
                tsbBiDir.Enabled = False
                tsbMonoDir.Enabled = False
                tsbSilhouette.Enabled = False
                tsbEdge.Enabled = False
                tsbScanHor.Enabled = False
                tsbScanDiag.Enabled = False
                tsbScanVert.Enabled = False
                tsbDotMode.Enabled = False
                tsbAddBorder.Enabled = False
                tsbDXF.Enabled = True

        End Select

        ' The handlers are invoked by hand because WinForms raises EnabledChanged only when the
        ' value actually changes, so a button whose state stayed the same would not be refreshed
        ' otherwise. Each call passes the button itself as sender.
        tsbSetup_EnabledChanged(tsbBiDir, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbMonoDir, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbSilhouette, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbEdge, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbScanHor, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbScanDiag, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbScanVert, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbDotMode, System.EventArgs.Empty)
        tsbSetup_EnabledChanged(tsbAddBorder, System.EventArgs.Empty)

        tsbDXF_EnabledChanged(tsbDXF, System.EventArgs.Empty)

    End Sub

#End Region


#Region "Potrebbe tornare utile"
    ''' <summary>
    ''' Drops the G-code held in memory and disables or hides every toolbar action that needs it:
    ''' viewing, saving, frame, sending, pause, halt and raster view. Call it whenever the image or
    ''' its size changes, so that code built for the old image is not offered.
    ''' </summary>
    Private Sub InvalidateGCode()
        GCode.Clear()
        tsbViewGCode.Enabled = False
        tsbSaveGCode.Enabled = False
        tsbCornice.Enabled = False
        tsbSend.Enabled = False
        tsbPause.Visible = False
        tsbHALT.Enabled = False
        tsbViewRaster.Enabled = False

    End Sub

#End Region

#Region "Reset immagine ed invalidazione es: GCode"
    ''' <summary>
    ''' Replaces the picture with an empty bitmap the size of the picture box plus Border on each
    ''' axis. ResetImage passes twice dxfOffset, so the canvas grows by that amount in both width
    ''' and height.
    ''' </summary>
    Private Sub ClearImage(Optional Border As Integer = 0)
        bmp = New Bitmap(picImage.Width + Border, picImage.Height + Border)
        picImage.Image = bmp
    End Sub

    ''' <summary>
    ''' Returns the form to the loaded file with no edits. In DXF mode the canvas is cleared and the
    ''' drawing is rescaled and replotted. In raster mode the sliders go back to neutral and the
    ''' image is reloaded. Rotation and flip are reset afterwards, except when the raster branch
    ''' exits early because nothing is loaded.
    ''' </summary>
    Private Sub ResetImage()
        'invece di chiedere, chiamo la sub adatta...

        Select Case DXFMode
            Case True 'DXF
                ApplConst.originalImage = ApplConst.LoadedImage
                ClearImage(dxfOffset * 2)
                ComputeScalingFactor()
                PlotFromArray_All()
            Case False 'Raster
                ApplConst.originalImage = ApplConst.LoadedImage
                If ApplConst.originalImage Is Nothing Then Exit Sub

                ApplConst.F_Main.Info("Loading original image...")

                ' Slider position 100 is shown as gamma 1, and brightness and contrast at 0 are
                ' neutral, so the labels match the reset values.
                tBarGamma.Value = 100
                lblGamma.Text = "1"

                tBarBrightness.Value = 0
                lblBrightness.Text = "0"

                tBarContrast.Value = 0
                lblContrast.Text = "0"
                ApplConst.originalImage = ApplConst.LoadedImage
                ' Grey conversion is skipped only for ColorMap8, which keeps the colours.
                If ApplConst.GreyMode <> GreyType.ColorMap8 Then ApplConst.originalImage = imgGrayscale(ApplConst.originalImage)
                ' adjustedImage is a separate bitmap, so later adjustments leave originalImage
                ' untouched.
                ApplConst.adjustedImage = New Bitmap(ApplConst.originalImage)

                picImage.Image = ApplConst.originalImage


                'disabilitazione tutte le variazioni possibili...
                cbDirthering.SelectedIndex = 1 'cambiato index e selezionato none non riattiva in automatico
                InvalidateGCode()

                DimRefresh()

                ApplConst.F_Main.Info("Done")
        End Select
        CurrRot = Rotations.Rot0
        CurrFlip = FlipMode.None
        UpdateModInfo()
    End Sub

#End Region


#Region "Gestione G-Code"
    'Estrae coordinate da comando lineare
    Private Function gcExtract(s As String) As GCPoint

        ' Every field starts at -1, meaning absent. X, Y, Z and the G number are read only on
        ' lines containing G0/G1, while S and F are read on any line that is not a comment.
        Dim cc As Integer, i As Integer
        Dim line As String

        ' The trailing space makes every scanning loop below stop on a non-digit before the end of
        ' the string.
        line = s + " "
        gcExtract.X = -1
        gcExtract.Y = -1
        gcExtract.S = -1
        gcExtract.F = -1
        gcExtract.Z = -1
        gcExtract.GMode = -1

        ' Lines starting with ';', '(' or '#' are skipped, and the point comes back with all
        ' fields at -1.
        If InStr(";(#", line.Substring(0, 1)) = 0 Then

            If (line.Contains("G0") Or line.Contains("G00") Or line.Contains("G1") Or line.Contains("G01")) Then

                'GCode Mode
                cc = InStr(line, "G")
                ' InStr is 1-based, so cc is also the 0-based index of the first character after
                ' the letter. For 'G1 X12.5 Y3 S200', G is at 1 and the scan stops at the space at
                ' index 2, giving GMode 1. X is at 4, the digits '12.5' run to index 8, and X
                ' becomes 12.5.
                If cc > 0 Then
                    i = cc
                    Do While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "."
                        i = i + 1
                    Loop
                    ' Val reads only the digits after G, so 'G00' gives 0 and 'G01' gives 1.
                    gcExtract.GMode = CInt(Val(line.Substring(cc, i - cc)))
                End If
                'X
                cc = InStr(line, "X")
                If cc > 0 Then
                    i = cc
                    Do While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "."
                        i = i + 1
                    Loop
                    gcExtract.X = CSng(Val(line.Substring(cc, i - cc)))
                End If

                'Y
                cc = InStr(line, "Y")
                If cc > 0 Then
                    i = cc
                    Do While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "."
                        i = i + 1
                    Loop
                    gcExtract.Y = CSng(Val(line.Substring(cc, i - cc)))
                End If

                'Z
                cc = InStr(line, "Z")
                If cc > 0 Then
                    i = cc
                    Do While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "."
                        i = i + 1
                    Loop
                    gcExtract.Z = CInt(Val(line.Substring(cc, i - cc)))
                End If

            End If

            'S
            cc = InStr(line, "S")
            ' S and F accept digits only, so a decimal point ends the value.
            If cc > 0 Then
                i = cc
                Do While IsNumeric(line.Substring(i, 1))
                    i = i + 1
                Loop
                gcExtract.S = CInt(line.Substring(cc, i - cc))
            End If

            'F
            cc = InStr(line, "F")
            If cc > 0 Then
                i = cc
                Do While IsNumeric(line.Substring(i, 1))
                    i = i + 1
                Loop
                gcExtract.F = CInt(line.Substring(cc, i - cc))
            End If


        End If
        Return gcExtract

    End Function

    'Crea un Comando da un Punto
    Private Function CreateLine(ByVal Point As GCPoint) As String
        ' Builds the coordinate part of a command without the G word, leaving out any negative
        ' field, including the -1 set by gcExtract. Format follows the current culture, so a
        ' decimal comma is turned into a dot. X 12.5, Y -1 and S 200 give ' X12.50 S200'.
        CreateLine = ""
        If Point.X >= 0 Then CreateLine = CreateLine & " X" & Format(Point.X, "0.00").Replace(",", ".")
        If Point.Y >= 0 Then CreateLine = CreateLine & " Y" & Format(Point.Y, "0.00").Replace(",", ".")
        If Point.S >= 0 Then CreateLine = CreateLine & " S" & Point.S.ToString
    End Function

    'Imposta Potenza e Velocità manualmente 
    Public Function Set_P_S(Code As List(Of String), _Power As Integer, _Speed As Long) As List(Of String)
        ' Rewrites the code with a new power and feed. Old F lines are dropped, and a fresh F is
        ' inserted wherever motion switches between rapid G0 moves (ApplConst.MaxSpeed) and
        ' cutting G1 moves (_Speed). Both flags start False, so no F is added until a G0 line
        ' appears.
        Dim Moving As Boolean = False, MovingChanged As Boolean = False, S As Integer, E As Integer, gcCode As String
        Set_P_S = New List(Of String)

        ' Each S is divided by this ratio, which scales it by _Power over the Power(1) value that
        ' FindDrawArea reports. With Power(1) 1000 and _Power 500, the ratio is 2 and S800 becomes
        ' S400.
        Dim _PowerRatio As Single = FindDrawArea(Code).Power(1) / _Power

        ApplConst.F_Main.Info("Overrire S:" + _Power.ToString + " F:" + _Speed.ToString)
        pb.Maximum = Code.Count + 1
        pb.Value = 0
        For Each Line In Code

            gcCode = Line

            If Line.Trim().StartsWith("F") Then gcCode = ""
            ' A line with neither word keeps the previous motion state.
            If Line.ToUpper().Contains("G0") Or Line.ToUpper().Contains("G00") Then Moving = True
            If Line.ToUpper().Contains("G1") Or Line.ToUpper().Contains("G01") Then Moving = False

            If Moving <> MovingChanged Then
                'aggiunge F
                Set_P_S.Add("F" & IIf(Moving, ApplConst.MaxSpeed.ToString, _Speed.ToString))
                MovingChanged = Moving
            End If


            ' A negative _Power leaves every S unchanged, and only the feed is rewritten.
            If _Power >= 0 Then
                ' S is the 1-based position of the space, which is also the 0-based index of the
                ' letter S. E starts just past it and stops at the first non-digit or at the end
                ' of the line.
                S = InStr(Line, " S")


                If S > 0 Then
                    E = S + 1
                    Do While (E < Line.Length AndAlso IsNumeric(Line.Substring(E, 1)))
                        E = E + 1
                    Loop
                    Dim oldS As Integer = CInt(Val(Line.Substring(S + 1, E - S - 1)))
                    If oldS > 0 Then
                        gcCode = Line.Substring(0, S) + " S" + CInt(oldS / _PowerRatio).ToString + Line.Substring(E)
                    Else
                        gcCode = Line
                    End If
                End If
            End If

            If gcCode <> "" Then Set_P_S.Add(gcCode)
            pb.Value += 1

        Next

    End Function

    ''' <summary>
    ''' Shifts every G0/G1 move by X0 and Y0. Every line, moving or not, is returned trimmed and
    ''' upper-cased, with commas turned into dots and a trailing space added, which also stops the
    ''' scan loops at the end of the last number. The scan accepts a minus sign, so negative
    ''' coordinates are shifted too.
    ''' </summary>
    Public Function Set_Offset(Code As List(Of String), X0 As Integer, Y0 As Integer) As List(Of String)
        Dim oldX As String, oldY As String, line As String, X As Integer, Y As Integer
        Set_Offset = New List(Of String)
        ApplConst.F_Main.Info("Offset X:" + X0.ToString + " Y:" + Y0.ToString)
        pb.Maximum = Code.Count + 1
        pb.Value = 0
        For Each _Line In Code
            line = _Line.Replace(",", ".").ToUpper.Trim + " "

            ' StartsWith is used, so only lines whose first word is the G command are shifted.
            If line.StartsWith("G0") Or line.StartsWith("G1") Or line.StartsWith("G00") Or line.StartsWith("G01") Then

                X = InStr(line, "X")
                If X > 0 Then
                    Y = X
                    Do While (IsNumeric(line.Substring(Y, 1)) Or line.Substring(Y, 1) = "." Or line.Substring(Y, 1) = "-")
                        Y = Y + 1
                    Loop
                    oldX = line.Substring(X, Y - X)
                    ' For 'G1 X10.5 Y-2 ' with X0 5 and Y0 3, '10.5' becomes 15.5 here and '-2'
                    ' becomes 1 below. Format '0.##' drops trailing zeros.
                    line = line.Substring(0, X) + Appl_Sub.Normalize(Format(Val(oldX) + X0, "0.##")) + line.Substring(Y)
                End If
                ' Y is searched again in the rewritten line because the X replacement can change
                ' the line's length and move the Y word. X and Y are reused here as scan indices.
                Y = InStr(line, "Y")

                If Y > 0 Then
                    X = Y
                    Do While (IsNumeric(line.Substring(X, 1)) Or line.Substring(X, 1) = "." Or line.Substring(X, 1) = "-")
                        X = X + 1
                    Loop
                    oldY = line.Substring(Y, X - Y)
                    line = line.Substring(0, Y) + Appl_Sub.Normalize(Format(Val(oldY) + Y0, "0.##")) + line.Substring(X)
                End If
            End If
            pb.Value += 1
            Set_Offset.Add(line)
        Next

    End Function

#End Region

    ''' <summary>
    ''' Reduces the picture to eight colours with Floyd–Steinberg error diffusion. The palette is
    ''' black, white, the three primaries and the three secondaries of RGB, which are the corners of
    ''' the colour cube.
    ''' </summary>
    Private Function imgDirther(input As Bitmap) As Bitmap
        ApplConst.F_Main.Info("Dirtering...")
        Dim ditherCol = New List(Of Color)

        ditherCol.Add(Color.FromArgb(0, 0, 0))
        ditherCol.Add(Color.FromArgb(255, 0, 0))
        ditherCol.Add(Color.FromArgb(0, 255, 0))
        ditherCol.Add(Color.FromArgb(0, 0, 255))
        ditherCol.Add(Color.FromArgb(255, 255, 0))
        ditherCol.Add(Color.FromArgb(255, 0, 255))
        ditherCol.Add(Color.FromArgb(0, 255, 255))
        ditherCol.Add(Color.FromArgb(255, 255, 255))

        imgDirther = FloydSteinbergDither.Process(input, ditherCol.ToArray())
        ApplConst.F_Main.Info("END Dirtering...")
    End Function


    ''' <summary>
    ''' Accepts a typed character only if it is a digit, the dot, backspace or carriage return.
    ''' Anything else, including a minus sign or a decimal comma, shows an error and returns False.
    ''' </summary>
    Private Function checkDigitFloat(ch As Char) As Boolean
        If ch <> "."c And _
           ch <> "0"c And ch <> "1"c And ch <> "2"c And ch <> "3"c And ch <> "4"c And ch <> "5"c And ch <> "6"c And ch <> "7"c And _
           ch <> "8"c And ch <> "9"c And ch <> ControlChars.Back And ch <> ControlChars.Cr Then
            MessageBox.Show("Caratteri permessi: '0'-'9' e '.' come separatore decimale", "Valore non valido", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function
#Region "Inserimento dati per ridimensionamento"

    ''' <summary>
    ''' Applies a new width from txtWidth. Val never throws and reads text without digits as 0, so
    ''' the Catch mostly covers failures in the calls that follow. lastValue is one field shared
    ''' with the height and resolution handlers, and a value equal to it exits without any work.
    ''' </summary>
    Private Sub widthChangedCheck()
        Try
            Dim oldWidth As Single = Val(txtWidth.Text)
            If oldWidth = lastValue Then Exit Sub   'Prevenzione da modifiche non fatte
            lastValue = Val(txtWidth.Text)

            If cbLockRatio.Checked Then
                ' With the ratio locked, the height follows: with Ratio 1.5, a width of 300 gives
                ' a height of 200.
                ApplConst.ImgHeight = Round(oldWidth / Ratio)
                txtHeight.Text = ApplConst.ImgHeight.ToString
            End If
            ApplConst.ImgWidth = lastValue

            ' The drawing extent is divided by Units (10000) and by the width: an extent of
            ' 2,000,000 and width 200 give a scale of 1.
            If DXFMode Then DXF_Lib.DXF_Scale = (DXF_Lib.MaxX - DXF_Lib.MinX) / DXF_Lib.Units / ApplConst.ImgWidth

            SetOrigin(-1) 'avendo modificato l'immagine, il dxf è cambiato, ricalcolo dimensioni di ingombro e origine
            userAdjust()
            ' Any G-code already built was for the old size, so it is discarded.
            InvalidateGCode()
        Catch
            MessageBox.Show("Larghezza non valida.", "Valore non valido", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub heightChangedCheck()
        Try
            Dim oldHeight As Single = Val(txtHeight.Text)
            If oldHeight = lastValue Then Exit Sub 'Prevenzione da modifiche non fatte

            lastValue = Val(txtHeight.Text)

            If cbLockRatio.Checked Then
                ' This is the reverse of the width case: a height of 200 with Ratio 1.5 gives a
                ' width of 300.
                ApplConst.ImgWidth = Round(oldHeight * Ratio)
                txtWidth.Text = ApplConst.ImgWidth.ToString
            End If
            ApplConst.ImgHeight = lastValue

            ' In DXF mode the scale follows the vertical extent instead of the horizontal one.
            If DXFMode Then DXF_Lib.DXF_Scale = (DXF_Lib.MaxY - DXF_Lib.MinY) / DXF_Lib.Units / ApplConst.ImgHeight

            SetOrigin(-1) 'avendo modificato l'immagine, il dxf è cambiato, ricalcolo dimensioni di ingombro e origine
            userAdjust()
            InvalidateGCode()
        Catch
            MessageBox.Show("Altezza non valida.", "Valore non valido", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub resolutionChangedCheck()
        Try
            ' Val reads only '.' as the decimal separator, so a comma is converted first; '0,1'
            ' would otherwise read as 0.
            txtRes.Text = txtRes.Text.Replace(",", ".")
            Dim oldRes As Single = Val(txtRes.Text)
            If oldRes = lastValue Then Exit Sub
            lastValue = Val(txtRes.Text)
            ApplConst.Resolution = lastValue

            userAdjust()
        Catch
            MessageBox.Show("Risoluzione non valida.", "Valore non valido", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Generazione segmento in base a codice e posizione iniziale, non riferito a X0/Y0 stampato"
    ''' <summary>
    ''' Builds a cutting move from the coordX, coordY and sz fields. X or Y is written only when it
    ''' differs from lastX or lastY, while S is always written. With coordX 10.5 against lastX 10,
    ''' an unchanged Y and sz 200, the result holds X10.50 and S200 and no Y. The formatted texts
    ''' are also left in coordXStr, coordYStr and szStr, and lastX and lastY are not updated here.
    ''' </summary>
    Private Function generateline() As String
        generateline = "G1 "
        If coordX <> lastX Then
            coordXStr = Format(coordX, "0.00")
            generateline = generateline + " X" + coordXStr.Replace(",", ".")
        End If
        If coordY <> lastY Then
            coordYStr = Format(coordY, "0.00")
            generateline = generateline + " Y" + coordYStr.Replace(",", ".")
        End If
        szStr = " S" + Convert.ToString(sz)
        generateline = generateline + szStr
    End Function
#End Region

    ''' <summary>
    ''' Maps a grey level from 0..255 linearly onto min..max. The division is floating point and the
    ''' result is rounded on assignment: grey 128 with min 0 and max 1000 gives 501.96, returned as
    ''' 502.
    ''' </summary>
    Private Function interpolate(grayValue As Integer, min As Integer, max As Integer) As Integer
        Dim distance As Integer
        distance = max - min
        interpolate = min + grayValue * distance / 255
    End Function
#Region "Manipolazioni immagine..."

    ''' <summary>
    ''' Builds an inverted copy. The colour matrix multiplies red, green and blue by -1 and its last
    ''' row adds 1 on a 0..1 scale, so each channel v becomes 1 - v; for example, red 200 becomes
    ''' 55. Alpha passes unchanged.
    ''' </summary>
    Private Function imgInvert(original As Bitmap) As Bitmap
        ApplConst.F_Main.Info("Inverting...")

        Dim newBitmap As Bitmap = New Bitmap(original.Width, original.Height)
        Dim g As Graphics = Graphics.FromImage(newBitmap)

        Dim colorMatrix As ColorMatrix = New ColorMatrix(New Single()() _
                                                             {New Single() {-1, 0, 0, 0, 0}, _
                                                              New Single() {0, -1, 0, 0, 0}, _
                                                              New Single() {0, 0, -1, 0, 0}, _
                                                              New Single() {0, 0, 0, 1, 0}, _
                                                              New Single() {1, 1, 1, 0, 1}})

        Dim imageAttributes As ImageAttributes = New ImageAttributes()
        imageAttributes.SetColorMatrix(colorMatrix)

        g.DrawImage(original, New Rectangle(0, 0, original.Width, original.Height), _
                    0, 0, original.Width, original.Height, _
                    GraphicsUnit.Pixel, imageAttributes)

        g.Dispose()
        ApplConst.F_Main.Info("Done")
        Return newBitmap
    End Function

    ''' <summary>
    ''' Returns a grey copy. Each matrix row is an input channel and each column an output, so red,
    ''' green and blue all become 0.299 R + 0.587 G + 0.114 B. The weights add up to 1, so white
    ''' stays white, and pure red 255 becomes about 76. Alpha is kept.
    ''' </summary>
    Public Function imgGrayscale(original As Bitmap) As Bitmap
        ApplConst.F_Main.Info("Grayscaling...")
        Dim newBitmap As Bitmap = New Bitmap(original.Width, original.Height)
        Dim g As Graphics = Graphics.FromImage(newBitmap)

        Dim colorMatrix As ColorMatrix = New ColorMatrix(New Single()() _
                                                             {New Single() {0.299, 0.299, 0.299, 0, 0}, _
                                                              New Single() {0.587, 0.587, 0.587, 0, 0}, _
                                                              New Single() {0.114, 0.114, 0.114, 0, 0}, _
                                                              New Single() {0, 0, 0, 1, 0}, _
                                                              New Single() {0, 0, 0, 0, 1}})

        Dim imageAttributes As ImageAttributes = New ImageAttributes()
        imageAttributes.SetColorMatrix(colorMatrix)

        g.DrawImage(original, New Rectangle(0, 0, original.Width, original.Height), _
                    0, 0, original.Width, original.Height, _
                    GraphicsUnit.Pixel, imageAttributes)

        g.Dispose()
        ApplConst.F_Main.Info("Done")
        Return newBitmap
    End Function

    ''' <summary>
    ''' Contrast (-127..127) stretches each channel about the middle grey and brightness (-127..127)
    ''' is added to it; then the gamma brightens (above 1) or darkens (below 1).
    ''' </summary>
    Private Function imgAdjust(original As Bitmap, Gamma As Single, Brightness As Integer, Contrast As Integer) As Bitmap
        ' F is the contrast factor: Contrast 0 gives exactly 1, and Contrast 127 gives about 2.94.
        ' The 256-entry table is computed once and then looked up for every byte. For V 64,
        ' Brightness 32, Contrast 0 and Gamma 2, the clamp gives 96, then (96/255)^0.5 × 255 ≈
        ' 156.46, which is stored as 156.
        Dim F As Double = 259 * (Contrast + 255) / (255 * (259 - Contrast))
        Dim Map(255) As Byte
        For V As Integer = 0 To 255
            Map(V) = CByte(255 * (Math.Max(0, Math.Min(255, F * (V - 128) + 128 + Brightness)) / 255) ^ (1 / Gamma))
        Next
        imgAdjust = New Bitmap(original)
        ' The copy is locked as 32-bit ARGB, whose bytes lie in memory as blue, green, red, alpha,
        ' so every fourth byte starting at index 3 is alpha.
        Dim Data As BitmapData = imgAdjust.LockBits(New Rectangle(0, 0, original.Width, original.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppArgb)
        ' The buffer spans Stride bytes per row. With 32-bit pixels the stride is a multiple of 4,
        ' so I Mod 4 stays aligned with the channels across rows.
        Dim Bytes(Math.Abs(Data.Stride) * original.Height - 1) As Byte
        Runtime.InteropServices.Marshal.Copy(Data.Scan0, Bytes, 0, Bytes.Length)
        ' Blue, green and red take the map; alpha stays.
        For I As Integer = 0 To Bytes.Length - 1
            If I Mod 4 <> 3 Then Bytes(I) = Map(Bytes(I))
        Next
        ' The edited bytes must be copied back before UnlockBits, or the bitmap keeps its old
        ' pixels.
        Runtime.InteropServices.Marshal.Copy(Bytes, 0, Data.Scan0, Bytes.Length)
        imgAdjust.UnlockBits(Data)
    End Function

    ''' <summary>
    ''' Shows adjustedImage and redraws it through the zoom handler. It does nothing until
    ''' ResetImage or another caller has set adjustedImage.
    ''' </summary>
    Public Sub userAdjust()
        Try
            If ApplConst.adjustedImage Is Nothing Then Exit Sub
            picImage.Image = ApplConst.adjustedImage 'aggiunto perchè in no zoom modalità adjust non lo mostava
            ApplConst.AutoZoom = Not ApplConst.AutoZoom ' forzo esecuzione picImage.Image = ApplConst.adjustedImage corretta
            tsbZoom_Click(Me, Nothing) ' da AutoZoom a NoZoom
        Catch ex As Exception
            MessageBox.Show("Error resizing/balancing image: " + ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Scales to exactly width by height with high-quality bicubic filtering, without preserving
    ''' the aspect ratio.
    ''' </summary>
    Private Function imgResizeHQ(img As Bitmap, width As Integer, height As Integer) As Bitmap
        Dim newBitmap As Bitmap = New Bitmap(width, height)
        Dim g As Graphics = Graphics.FromImage(newBitmap)
        g.InterpolationMode = InterpolationMode.HighQualityBicubic
        g.DrawImage(img, 0, 0, width, height)
        g.Dispose()

        Return newBitmap
    End Function

    Private Function imgResize(input As Bitmap, xSize As Single, ySize As Single, Resol As Single) As Bitmap

        ApplConst.F_Main.Info("Resizing...")
        Dim newX As Double, newY As Double
        ' Dividing physical size by resolution gives pixels: 100 wide at resolution 0.1 gives 1000
        ' pixels. Round uses banker's rounding, so 2.5 becomes 2.
        newX = Round(xSize / Resol)
        newY = Round(ySize / Resol)

        ' At least a pixel each way: the code of a one-row picture is 0 high.
        imgResize = New Bitmap(input, New Size(Max(1, newX), Max(1, newY)))
        ApplConst.F_Main.Info("Done")
    End Function

    Private Function imgResizeOld(input As Bitmap, xSize As Integer, ySize As Integer) As Bitmap

        ApplConst.F_Main.Info("Resizing...")
        ' Works like imgResize, but the size is given directly in pixels, with no minimum of one.
        imgResizeOld = New Bitmap(input, New Size(xSize, ySize))
        ApplConst.F_Main.Info("Done")
    End Function


#End Region

End Class
