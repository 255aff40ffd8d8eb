''' <summary>
''' Startup form that reads the configuration, enables a language radio button for each matching
''' folder beside the program, and waits for a choice only when the configured culture matches none
''' of them. The CultSel flag links the handlers: Load spins on it, and OK sets it after a radio
''' button has stored its folder name as the culture. Load then applies that culture to the thread,
''' builds and places the main form from saved settings, shows it and closes itself.
''' </summary>
Public Class frmStart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set when the configured culture matches a language folder or OK is pressed; Load cannot
    ''' continue until it is True.
    ''' </summary>
    Dim CultSel As Boolean = False

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim s As String

        ApplConst.ActivePrg = ApplConst.ProgCode.CONTROL
        ' "-DEF" anywhere in the command line, in any case, makes ReadCfg receive True.
        ReadCfg(InStr(Command.ToUpper, "-DEF") > 0)

        ' The language folders stand beside the program, whatever folder it was started in.
        For Each s In System.IO.Directory.GetDirectories(My.Application.Info.DirectoryPath)
            ' The "./" prefix lets each test match only at the start of the folder name;
            ' Substring(2) strips it again, so a folder "./en-US" tags rbEN with "en-US".
            s = "./" & System.IO.Path.GetFileName(s)
            If s.ToLower.StartsWith("./it") Then
                rbIT.Tag = s.Substring(2)
                rbIT.Enabled = True
                ' Case and surrounding spaces are ignored; if two folders share a prefix, the
                ' later one overwrites the Tag.
                CultSel = CultSel Or (ApplConst.Culture.ToLower.Trim = rbIT.Tag.ToString.ToLower.Trim)
            End If
            If s.ToLower.StartsWith("./en") Then
                rbEN.Tag = s.Substring(2)
                rbEN.Enabled = True
                CultSel = CultSel Or (ApplConst.Culture.ToLower.Trim = rbEN.Tag.ToString.ToLower.Trim)
            End If
            If s.ToLower.StartsWith("./fr") Then
                rbFR.Tag = s.Substring(2)
                rbFR.Enabled = True
                CultSel = CultSel Or (ApplConst.Culture.ToLower.Trim = rbFR.Tag.ToString.ToLower.Trim)
            End If
            If s.ToLower.StartsWith("./de") Then
                rbDE.Tag = s.Substring(2)
                rbDE.Enabled = True
                CultSel = CultSel Or (ApplConst.Culture.ToLower.Trim = rbDE.Tag.ToString.ToLower.Trim)
            End If
        Next

        If Not CultSel Then
            ' Under Mono, Load runs before the window is mapped, and only a new Show after Hide maps it.
            Me.Hide()
            Me.Show()
        End If
        ' DoEvents keeps the form responsive so the radio buttons and OK can run; Close ends the
        ' process instead.
        While Not CultSel
            Application.DoEvents()
        End While
        ' The chosen folder name must be a valid culture name, or the CultureInfo constructor
        ' throws.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(ApplConst.Culture)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(ApplConst.Culture)

        ApplConst.F_Main = New frmMain
        ApplConst.SoftVer = My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision

        ApplConst.F_Main.stbPanelVersion.Text = "Ver. " & ApplConst.SoftVer
        ApplConst.F_Main.stbPanelInfo.Text = "Startup"

        If My.Resources.SettingsPath <> "" Then
            CreatePath(My.Resources.SettingsPath, "\")
        End If

        ApplConst.F_Main.stbPanelInfo.Text = "Ready"
        ApplConst.F_Main.WindowState = My.Settings.WinState
        ' Saved location and size are applied only in Normal state.
        If ApplConst.F_Main.WindowState = FormWindowState.Normal Then
            ApplConst.F_Main.Location = My.Settings.WinLoc
            ApplConst.F_Main.Size = My.Settings.WinSize
        End If

        ApplConst.F_Main.Show()
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        CultSel = True
    End Sub


    Private Sub rbxx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbIT.CheckedChanged, rbFR.CheckedChanged, rbEN.CheckedChanged, rbDE.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            ' Only the newly checked button acts; the event from the button being unchecked is
            ' ignored.
            ApplConst.Culture = CType(sender, RadioButton).Tag
            btnOk.Enabled = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Application.Exit()
        End
    End Sub

End Class
