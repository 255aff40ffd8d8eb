''' <summary>
''' The main window: a menu, the image window frmImage inside it, and a status bar with the
''' program's version and its messages.
''' </summary>
Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents stbStatus As New StatusStrip
    Friend stbPanelInfo As New ToolStripStatusLabel
    Friend stbPanelVersion As New ToolStripStatusLabel
    Friend WithEvents mnuMain As New MenuStrip
    Friend WithEvents mnuExit As New ToolStripMenuItem("Exit")
    Friend WithEvents mnuOptions As New ToolStripMenuItem("Options...")
    Friend WithEvents mnuColor As New ToolStripMenuItem("Colours...")
    Friend WithEvents mnuAbout As New ToolStripMenuItem("About...")
    Private pnlHost As New Panel
    Public FImage As frmImage

    Private Delegate Sub _Info(ByVal Text As String)

    Public Sub New()
        Text = "RobotLaser"
        Size = New Size(1024, 740)
        stbPanelInfo.Spring = True
        stbPanelInfo.TextAlign = ContentAlignment.MiddleLeft
        pnlHost.Dock = DockStyle.Fill
        stbStatus.Items.AddRange(New ToolStripItem() {stbPanelInfo, stbPanelVersion})
        mnuMain.Items.Add(New ToolStripMenuItem("File", Nothing, mnuExit))
        mnuMain.Items.Add(New ToolStripMenuItem("Tools", Nothing, mnuOptions, mnuColor))
        mnuMain.Items.Add(New ToolStripMenuItem("Help", Nothing, mnuAbout))
        Controls.Add(pnlHost)
        Controls.Add(stbStatus)
        Controls.Add(mnuMain)
        MainMenuStrip = mnuMain
    End Sub

    ''' <summary>Shows Text in the status bar, also when called from another thread.</summary>
    Public Sub Info(ByVal Text As String)
        If InvokeRequired Then
            BeginInvoke(New _Info(AddressOf Info), Text)
            Return
        End If
        stbPanelInfo.Text = Text
    End Sub

    ''' <summary>Form(n) shows the image window inside the main window; Form(-1) closes it.</summary>
    Public Sub Form(ByVal n As Integer)
        If n < 0 Then
            If FImage IsNot Nothing Then FImage.Close()
            FImage = Nothing
            Return
        End If
        If FImage Is Nothing OrElse FImage.IsDisposed Then
            FImage = New frmImage
            FImage.TopLevel = False
            FImage.FormBorderStyle = FormBorderStyle.None
            FImage.Dock = DockStyle.Fill
            pnlHost.Controls.Add(FImage)
        End If
        FImage.Show()
    End Sub

    ''' <summary>Hands the connection state on to the image window and shows it in the status bar.</summary>
    Public Sub Conn(ByVal Ok As Boolean)
        If FImage IsNot Nothing Then FImage.Conn(Ok)
        Info(If(Ok, "Connected", "Not connected: " & Grbl.LastError))
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        Form(0)
        Grbl.Connect()
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.WinState = WindowState
        If WindowState = FormWindowState.Normal Then
            My.Settings.WinLoc = Location
            My.Settings.WinSize = Size
        End If
        UpdateCfg()
        SerPort.Close()
    End Sub

    Private Sub mnuOptions_Click(sender As Object, e As EventArgs) Handles mnuOptions.Click
        Using F As New frmOptions
            F.ShowDialog()
        End Using
    End Sub

    ''' <summary>The colour chosen and its power go to the status bar.</summary>
    Private Sub mnuColor_Click(sender As Object, e As EventArgs) Handles mnuColor.Click
        Using F As New frmColor
            If F.ShowDialog() = DialogResult.OK Then Info("Colour " & F.Clr.Name & " : " & F.Pwr.ToString & " %")
        End Using
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click
        Using F As New frmAbout
            F.ShowDialog()
        End Using
    End Sub

    Private Sub mnuExit_Click(sender As Object, e As EventArgs) Handles mnuExit.Click
        Close()
    End Sub

End Class
