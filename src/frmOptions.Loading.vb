' Loads the options dialog. The Load handler builds eight colour-map rows from hidden template
' controls, removes tab pages that do not belong to the current firmware type, and then calls
' FillForms. FillForms copies the shared settings into the controls and keeps Filling True while
' it runs; Loaded stays False until it returns. FillForms also calls FillParams to fill the
' controller settings grid. Cancel closes the dialog with DialogResult.Cancel. When MustRestart is
' set, closing the dialog also closes every open form not tagged as setup and shows a start form
' in their place.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Must run after frmOptions_Load has created the nudClr array, because the colour-map step
    ''' writes into it.
    ''' </summary>
    Private Sub FillForms()
        Dim A() As String
        Dim I As Integer
        Filling = True
        Call UpdateCfg()
        Call CommPort.SetPortNameValues(Me.cboPort)
        Call CommPort.SetParityValues(Me.cboParity)
        Call CommPort.SetStopBitValues(cboStop)
        Call CommPort.SetHandshakeValues(Me.cboHsk)
        A = SerPort.SerialPortCfg.Split(",")
        I = 1
        For Each b In A
            Select Case I
                Case 1 ' Selezione Porta Seriale 
                    For t = 0 To Me.cboPort.Items.Count - 1
                        If UCase(Me.cboPort.Items(t)) = UCase(b) Then
                            Me.cboPort.SelectedIndex = t
                            Exit For
                        End If
                    Next
                Case 2 ' Selezione Velocita'
                    For t = 0 To Me.cboBaud.Items.Count - 1
                        If UCase(Me.cboBaud.Items(t)) = UCase(b) Then
                            Me.cboBaud.SelectedIndex = t
                            Exit For
                        End If
                    Next
                Case 3 ' Selezione Parita
                    For t = 0 To Me.cboParity.Items.Count - 1
                        If UCase(Me.cboParity.Items(t)) = UCase(b) Then
                            Me.cboParity.SelectedIndex = t
                            Exit For
                        End If
                    Next
                Case 4 ' Selezione Data Bits
                    For t = 0 To Me.cboData.Items.Count - 1
                        If UCase(Me.cboData.Items(t)) = UCase(b) Then
                            Me.cboData.SelectedIndex = t
                            Exit For
                        End If
                    Next
                Case 5  ' Selezione Stop 
                    For t = 0 To Me.cboStop.Items.Count - 1
                        If UCase(Me.cboStop.Items(t)) = UCase(b) Then
                            Me.cboStop.SelectedIndex = t
                            Exit For
                        End If
                    Next
                Case 6  ' Selezione Hansdshake
                    For t = 0 To Me.cboHsk.Items.Count - 1
                        If UCase(Me.cboHsk.Items(t)) = UCase(b) Then
                            Me.cboHsk.SelectedIndex = t
                            Exit For
                        End If
                    Next
            End Select
            I += 1
        Next
        ' Clamped because NumericUpDown throws if Value is set outside Minimum..Maximum; the other
        ' clamps below do the same.
        Me.udReaderTO.Value = Math.Max(Me.udReaderTO.Minimum, Math.Min(Me.udReaderTO.Maximum, SerPort.SerTimeOut))
        Me.cbDevice.Items.Clear()
        ' Each entry carries a display text, a number and a code; the order of these five entries
        ' is what the index Arduino selects below.
        Me.cbDevice.Items.Add(New CustomData("Mega(ATMEGA1280)", 57600, "m1280"))
        Me.cbDevice.Items.Add(New CustomData("Duemilanove/Nano(ATmega328)", 57600, "m328p"))
        Me.cbDevice.Items.Add(New CustomData("Duemilanove/Nano(ATmega168)", 19200, "m168"))
        Me.cbDevice.Items.Add(New CustomData("Uno(ATmega328)", 115200, "m328p"))
        Me.cbDevice.Items.Add(New CustomData("Mega(ATMEGA2560)", 115200, "atmega2560"))
        ' Shows "???" when not connected, otherwise picks the label from FirmwareGRBL and Grbl_1x.
        Me.txtCurrFw.Text = IIf(Not Connected, "???", IIf(Not FirmwareGRBL, "Marlin", IIf(Grbl_1x, "Grbl 1.x", "Grbl 0.9")))
        ' Arduino must be -1 or 0..4, the positions of the entries just added.
        Me.cbDevice.SelectedIndex = Arduino
        Me.cbLanguage.Items.Clear()
        Me.cbLanguage.Items.Add(New CustomData("Italiano", 0, "it-IT"))
        Me.cbLanguage.Items.Add(New CustomData("English", 0, "en-US"))
        Me.cbLanguage.Items.Add(New CustomData("Français", 0, "fr-FR"))
        Me.cbLanguage.Items.Add(New CustomData("Deutsch", 0, "de-DE"))
        For I = 0 To Me.cbLanguage.Items.Count - 1
            ' The saved Culture is compared with each entry's culture code; if none matches, no
            ' language is selected.
            If DirectCast(Me.cbLanguage.Items(I), CustomData).ItemData = Culture Then
                Me.cbLanguage.SelectedIndex = I
                Exit For
            End If
        Next
        Me.nudBorder.Value = Math.Min(Me.nudBorder.Maximum, Math.Max(Me.nudBorder.Minimum, OptimizedBorder))
        Me.rbFirmwareGRBL.Checked = FirmwareGRBL
        Me.rbFirmwareMarlin.Checked = Not FirmwareGRBL
        Me.txtFirmware.Text = IIf(Firmware.Trim.Length = 0, Application.StartupPath & "\Resources\ROM\j-tech_grbl.hex", Firmware)
        Me.txtFirmwareID.Text = FirmwareID
        Me.txtFwVersion.Text = FirmwareVersion
        Me.rbLaserMode.Checked = LaserMode
        Me.rbCNCMode.Checked = Not LaserMode
        Me.rb106_1.Checked = Not M106Std
        Me.rb106_255.Checked = M106Std
        Me.nudZ0.Value = Math.Max(nudZ0.Minimum, Math.Min(nudZ0.Maximum, Z0))
        Me.nudZ255.Value = Math.Max(nudZ255.Minimum, Math.Min(nudZ255.Maximum, Z255))
        Me.nudZFocus.Value = Math.Max(nudZFocus.Minimum, Math.Min(nudZFocus.Maximum, ZFocus))
        Me.gbV1x.Visible = Connected
        Me.gbV1x.Enabled = Grbl_1x
        ' Keeps the values as they were before the user edits anything in the dialog.
        MaxPowerOld = MaxPower
        LaserModeOld = GrblLaserMode
        Me.nudMaxPower.Value = MaxPower
        Me.chkLaserMode.Checked = GrblLaserMode
        Me.chkDynamicPower.Checked = GrblDynamicPower
        ' Dynamic power can only be changed while laser mode is checked.
        chkDynamicPower.Enabled = chkLaserMode.Checked

        FillParams()
        Dim app As String
        Dim prf() As String
        txtHeader.Text = ""
        For Each app In Header
            txtHeader.Text &= app & vbCrLf
        Next
        txtFooter.Text = ""
        For Each app In Footer
            txtFooter.Text &= app & vbCrLf
        Next
        dgvProfili.Rows.Clear()
        dgvProfili.RowCount = 1
        For Each app In Profiles
            ' A profile line holds seven colon-separated fields. A line with fewer raises an index
            ' error inside the Try, and no row is added for it.
            prf = app.Split(":")
            Try
                Me.dgvProfili.Rows.Add(prf(0).Trim, _
                                   prf(1).Trim, _
                                   prf(2).Trim, _
                                   prf(3).Trim, _
                                   prf(4).Trim, _
                                   prf(5).Trim, _
                                   prf(6).Trim)
            Catch
            End Try
        Next
        Me.dgvLookup.Rows.Clear()
        Me.dgvLookup.RowCount = 0
        For I = 0 To 8
            ' The first column is I*32 capped at 255, giving 0, 32, …, 224 and then 255 instead of
            ' 256 for I = 8.
            Me.dgvLookup.Rows.Add(Math.Min(255, I * 32), LookupTable(I))
        Next
        Call GraphUpdate()
        ' New Integer(8) has nine elements, indices 0..8, one for each lookup entry copied below.
        PowerCurve.Map = New Integer(8) {}
        PowerCurve.Name = ""
        For I = 0 To 8
            PowerCurve.Map(I) = LookupTable(I)
        Next
        ' ColorMap holds up to eight semicolon-separated values, each clamped to 0..100. A missing
        ' or non-numeric entry is caught, and that control keeps the default set in Load.
        A = ColorMap.Split(";")
        I = 0
        Do
            Try
                Me.nudClr(I).Value = Math.Max(0, Math.Min(100, CInt(A(I))))
            Catch
            End Try
            I += 1
        Loop Until I > 7
        Me.chkOrto.Checked = OrtoScan
        ' The control shows the resolution times 100. For example, 0.25 is shown as 25. ArcResol
        ' below uses the same scale.
        Me.nudVectResol.Value = Math.Min(Me.nudVectResol.Maximum, Math.Max(Me.nudVectResol.Minimum, VectResol * 100))
        ' At most one of these four is checked, the one matching VectSorted.
        Me.rbSortXY.Checked = VectSorted = SortType.XY
        Me.rbSortX.Checked = VectSorted = SortType.X
        Me.rbSortY.Checked = VectSorted = SortType.Y
        Me.rbSortNO.Checked = VectSorted = SortType.No
        Me.rbGFullRes.Checked = FullResG
        Me.rbGRasterRes.Checked = Not FullResG
        ' FullResPix 1, 2 and 3 select original, raster and maximum resolution; for example, 2
        ' gives case 1, raster. Any other value falls back to maximum.
        Select Case FullResPix - 1
            Case 0 : Me.rbPixOrigRes.Checked = True
            Case 1 : Me.rbPixRasterRes.Checked = True
            Case 2 : Me.rbPixMaxRes.Checked = True
            Case Else : Me.rbPixMaxRes.Checked = True
        End Select
        Me.chkContourOnly.Checked = ContourOnly
        Me.nudVectThr.Value = Math.Min(255, Math.Max(0, VectThreshold))
        ' CInt rounds before clamping to 1..64, so 0.4 becomes 0 and is raised to 1.
        Me.nudHisteresis.Value = Math.Min(64, Math.Max(1, CInt(Histeresis)))
        Me.nudApproxResol.Value = Math.Min(Me.nudApproxResol.Maximum, Math.Max(Me.nudApproxResol.Minimum, ArcResol * 100))
        Me.chkArcApprox.Checked = ArcApprox
        Me.lblNoConn.Visible = Not Connected
        Me.panConn.Enabled = Connected
        Filling = False
        ' The form is left with no result after loading.
        DialogResult = DialogResult.None
    End Sub

    ''' <summary>The controller's settings, CurrParam, into the grid.</summary>
    Private Sub FillParams()
        Dim I As Integer
        ' Entries with a negative P are skipped. The default value has commas turned into dots, so
        ' "0,5" under a comma-decimal culture shows as "0.5". P is shown with a "$" prefix, for
        ' example 110 as "$110", and the last column starts empty.
        For I = 0 To CurrParam.Length - 1
            If CurrParam(I).P >= 0 Then
                dgvParam.Rows.Add(CurrParam(I).Name, _
                                  CurrParam(I).Um, _
                                  CurrParam(I).def.ToString.Replace(",", "."), _
                                  "$" & CurrParam(I).P.ToString, _
                                  "")
            End If
        Next
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Forms to close are gathered first and closed afterwards, because closing a form inside the
    ''' For Each would change OpenForms during enumeration and raise an error. The start form is
    ''' shown before the others are closed. The Tag test ignores case, so any Tag containing "setup"
    ''' keeps that form open.
    ''' </summary>
    Private Sub frmOptions_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If MustRestart Then
            F_Main.Form(-1)
            F_Main.Conn(False)
            Dim ToClose() As Form
            Dim i As Integer = 0
            For Each f As Form In My.Application.OpenForms
                If f.Tag Is Nothing OrElse Not f.Tag.ToString.ToLower.Contains("setup") Then
                    ' The array is grown one slot past the entries filled, so its last element
                    ' stays Nothing. That is why each entry is checked below.
                    ReDim Preserve ToClose(i + 1)
                    ToClose(i) = f
                    i += 1
                End If
            Next
            Dim sfs As New frmStart
            sfs.Show()
            For i = 0 To ToClose.Length - 1
                If ToClose(i) IsNot Nothing Then
                    ToClose(i).Close()
                    ToClose(i).Dispose()
                End If
            Next
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Loaded = False
        ' Firmware code 1 for GRBL and 2 otherwise; RemoveTab keeps pages whose Tag contains that
        ' code followed by a comma, or "*".
        Dim fwId As Integer = IIf(FirmwareGRBL, 1, 2)
        For Each C As Control In Me.Controls
            If TypeOf (C) Is TabControl Then RemoveTab(CType(C, TabControl), fwId)
        Next
        For I As Integer = 0 To 7
            ColorShape(I) = New PictureBox
            ColorShape(I).Parent = Me.gbColorMap
            ColorShape(I).Left = pbRef.Left
            ColorShape(I).Top = pbRef.Top + (I * 30)
            ColorShape(I).Size = pbRef.Size
            ColorShape(I).BackColor = Color.FromArgb(255, IIf((I And 1) > 0, 255, 0), IIf((I And 2) > 0, 255, 0), IIf((I And 4) > 0, 255, 0))
            TxtClr(I) = New TextBox
            TxtClr(I).Parent = Me.gbColorMap
            TxtClr(I).Left = txtClrRef.Left
            TxtClr(I).Top = txtClrRef.Top + (I * 30)
            TxtClr(I).Size = txtClrRef.Size
            TxtClr(I).TextAlign = HorizontalAlignment.Center
            ' A capital letter marks a channel that is on, a lowercase letter one that is off, so
            ' I = 5 shows "R g B".
            TxtClr(I).Text = IIf(ColorShape(I).BackColor.R > 0, "R", "r") & " " & IIf(ColorShape(I).BackColor.G > 0, "G", "g") & " " & IIf(ColorShape(I).BackColor.B > 0, "B", "b")
            nudClr(I) = New NumericUpDown
            nudClr(I).Parent = Me.gbColorMap
            nudClr(I).Left = nudRef.Left
            nudClr(I).Top = nudRef.Top + (I * 30)
            nudClr(I).Size = nudRef.Size
            nudClr(I).Minimum = 0
            nudClr(I).Maximum = 100
            ' Defaults fall from 100 to 0 in steps of 100/7, rounded up before subtracting: I = 1
            ' gives 100 − 15 = 85, I = 7 gives 0.
            nudClr(I).Value = 100 - Math.Ceiling(I * 14.285714285714286)
            ' The first and last rows stay fixed at their defaults, 100 and 0, unless FillForms
            ' loads other values from ColorMap.
            nudClr(I).ReadOnly = (I = 0) Or (I = 7)
            nudClr(I).Enabled = Not ((I = 0) Or (I = 7))
            lblClr(I) = New Label
            lblClr(I).Parent = Me.gbColorMap
            lblClr(I).Left = lblColRef.Left
            lblClr(I).Top = lblColRef.Top + (I * 30)
            lblClr(I).Size = lblColRef.Size
        Next
        ' The reference controls are only the rows' templates.
        pbRef.Visible = False
        txtClrRef.Visible = False
        nudRef.Visible = False
        ' The Marlin choice is enabled only when the Option1 bit is set in Functionality.
        Me.rbFirmwareMarlin.Enabled = 0 <> (AppDesc.Functionality And AppDesc.FunctionalityType.Option1)
        Call FillForms()
        Loaded = True
    End Sub

    ''' <summary>
    ''' A negative code leaves the tabs untouched. Pages are visited from last to first, so removing
    ''' one does not shift the indices still to be visited. Tab controls inside a kept page are
    ''' pruned the same way.
    ''' </summary>
    Private Sub RemoveTab(ByVal Tc As TabControl, Optional ByVal TableCode As Integer = -1)
        If TableCode < 0 Then
            Exit Sub
        End If
        Dim I As Integer = Tc.TabPages.Count - 1
        Do Until I < 0
            ' InStr returns a position, and any nonzero result from the Or counts as a match.
            If InStr(Tc.TabPages(I).Tag, TableCode.ToString & ",") Or InStr(Tc.TabPages(I).Tag, "*") Then
                For Each c As Control In Tc.TabPages(I).Controls
                    If TypeOf (c) Is TabControl Then RemoveTab(c, TableCode)
                Next
            Else
                Tc.TabPages.Remove(Tc.TabPages(I))
            End If
            I -= 1
        Loop
    End Sub

End Class
