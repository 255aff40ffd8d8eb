Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "OK and Apply"
    ''' <summary>
    ''' Under Mono a button's DialogResult closes the dialog before its Click runs; OK sets the
    ''' result itself once the pages are saved, so that FormClosed sees MustRestart.
    ''' </summary>
    Private Sub frmOptions_LoadOK(sender As Object, e As EventArgs) Handles MyBase.Load
        btnOK.DialogResult = DialogResult.None
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Saving comes first so that MustRestart is already set when the DialogResult assignment
        ' and Close raise frmOptions_FormClosed, which rebuilds the open forms only when
        ' MustRestart is True.
        SaveForms()
        DialogResult = DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Apply saves without closing, so a restart flagged by MustRestart waits until the dialog
    ''' closes, because only FormClosed acts on it.
    ''' </summary>
    Private Sub btnApply_Click(sender As Object, e As EventArgs) Handles btnApply.Click
        SaveForms()
    End Sub

    ''' <summary>
    ''' Writes every page back into the configuration and saves it; a change of language or
    ''' firmware sets MustRestart.
    ''' </summary>
    Private Sub SaveForms()
        ' PortCfg rebuilds the six fields in the order FillForms splits them, so saving and
        ' reloading keeps each combo's value in its own field.
        SerialPortCfg = PortCfg()
        SerTimeOut = CSng(udReaderTO.Value)
        ' The board is kept as an index, so it must stay aligned with the five entries FillForms
        ' adds to cbDevice; with nothing selected, the index stored is -1.
        Arduino = cbDevice.SelectedIndex
        ' Languages are compared by the culture code in ItemData; with no entry selected, Culture
        ' and MustRestart keep their values.
        If cbLanguage.SelectedItem IsNot Nothing AndAlso DirectCast(cbLanguage.SelectedItem, CustomData).ItemData <> Culture Then
            Culture = DirectCast(cbLanguage.SelectedItem, CustomData).ItemData
            MustRestart = True
        End If
        OptimizedBorder = CInt(nudBorder.Value)
        Histeresis = CSng(nudHisteresis.Value)
        ' The comparison must come before the assignment below, or a switch between GRBL and
        ' Marlin would never be seen.
        If rbFirmwareGRBL.Checked <> FirmwareGRBL Then MustRestart = True
        FirmwareGRBL = rbFirmwareGRBL.Checked
        Firmware = txtFirmware.Text
        FirmwareID = txtFirmwareID.Text
        FirmwareVersion = txtFwVersion.Text
        LaserMode = rbLaserMode.Checked
        Z0 = CSng(nudZ0.Value)
        Z255 = CSng(nudZ255.Value)
        ZFocus = CSng(nudZFocus.Value)
        ' Grbl 1.x keeps its highest power ($30) and laser mode ($32) itself.
        If Connected AndAlso Grbl_1x Then
            ' MaxPower changes only when the controller answers exactly "ok"; on any other answer
            ' it keeps its value, MaxPowerOld is reset to it below, and the next Apply sends the
            ' same change again.
            If nudMaxPower.Value <> MaxPowerOld AndAlso Grbl.Send("$30=" & nudMaxPower.Value.ToString) = "ok" Then MaxPower = CInt(nudMaxPower.Value)
            If chkLaserMode.Checked <> LaserModeOld AndAlso Grbl.Send("$32=" & If(chkLaserMode.Checked, "1", "0")) = "ok" Then GrblLaserMode = chkLaserMode.Checked
            MaxPowerOld = MaxPower
            LaserModeOld = GrblLaserMode
        End If
        GrblDynamicPower = chkDynamicPower.Checked
        Header = Rows(txtHeader.Text)
        Footer = Rows(txtFooter.Text)
        ' Profiles is rebuilt from scratch: each row with a first cell becomes its cells joined by
        ' " : ", which FillForms splits on ":" and trims; rows with an empty first cell and the
        ' new-row placeholder are dropped.
        Profiles = New List(Of String)
        For Each R As DataGridViewRow In dgvProfili.Rows
            If Not R.IsNewRow AndAlso R.Cells(0).Value IsNot Nothing Then
                Dim Fields As New List(Of String)
                For Each C As DataGridViewCell In R.Cells
                    Fields.Add(Convert.ToString(C.Value))
                Next
                Profiles.Add(String.Join(" : ", Fields))
            End If
        Next
        ' The nine points match the rows FillForms adds; Val reads the leading number of the cell
        ' text and gives 0 for empty or non-numeric text, e.g. "128abc" gives 128.
        For I As Integer = 0 To 8
            LookupTable(I) = CInt(Val(Convert.ToString(dgvLookup.Item(1, I).Value)))
        Next
        ' All eight percentages are copied, including the fixed rows 0 and 7, and joined with ";"
        ' into ColorMap, which FillForms splits on the same character.
        For I As Integer = 0 To 7
            CMap(I) = CInt(nudClr(I).Value)
        Next
        ColorMap = String.Join(";", CMap)
        OrtoScan = chkOrto.Checked
        ' The control shows the resolution times 100, so dividing reverses FillForms, e.g. 25 is
        ' stored as 0.25; ArcResol below works the same way.
        VectResol = CSng(nudVectResol.Value / 100)
        ' Anything other than X, Y or No falls through to XY, including the case where no button
        ' is checked.
        VectSorted = If(rbSortX.Checked, SortType.X, If(rbSortY.Checked, SortType.Y, If(rbSortNO.Checked, SortType.No, SortType.XY)))
        FullResG = rbGFullRes.Checked
        ' Original resolution gives 1, raster 2 and anything else 3, the codes FillForms maps back
        ' to the buttons.
        FullResPix = If(rbPixOrigRes.Checked, 1, If(rbPixRasterRes.Checked, 2, 3))
        ContourOnly = chkContourOnly.Checked
        VectThreshold = CInt(nudVectThr.Value)
        ArcResol = CSng(nudApproxResol.Value / 100)
        ArcApprox = chkArcApprox.Checked
        UpdateCfg()
    End Sub

    ''' <summary>
    ''' Splitting on CR and LF separately with RemoveEmptyEntries means a CRLF ending yields no
    ''' empty entry; each line is trimmed, and blank lines are dropped.
    ''' </summary>
    Private Shared Function Rows(Text As String) As List(Of String)
        Dim Out As New List(Of String)
        For Each L As String In Text.Split(New String() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If L.Trim <> "" Then Out.Add(L.Trim)
        Next
        Return Out
    End Function

    ''' <summary>The serial settings of the combos, "port,baud,parity,data bits,stop bits,handshake".</summary>
    Private Function PortCfg() As String
        ' An empty combo still gives its field between commas, so the later fields keep their
        ' positions.
        Return String.Join(",", {cboPort.Text, cboBaud.Text, cboParity.Text, cboData.Text, cboStop.Text, cboHsk.Text})
    End Function
#End Region

#Region "Firmware"
    ''' <summary>
    ''' Both buttons share this handler; each group is enabled only while its own firmware is
    ''' checked.
    ''' </summary>
    Private Sub rbFirmware_CheckedChanged(sender As Object, e As EventArgs) Handles rbFirmwareGRBL.CheckedChanged, rbFirmwareMarlin.CheckedChanged
        gbGRBL.Enabled = rbFirmwareGRBL.Checked
        gbMarlin.Enabled = rbFirmwareMarlin.Checked
    End Sub

    Private Sub rbMode_CheckedChanged(sender As Object, e As EventArgs) Handles rbLaserMode.CheckedChanged, rbCNCMode.CheckedChanged
        panLaser.Visible = rbLaserMode.Checked
        panCNC.Visible = rbCNCMode.Checked
    End Sub

    Private Sub btnBrowseFirmware_Click(sender As Object, e As EventArgs) Handles btnBrowseFirmware.Click
        Using Dlg As New OpenFileDialog
            Dlg.Filter = "Firmware|*.hex|All|*.*"
            ' Only a confirmed choice replaces the path; cancelling keeps the current text.
            If Dlg.ShowDialog() = DialogResult.OK Then txtFirmware.Text = Dlg.FileName
        End Using
    End Sub

    ''' <summary>avrdude's arguments: the board's part and baud rate, its boot loader's programmer and the configured port.</summary>
    Friend Function FlashArguments() As String
        ' ItemData gives the part for -p and Value the baud rate, as set in FillForms; a board
        ' must be selected. The port is the first field of the saved SerialPortCfg, not the
        ' combos, so a port change reaches avrdude only after Apply or OK.
        Dim Board As CustomData = DirectCast(cbDevice.SelectedItem, CustomData)
        Return String.Format("-p {0} -c arduino -P {1} -b {2} -D -U flash:w:""{3}"":i", Board.ItemData, SerialPortCfg.Split(","c)(0), Board.Value, txtFirmware.Text)
    End Function

    ''' <summary>Runs avrdude on the configured port, closed meanwhile, and shows its output.</summary>
    Private Sub btnFlash_Click(sender As Object, e As EventArgs) Handles btnFlash.Click
        ' The port is closed first because avrdude opens the same serial device; this method does
        ' not reopen it.
        SerPort.Close()
        Dim Info As New ProcessStartInfo("avrdude", FlashArguments())
        Info.UseShellExecute = False
        Info.RedirectStandardError = True
        Info.RedirectStandardOutput = True
        Try
            Using P As Process = Process.Start(Info)
                ' Both streams are read to their end before WaitForExit, and error output is shown
                ' ahead of standard output.
                Dim Output As String = P.StandardError.ReadToEnd() & P.StandardOutput.ReadToEnd()
                P.WaitForExit()
                rtbResponse.Text = "avrdude " & FlashArguments() & vbLf & Output & vbLf & "exit code " & P.ExitCode
            End Using
        Catch ex As Exception
            ' Any failure to start, such as avrdude not being found, shows the exception's message
            ' instead.
            rtbResponse.Text = "avrdude: " & ex.Message
        End Try
        ' The Serial tab is selected so that the output in rtbResponse is in view.
        tabOptions.SelectedTab = tcSerial
    End Sub
#End Region

#Region "Power curve"
    Private Sub btnResetLinear_Click(sender As Object, e As EventArgs) Handles btnResetLinear.Click
        For I As Integer = 0 To 8
            ' The linear curve falls from full power to zero: I=0 gives 256, clamped to 255; I=1
            ' gives 224; I=4 gives 128; and I=8 gives 0.
            dgvLookup.Item(1, I).Value = Math.Min(255, 256 - I * 32)
        Next
        txtPowerName.Text = "Linear"
        GraphUpdate()
    End Sub

    Private Sub btnResetOptimized_Click(sender As Object, e As EventArgs) Handles btnResetOptimized.Click
        Using F As New frmPwrCurves
            ' Cancelling the curves dialog leaves the grid unchanged; on OK, the grid takes the
            ' nine entries of PowerCurve.Map and the curve's name.
            If F.ShowDialog() <> DialogResult.OK Then Exit Sub
        End Using
        For I As Integer = 0 To 8
            dgvLookup.Item(1, I).Value = PowerCurve.Map(I)
        Next
        txtPowerName.Text = PowerCurve.Name
        GraphUpdate()
    End Sub
#End Region

#Region "Controller"
    ''' <summary>Opens the port of the combos and shows the answer: green for GRBL, yellow for another, red for none.</summary>
    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' The combos' settings are swapped into SerialPortCfg only for this connection attempt and
        ' then restored, so testing saves nothing; Apply or OK does.
        Dim Kept As String = SerialPortCfg
        SerialPortCfg = PortCfg()
        Dim Welcome As String = Grbl.Connect()
        SerialPortCfg = Kept
        rtbResponse.Text = If(Welcome = "", "Not connected: " & Grbl.LastError, Welcome)
        picGreen.Visible = Welcome.StartsWith("Grbl")
        picYellow.Visible = Welcome <> "" And Not picGreen.Visible
        picRed.Visible = Welcome = ""
        ' These follow Connected rather than the answer, so the parameter panel reflects the
        ' connection state after the attempt.
        lblNoConn.Visible = Not Connected
        panConn.Enabled = Connected
    End Sub

    Private Sub btnLoadParam_Click(sender As Object, e As EventArgs) Handles btnLoadParam.Click
        ' The parameters are read again first; the grid is cleared because FillParams only appends
        ' rows.
        Grbl.ReadParams()
        dgvParam.Rows.Clear()
        FillParams()
    End Sub

    ''' <summary>Sends each value that differs from the controller's, and shows its answer.</summary>
    Private Sub btnSaveParam_Click(sender As Object, e As EventArgs) Handles btnSaveParam.Click
        For Each R As DataGridViewRow In dgvParam.Rows
            ' Column 2 holds the typed value, column 3 the "$n" name and column 4 the answer; a
            ' comma becomes a point, so "0,5" is sent and compared as 0.5.
            Dim Value As String = Convert.ToString(R.Cells(2).Value).Replace(",", ".")
            ' Each row is matched to CurrParam by its "$" number; only a changed value is sent,
            ' and unchanged rows keep their column 4.
            For Each P As Grbl.ParamType In CurrParam
                ' The controller's value is kept as a Single, so the typed one is compared as one.
                If "$" & P.P = Convert.ToString(R.Cells(3).Value) AndAlso CSng(Val(Value)) <> P.def Then R.Cells(4).Value = Grbl.Send(R.Cells(3).Value & "=" & Value)
            Next
        Next
        ' CurrParam is refreshed so that the next save compares against what the controller now
        ' holds; the grid itself is not refilled.
        Grbl.ReadParams()
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        ' Grbl's $RST=$ restores its $ settings to their defaults, and the grid is then reloaded
        ' through the load button's handler.
        Grbl.Send("$RST=$")
        btnLoadParam_Click(btnLoadParam, EventArgs.Empty)
    End Sub

    ''' <summary>M106 S0-1 or S0-255: M106Std follows the choice.</summary>
    Private Sub rb106_1_CheckedChanged(sender As Object, e As EventArgs) Handles rb106_1.CheckedChanged
        ' Only this button's change is handled; the S0-255 button is its partner, so checking S0-1
        ' sets M106Std to False.
        M106Std = Not rb106_1.Checked
    End Sub

    Private Sub chkLaserMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkLaserMode.CheckedChanged
        ' Kept in step with FillForms, which applies the same rule when the dialog opens.
        chkDynamicPower.Enabled = chkLaserMode.Checked
    End Sub
#End Region

End Class
