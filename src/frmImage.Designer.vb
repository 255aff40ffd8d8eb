Partial Class frmImage
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImage))
        Me.scRegolazioni = New System.Windows.Forms.SplitContainer()
        Me.txtSoglia = New System.Windows.Forms.TextBox()
        Me.tbSoglia = New System.Windows.Forms.TrackBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gbImg = New System.Windows.Forms.GroupBox()
        Me.lblGamma = New System.Windows.Forms.Label()
        Me.tBarGamma = New System.Windows.Forms.TrackBar()
        Me.lblBrightness = New System.Windows.Forms.Label()
        Me.tBarBrightness = New System.Windows.Forms.TrackBar()
        Me.lblContrast = New System.Windows.Forms.Label()
        Me.tBarContrast = New System.Windows.Forms.TrackBar()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.picImage = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.tlpTop = New System.Windows.Forms.TableLayoutPanel()
        Me.lblProfilo = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPowerAbs = New System.Windows.Forms.TextBox()
        Me.txtPowerPerc = New System.Windows.Forms.TextBox()
        Me.tbPower = New System.Windows.Forms.TrackBar()
        Me.tbSpeed = New System.Windows.Forms.TrackBar()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.rbFast = New System.Windows.Forms.RadioButton()
        Me.rbSlow = New System.Windows.Forms.RadioButton()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtSpeedAbs = New System.Windows.Forms.TextBox()
        Me.txtSpeedPerc = New System.Windows.Forms.TextBox()
        Me.btnProfiles = New System.Windows.Forms.Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudPace = New System.Windows.Forms.NumericUpDown()
        Me.nudRepeat = New System.Windows.Forms.NumericUpDown()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.nudMaxSpeed = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblPower = New System.Windows.Forms.Label()
        Me.chkOverride = New System.Windows.Forms.CheckBox()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.btnRef = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtRefY = New System.Windows.Forms.TextBox()
        Me.txtRefX = New System.Windows.Forms.TextBox()
        Me.gbDimensions = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnTestPosit = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblOriginY0 = New System.Windows.Forms.Label()
        Me.lblOriginX0 = New System.Windows.Forms.Label()
        Me.txtOriginX = New System.Windows.Forms.TextBox()
        Me.rbOr8 = New System.Windows.Forms.RadioButton()
        Me.rbOr3 = New System.Windows.Forms.RadioButton()
        Me.txtOriginY = New System.Windows.Forms.TextBox()
        Me.rbOr7 = New System.Windows.Forms.RadioButton()
        Me.rbOr2 = New System.Windows.Forms.RadioButton()
        Me.rbOr9 = New System.Windows.Forms.RadioButton()
        Me.rbOr1 = New System.Windows.Forms.RadioButton()
        Me.rbOr4 = New System.Windows.Forms.RadioButton()
        Me.rbOr6 = New System.Windows.Forms.RadioButton()
        Me.rbOr5 = New System.Windows.Forms.RadioButton()
        Me.cbDirthering = New System.Windows.Forms.ComboBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.txtRes = New System.Windows.Forms.TextBox()
        Me.cbLockRatio = New System.Windows.Forms.CheckBox()
        Me.label9 = New System.Windows.Forms.Label()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.ToolStripImage = New System.Windows.Forms.ToolStrip()
        Me.tsbLoad = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoadGCode = New System.Windows.Forms.ToolStripButton()
        Me.tsbGenerate = New System.Windows.Forms.ToolStripButton()
        Me.tsbViewGCode = New System.Windows.Forms.ToolStripButton()
        Me.tsbSaveGCode = New System.Windows.Forms.ToolStripButton()
        Me.tsbCornice = New System.Windows.Forms.ToolStripButton()
        Me.tsbSend = New System.Windows.Forms.ToolStripButton()
        Me.tsbPause = New System.Windows.Forms.ToolStripButton()
        Me.tsbHALT = New System.Windows.Forms.ToolStripButton()
        Me.tsbUnLock = New System.Windows.Forms.ToolStripButton()
        Me.tsbViewRaster = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTools = New System.Windows.Forms.ToolStrip()
        Me.tsbZoom = New System.Windows.Forms.ToolStripButton()
        Me.tsbRotRight = New System.Windows.Forms.ToolStripButton()
        Me.tsbRotLeft = New System.Windows.Forms.ToolStripButton()
        Me.tsbFlipVert = New System.Windows.Forms.ToolStripButton()
        Me.tsbFlipHor = New System.Windows.Forms.ToolStripButton()
        Me.tsbInvert = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbContour = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbReload = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tslModInfo = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.pb = New System.Windows.Forms.ProgressBar()
        Me.ToolStripScan = New System.Windows.Forms.ToolStrip()
        Me.tsbBiDir = New System.Windows.Forms.ToolStripButton()
        Me.tsbMonoDir = New System.Windows.Forms.ToolStripButton()
        Me.tsbSilhouette = New System.Windows.Forms.ToolStripButton()
        Me.tsbDotMode = New System.Windows.Forms.ToolStripButton()
        Me.tslPlaceHolder1 = New System.Windows.Forms.ToolStripLabel()
        Me.tsbAddBorder = New System.Windows.Forms.ToolStripButton()
        Me.tsbScanHor = New System.Windows.Forms.ToolStripButton()
        Me.tsbScanDiag = New System.Windows.Forms.ToolStripButton()
        Me.tsbScanVert = New System.Windows.Forms.ToolStripButton()
        Me.tslPlaceHolder2 = New System.Windows.Forms.ToolStripLabel()
        Me.tsbDXF = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdge = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtCoord = New System.Windows.Forms.TextBox()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.tmrLocked = New System.Windows.Forms.Timer(Me.components)
        CType(Me.scRegolazioni, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scRegolazioni.Panel1.SuspendLayout()
        Me.scRegolazioni.Panel2.SuspendLayout()
        Me.scRegolazioni.SuspendLayout()
        CType(Me.tbSoglia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbImg.SuspendLayout()
        CType(Me.tBarGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tBarBrightness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tBarContrast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tlpTop.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.tbPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        CType(Me.nudPace, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRepeat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel8.SuspendLayout()
        CType(Me.nudMaxSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.gbDimensions.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStripImage.SuspendLayout()
        Me.ToolStripTools.SuspendLayout()
        Me.ToolStripScan.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'scRegolazioni
        '
        resources.ApplyResources(Me.scRegolazioni, "scRegolazioni")
        Me.scRegolazioni.Name = "scRegolazioni"
        '
        'scRegolazioni.Panel1
        '
        Me.scRegolazioni.Panel1.Controls.Add(Me.txtSoglia)
        Me.scRegolazioni.Panel1.Controls.Add(Me.tbSoglia)
        Me.scRegolazioni.Panel1.Controls.Add(Me.Label1)
        '
        'scRegolazioni.Panel2
        '
        Me.scRegolazioni.Panel2.Controls.Add(Me.gbImg)
        '
        'txtSoglia
        '
        resources.ApplyResources(Me.txtSoglia, "txtSoglia")
        Me.txtSoglia.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSoglia.Name = "txtSoglia"
        '
        'tbSoglia
        '
        resources.ApplyResources(Me.tbSoglia, "tbSoglia")
        Me.tbSoglia.BackColor = System.Drawing.SystemColors.Window
        Me.tbSoglia.Maximum = 255
        Me.tbSoglia.Minimum = 1
        Me.tbSoglia.Name = "tbSoglia"
        Me.tbSoglia.TickFrequency = 10
        Me.tbSoglia.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tbSoglia.Value = 127
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'gbImg
        '
        Me.gbImg.Controls.Add(Me.lblGamma)
        Me.gbImg.Controls.Add(Me.tBarGamma)
        Me.gbImg.Controls.Add(Me.lblBrightness)
        Me.gbImg.Controls.Add(Me.tBarBrightness)
        Me.gbImg.Controls.Add(Me.lblContrast)
        Me.gbImg.Controls.Add(Me.tBarContrast)
        Me.gbImg.Controls.Add(Me.label4)
        Me.gbImg.Controls.Add(Me.label2)
        Me.gbImg.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.gbImg, "gbImg")
        Me.gbImg.Name = "gbImg"
        Me.gbImg.TabStop = False
        '
        'lblGamma
        '
        resources.ApplyResources(Me.lblGamma, "lblGamma")
        Me.lblGamma.Name = "lblGamma"
        '
        'tBarGamma
        '
        resources.ApplyResources(Me.tBarGamma, "tBarGamma")
        Me.tBarGamma.BackColor = System.Drawing.SystemColors.Window
        Me.tBarGamma.Maximum = 500
        Me.tBarGamma.Minimum = 1
        Me.tBarGamma.Name = "tBarGamma"
        Me.tBarGamma.TickFrequency = 22
        Me.tBarGamma.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.tBarGamma.Value = 50
        '
        'lblBrightness
        '
        resources.ApplyResources(Me.lblBrightness, "lblBrightness")
        Me.lblBrightness.Name = "lblBrightness"
        '
        'tBarBrightness
        '
        resources.ApplyResources(Me.tBarBrightness, "tBarBrightness")
        Me.tBarBrightness.BackColor = System.Drawing.SystemColors.Window
        Me.tBarBrightness.Maximum = 127
        Me.tBarBrightness.Minimum = -127
        Me.tBarBrightness.Name = "tBarBrightness"
        Me.tBarBrightness.TickFrequency = 10
        Me.tBarBrightness.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'lblContrast
        '
        resources.ApplyResources(Me.lblContrast, "lblContrast")
        Me.lblContrast.Name = "lblContrast"
        '
        'tBarContrast
        '
        resources.ApplyResources(Me.tBarContrast, "tBarContrast")
        Me.tBarContrast.BackColor = System.Drawing.SystemColors.Window
        Me.tBarContrast.Maximum = 127
        Me.tBarContrast.Minimum = -127
        Me.tBarContrast.Name = "tBarContrast"
        Me.tBarContrast.TickFrequency = 10
        Me.tBarContrast.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'label4
        '
        resources.ApplyResources(Me.label4, "label4")
        Me.label4.Name = "label4"
        '
        'label2
        '
        resources.ApplyResources(Me.label2, "label2")
        Me.label2.Name = "label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'picImage
        '
        Me.picImage.BackColor = System.Drawing.Color.Azure
        Me.picImage.Cursor = System.Windows.Forms.Cursors.Cross
        resources.ApplyResources(Me.picImage, "picImage")
        Me.picImage.Name = "picImage"
        Me.picImage.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.tlpTop, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.gbDimensions, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStripImage, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStripTools, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pb, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ToolStripScan, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.scRegolazioni, 3, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCoord, 3, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblFileType, 2, 5)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'tlpTop
        '
        resources.ApplyResources(Me.tlpTop, "tlpTop")
        Me.TableLayoutPanel1.SetColumnSpan(Me.tlpTop, 5)
        Me.tlpTop.Controls.Add(Me.lblProfilo, 3, 2)
        Me.tlpTop.Controls.Add(Me.Panel3, 1, 2)
        Me.tlpTop.Controls.Add(Me.tbPower, 1, 1)
        Me.tlpTop.Controls.Add(Me.tbSpeed, 2, 1)
        Me.tlpTop.Controls.Add(Me.Panel4, 2, 0)
        Me.tlpTop.Controls.Add(Me.Panel6, 2, 2)
        Me.tlpTop.Controls.Add(Me.btnProfiles, 3, 0)
        Me.tlpTop.Controls.Add(Me.Panel7, 3, 1)
        Me.tlpTop.Controls.Add(Me.Panel8, 2, 3)
        Me.tlpTop.Controls.Add(Me.Panel5, 1, 0)
        Me.tlpTop.Controls.Add(Me.Panel9, 3, 3)
        Me.tlpTop.Name = "tlpTop"
        '
        'lblProfilo
        '
        resources.ApplyResources(Me.lblProfilo, "lblProfilo")
        Me.lblProfilo.Name = "lblProfilo"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label6)
        Me.Panel3.Controls.Add(Me.txtPowerAbs)
        Me.Panel3.Controls.Add(Me.txtPowerPerc)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'txtPowerAbs
        '
        resources.ApplyResources(Me.txtPowerAbs, "txtPowerAbs")
        Me.txtPowerAbs.Name = "txtPowerAbs"
        '
        'txtPowerPerc
        '
        resources.ApplyResources(Me.txtPowerPerc, "txtPowerPerc")
        Me.txtPowerPerc.Name = "txtPowerPerc"
        '
        'tbPower
        '
        resources.ApplyResources(Me.tbPower, "tbPower")
        Me.tbPower.Maximum = 100
        Me.tbPower.Name = "tbPower"
        '
        'tbSpeed
        '
        resources.ApplyResources(Me.tbSpeed, "tbSpeed")
        Me.tbSpeed.LargeChange = 20
        Me.tbSpeed.Maximum = 100
        Me.tbSpeed.Minimum = 1
        Me.tbSpeed.Name = "tbSpeed"
        Me.tbSpeed.Value = 1
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.rbFast)
        Me.Panel4.Controls.Add(Me.rbSlow)
        Me.Panel4.Controls.Add(Me.lblSpeed)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'rbFast
        '
        resources.ApplyResources(Me.rbFast, "rbFast")
        Me.rbFast.Checked = True
        Me.rbFast.Name = "rbFast"
        Me.rbFast.TabStop = True
        Me.rbFast.UseVisualStyleBackColor = True
        '
        'rbSlow
        '
        resources.ApplyResources(Me.rbSlow, "rbSlow")
        Me.rbSlow.Name = "rbSlow"
        Me.rbSlow.UseVisualStyleBackColor = True
        '
        'lblSpeed
        '
        resources.ApplyResources(Me.lblSpeed, "lblSpeed")
        Me.lblSpeed.ForeColor = System.Drawing.Color.Blue
        Me.lblSpeed.Name = "lblSpeed"
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label12)
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.txtSpeedAbs)
        Me.Panel6.Controls.Add(Me.txtSpeedPerc)
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtSpeedAbs
        '
        resources.ApplyResources(Me.txtSpeedAbs, "txtSpeedAbs")
        Me.txtSpeedAbs.Name = "txtSpeedAbs"
        '
        'txtSpeedPerc
        '
        resources.ApplyResources(Me.txtSpeedPerc, "txtSpeedPerc")
        Me.txtSpeedPerc.Name = "txtSpeedPerc"
        '
        'btnProfiles
        '
        resources.ApplyResources(Me.btnProfiles, "btnProfiles")
        Me.btnProfiles.Name = "btnProfiles"
        Me.btnProfiles.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.nudPace)
        Me.Panel7.Controls.Add(Me.nudRepeat)
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'nudPace
        '
        resources.ApplyResources(Me.nudPace, "nudPace")
        Me.nudPace.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nudPace.Name = "nudPace"
        '
        'nudRepeat
        '
        resources.ApplyResources(Me.nudRepeat, "nudRepeat")
        Me.nudRepeat.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRepeat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudRepeat.Name = "nudRepeat"
        Me.nudRepeat.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.nudMaxSpeed)
        Me.Panel8.Controls.Add(Me.Label15)
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.Name = "Panel8"
        '
        'nudMaxSpeed
        '
        resources.ApplyResources(Me.nudMaxSpeed, "nudMaxSpeed")
        Me.nudMaxSpeed.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudMaxSpeed.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudMaxSpeed.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudMaxSpeed.Name = "nudMaxSpeed"
        Me.nudMaxSpeed.Value = New Decimal(New Integer() {5000, 0, 0, 0})
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblPower)
        Me.Panel5.Controls.Add(Me.chkOverride)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'lblPower
        '
        resources.ApplyResources(Me.lblPower, "lblPower")
        Me.lblPower.ForeColor = System.Drawing.Color.Blue
        Me.lblPower.Name = "lblPower"
        '
        'chkOverride
        '
        resources.ApplyResources(Me.chkOverride, "chkOverride")
        Me.chkOverride.Name = "chkOverride"
        Me.chkOverride.UseVisualStyleBackColor = True
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.btnRef)
        Me.Panel9.Controls.Add(Me.Label17)
        Me.Panel9.Controls.Add(Me.Label16)
        Me.Panel9.Controls.Add(Me.txtRefY)
        Me.Panel9.Controls.Add(Me.txtRefX)
        resources.ApplyResources(Me.Panel9, "Panel9")
        Me.Panel9.Name = "Panel9"
        '
        'btnRef
        '
        resources.ApplyResources(Me.btnRef, "btnRef")
        Me.btnRef.Name = "btnRef"
        Me.btnRef.UseVisualStyleBackColor = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'txtRefY
        '
        resources.ApplyResources(Me.txtRefY, "txtRefY")
        Me.txtRefY.Name = "txtRefY"
        '
        'txtRefX
        '
        resources.ApplyResources(Me.txtRefX, "txtRefX")
        Me.txtRefX.Name = "txtRefX"
        '
        'gbDimensions
        '
        Me.gbDimensions.Controls.Add(Me.GroupBox1)
        Me.gbDimensions.Controls.Add(Me.cbDirthering)
        Me.gbDimensions.Controls.Add(Me.label11)
        Me.gbDimensions.Controls.Add(Me.txtRes)
        Me.gbDimensions.Controls.Add(Me.cbLockRatio)
        Me.gbDimensions.Controls.Add(Me.label9)
        Me.gbDimensions.Controls.Add(Me.txtHeight)
        Me.gbDimensions.Controls.Add(Me.label8)
        Me.gbDimensions.Controls.Add(Me.txtWidth)
        resources.ApplyResources(Me.gbDimensions, "gbDimensions")
        Me.gbDimensions.Name = "gbDimensions"
        Me.gbDimensions.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnTestPosit)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblOriginY0)
        Me.GroupBox1.Controls.Add(Me.lblOriginX0)
        Me.GroupBox1.Controls.Add(Me.txtOriginX)
        Me.GroupBox1.Controls.Add(Me.rbOr8)
        Me.GroupBox1.Controls.Add(Me.rbOr3)
        Me.GroupBox1.Controls.Add(Me.txtOriginY)
        Me.GroupBox1.Controls.Add(Me.rbOr7)
        Me.GroupBox1.Controls.Add(Me.rbOr2)
        Me.GroupBox1.Controls.Add(Me.rbOr9)
        Me.GroupBox1.Controls.Add(Me.rbOr1)
        Me.GroupBox1.Controls.Add(Me.rbOr4)
        Me.GroupBox1.Controls.Add(Me.rbOr6)
        Me.GroupBox1.Controls.Add(Me.rbOr5)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnTestPosit
        '
        resources.ApplyResources(Me.btnTestPosit, "btnTestPosit")
        Me.btnTestPosit.Name = "btnTestPosit"
        Me.btnTestPosit.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'lblOriginY0
        '
        resources.ApplyResources(Me.lblOriginY0, "lblOriginY0")
        Me.lblOriginY0.Name = "lblOriginY0"
        '
        'lblOriginX0
        '
        resources.ApplyResources(Me.lblOriginX0, "lblOriginX0")
        Me.lblOriginX0.Name = "lblOriginX0"
        '
        'txtOriginX
        '
        resources.ApplyResources(Me.txtOriginX, "txtOriginX")
        Me.txtOriginX.Name = "txtOriginX"
        '
        'rbOr8
        '
        resources.ApplyResources(Me.rbOr8, "rbOr8")
        Me.rbOr8.Name = "rbOr8"
        Me.rbOr8.Tag = "8"
        Me.rbOr8.UseVisualStyleBackColor = True
        '
        'rbOr3
        '
        resources.ApplyResources(Me.rbOr3, "rbOr3")
        Me.rbOr3.Name = "rbOr3"
        Me.rbOr3.Tag = "3"
        Me.rbOr3.UseVisualStyleBackColor = True
        '
        'txtOriginY
        '
        resources.ApplyResources(Me.txtOriginY, "txtOriginY")
        Me.txtOriginY.Name = "txtOriginY"
        '
        'rbOr7
        '
        resources.ApplyResources(Me.rbOr7, "rbOr7")
        Me.rbOr7.Name = "rbOr7"
        Me.rbOr7.Tag = "7"
        Me.rbOr7.UseVisualStyleBackColor = True
        '
        'rbOr2
        '
        resources.ApplyResources(Me.rbOr2, "rbOr2")
        Me.rbOr2.Name = "rbOr2"
        Me.rbOr2.Tag = "2"
        Me.rbOr2.UseVisualStyleBackColor = True
        '
        'rbOr9
        '
        resources.ApplyResources(Me.rbOr9, "rbOr9")
        Me.rbOr9.Name = "rbOr9"
        Me.rbOr9.Tag = "9"
        Me.rbOr9.UseVisualStyleBackColor = True
        '
        'rbOr1
        '
        resources.ApplyResources(Me.rbOr1, "rbOr1")
        Me.rbOr1.Name = "rbOr1"
        Me.rbOr1.Tag = "1"
        Me.rbOr1.UseVisualStyleBackColor = True
        '
        'rbOr4
        '
        resources.ApplyResources(Me.rbOr4, "rbOr4")
        Me.rbOr4.Name = "rbOr4"
        Me.rbOr4.Tag = "4"
        Me.rbOr4.UseVisualStyleBackColor = True
        '
        'rbOr6
        '
        resources.ApplyResources(Me.rbOr6, "rbOr6")
        Me.rbOr6.Name = "rbOr6"
        Me.rbOr6.Tag = "6"
        Me.rbOr6.UseVisualStyleBackColor = True
        '
        'rbOr5
        '
        resources.ApplyResources(Me.rbOr5, "rbOr5")
        Me.rbOr5.Name = "rbOr5"
        Me.rbOr5.Tag = "5"
        Me.rbOr5.UseVisualStyleBackColor = True
        '
        'cbDirthering
        '
        resources.ApplyResources(Me.cbDirthering, "cbDirthering")
        Me.cbDirthering.FormattingEnabled = True
        Me.cbDirthering.Items.AddRange(New Object() {resources.GetString("cbDirthering.Items"), resources.GetString("cbDirthering.Items1"), resources.GetString("cbDirthering.Items2"), resources.GetString("cbDirthering.Items3")})
        Me.cbDirthering.Name = "cbDirthering"
        '
        'label11
        '
        resources.ApplyResources(Me.label11, "label11")
        Me.label11.Name = "label11"
        '
        'txtRes
        '
        resources.ApplyResources(Me.txtRes, "txtRes")
        Me.txtRes.Name = "txtRes"
        '
        'cbLockRatio
        '
        resources.ApplyResources(Me.cbLockRatio, "cbLockRatio")
        Me.cbLockRatio.Checked = True
        Me.cbLockRatio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbLockRatio.Name = "cbLockRatio"
        Me.cbLockRatio.UseVisualStyleBackColor = True
        '
        'label9
        '
        resources.ApplyResources(Me.label9, "label9")
        Me.label9.Name = "label9"
        '
        'txtHeight
        '
        resources.ApplyResources(Me.txtHeight, "txtHeight")
        Me.txtHeight.Name = "txtHeight"
        '
        'label8
        '
        resources.ApplyResources(Me.label8, "label8")
        Me.label8.Name = "label8"
        '
        'txtWidth
        '
        resources.ApplyResources(Me.txtWidth, "txtWidth")
        Me.txtWidth.Name = "txtWidth"
        '
        'ToolStripImage
        '
        resources.ApplyResources(Me.ToolStripImage, "ToolStripImage")
        Me.ToolStripImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbLoad, Me.tsbLoadGCode, Me.tsbGenerate, Me.tsbViewGCode, Me.tsbSaveGCode, Me.tsbCornice, Me.tsbSend, Me.tsbPause, Me.tsbHALT, Me.tsbUnLock, Me.tsbViewRaster})
        Me.ToolStripImage.Name = "ToolStripImage"
        Me.TableLayoutPanel1.SetRowSpan(Me.ToolStripImage, 4)
        '
        'tsbLoad
        '
        resources.ApplyResources(Me.tsbLoad, "tsbLoad")
        Me.tsbLoad.Name = "tsbLoad"
        '
        'tsbLoadGCode
        '
        resources.ApplyResources(Me.tsbLoadGCode, "tsbLoadGCode")
        Me.tsbLoadGCode.Name = "tsbLoadGCode"
        '
        'tsbGenerate
        '
        resources.ApplyResources(Me.tsbGenerate, "tsbGenerate")
        Me.tsbGenerate.Name = "tsbGenerate"
        '
        'tsbViewGCode
        '
        resources.ApplyResources(Me.tsbViewGCode, "tsbViewGCode")
        Me.tsbViewGCode.Name = "tsbViewGCode"
        '
        'tsbSaveGCode
        '
        resources.ApplyResources(Me.tsbSaveGCode, "tsbSaveGCode")
        Me.tsbSaveGCode.Name = "tsbSaveGCode"
        '
        'tsbCornice
        '
        resources.ApplyResources(Me.tsbCornice, "tsbCornice")
        Me.tsbCornice.Name = "tsbCornice"
        '
        'tsbSend
        '
        resources.ApplyResources(Me.tsbSend, "tsbSend")
        Me.tsbSend.Name = "tsbSend"
        '
        'tsbPause
        '
        resources.ApplyResources(Me.tsbPause, "tsbPause")
        Me.tsbPause.Name = "tsbPause"
        '
        'tsbHALT
        '
        resources.ApplyResources(Me.tsbHALT, "tsbHALT")
        Me.tsbHALT.Name = "tsbHALT"
        '
        'tsbUnLock
        '
        resources.ApplyResources(Me.tsbUnLock, "tsbUnLock")
        Me.tsbUnLock.Name = "tsbUnLock"
        '
        'tsbViewRaster
        '
        resources.ApplyResources(Me.tsbViewRaster, "tsbViewRaster")
        Me.tsbViewRaster.Name = "tsbViewRaster"
        '
        'ToolStripTools
        '
        resources.ApplyResources(Me.ToolStripTools, "ToolStripTools")
        Me.ToolStripTools.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbZoom, Me.tsbRotRight, Me.tsbRotLeft, Me.tsbFlipVert, Me.tsbFlipHor, Me.tsbInvert, Me.ToolStripSeparator1, Me.tsbContour, Me.ToolStripSeparator2, Me.tsbReload, Me.ToolStripSeparator3, Me.tslModInfo, Me.ToolStripSeparator4})
        Me.ToolStripTools.Name = "ToolStripTools"
        Me.TableLayoutPanel1.SetRowSpan(Me.ToolStripTools, 3)
        '
        'tsbZoom
        '
        resources.ApplyResources(Me.tsbZoom, "tsbZoom")
        Me.tsbZoom.Name = "tsbZoom"
        '
        'tsbRotRight
        '
        resources.ApplyResources(Me.tsbRotRight, "tsbRotRight")
        Me.tsbRotRight.Name = "tsbRotRight"
        '
        'tsbRotLeft
        '
        resources.ApplyResources(Me.tsbRotLeft, "tsbRotLeft")
        Me.tsbRotLeft.Name = "tsbRotLeft"
        '
        'tsbFlipVert
        '
        resources.ApplyResources(Me.tsbFlipVert, "tsbFlipVert")
        Me.tsbFlipVert.Name = "tsbFlipVert"
        '
        'tsbFlipHor
        '
        resources.ApplyResources(Me.tsbFlipHor, "tsbFlipHor")
        Me.tsbFlipHor.Name = "tsbFlipHor"
        '
        'tsbInvert
        '
        resources.ApplyResources(Me.tsbInvert, "tsbInvert")
        Me.tsbInvert.Name = "tsbInvert"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsbContour
        '
        resources.ApplyResources(Me.tsbContour, "tsbContour")
        Me.tsbContour.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tsbContour.Name = "tsbContour"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'tsbReload
        '
        resources.ApplyResources(Me.tsbReload, "tsbReload")
        Me.tsbReload.Name = "tsbReload"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tslModInfo
        '
        Me.tslModInfo.BackColor = System.Drawing.Color.LightYellow
        Me.tslModInfo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tslModInfo.Name = "tslModInfo"
        resources.ApplyResources(Me.tslModInfo, "tslModInfo")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'pb
        '
        resources.ApplyResources(Me.pb, "pb")
        Me.pb.ForeColor = System.Drawing.Color.Blue
        Me.pb.Name = "pb"
        '
        'ToolStripScan
        '
        resources.ApplyResources(Me.ToolStripScan, "ToolStripScan")
        Me.ToolStripScan.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripScan.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStripScan.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbBiDir, Me.tsbMonoDir, Me.tsbSilhouette, Me.tsbDotMode, Me.tslPlaceHolder1, Me.tsbAddBorder, Me.tsbScanHor, Me.tsbScanDiag, Me.tsbScanVert, Me.tslPlaceHolder2, Me.tsbDXF, Me.tsbEdge})
        Me.ToolStripScan.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStripScan.Name = "ToolStripScan"
        Me.ToolStripScan.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'tsbBiDir
        '
        resources.ApplyResources(Me.tsbBiDir, "tsbBiDir")
        Me.tsbBiDir.AccessibleName = My.Resources.SettingsPath
        Me.tsbBiDir.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbBiDir.BackColor = System.Drawing.SystemColors.Control
        Me.tsbBiDir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBiDir.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tsbBiDir.Name = "tsbBiDir"
        Me.tsbBiDir.Tag = "Bidir"
        '
        'tsbMonoDir
        '
        resources.ApplyResources(Me.tsbMonoDir, "tsbMonoDir")
        Me.tsbMonoDir.AccessibleName = My.Resources.SettingsPath
        Me.tsbMonoDir.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbMonoDir.BackColor = System.Drawing.SystemColors.Control
        Me.tsbMonoDir.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMonoDir.Margin = New System.Windows.Forms.Padding(2, 1, 2, 2)
        Me.tsbMonoDir.Name = "tsbMonoDir"
        Me.tsbMonoDir.Tag = "Monodir"
        '
        'tsbSilhouette
        '
        resources.ApplyResources(Me.tsbSilhouette, "tsbSilhouette")
        Me.tsbSilhouette.AccessibleName = My.Resources.SettingsPath
        Me.tsbSilhouette.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbSilhouette.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSilhouette.Name = "tsbSilhouette"
        Me.tsbSilhouette.Tag = "Silhouette"
        '
        'tsbDotMode
        '
        resources.ApplyResources(Me.tsbDotMode, "tsbDotMode")
        Me.tsbDotMode.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbDotMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDotMode.Name = "tsbDotMode"
        '
        'tslPlaceHolder1
        '
        resources.ApplyResources(Me.tslPlaceHolder1, "tslPlaceHolder1")
        Me.tslPlaceHolder1.Name = "tslPlaceHolder1"
        '
        'tsbAddBorder
        '
        resources.ApplyResources(Me.tsbAddBorder, "tsbAddBorder")
        Me.tsbAddBorder.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbAddBorder.BackColor = System.Drawing.SystemColors.Control
        Me.tsbAddBorder.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbAddBorder.Name = "tsbAddBorder"
        '
        'tsbScanHor
        '
        resources.ApplyResources(Me.tsbScanHor, "tsbScanHor")
        Me.tsbScanHor.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbScanHor.BackColor = System.Drawing.SystemColors.Control
        Me.tsbScanHor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScanHor.Name = "tsbScanHor"
        Me.tsbScanHor.Tag = "Horizontal"
        '
        'tsbScanDiag
        '
        resources.ApplyResources(Me.tsbScanDiag, "tsbScanDiag")
        Me.tsbScanDiag.AccessibleName = My.Resources.SettingsPath
        Me.tsbScanDiag.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbScanDiag.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScanDiag.Name = "tsbScanDiag"
        Me.tsbScanDiag.Tag = "Diagonal"
        '
        'tsbScanVert
        '
        resources.ApplyResources(Me.tsbScanVert, "tsbScanVert")
        Me.tsbScanVert.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbScanVert.BackColor = System.Drawing.SystemColors.Control
        Me.tsbScanVert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbScanVert.Name = "tsbScanVert"
        Me.tsbScanVert.Tag = "Vertical"
        '
        'tslPlaceHolder2
        '
        resources.ApplyResources(Me.tslPlaceHolder2, "tslPlaceHolder2")
        Me.tslPlaceHolder2.Name = "tslPlaceHolder2"
        '
        'tsbDXF
        '
        resources.ApplyResources(Me.tsbDXF, "tsbDXF")
        Me.tsbDXF.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbDXF.Name = "tsbDXF"
        '
        'tsbEdge
        '
        resources.ApplyResources(Me.tsbEdge, "tsbEdge")
        Me.tsbEdge.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.tsbEdge.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdge.Name = "tsbEdge"
        '
        'Panel2
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.Panel2, 2)
        Me.Panel2.Controls.Add(Me.picImage)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel2, 3)
        '
        'txtCoord
        '
        resources.ApplyResources(Me.txtCoord, "txtCoord")
        Me.txtCoord.Name = "txtCoord"
        '
        'lblFileType
        '
        resources.ApplyResources(Me.lblFileType, "lblFileType")
        Me.lblFileType.Name = "lblFileType"
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "Zoom")
        Me.ImageList.Images.SetKeyName(1, "Lock")
        Me.ImageList.Images.SetKeyName(2, "UpRight")
        Me.ImageList.Images.SetKeyName(3, "LoLeft")
        Me.ImageList.Images.SetKeyName(4, "Home")
        Me.ImageList.Images.SetKeyName(5, "Center")
        Me.ImageList.Images.SetKeyName(6, "Dot")
        Me.ImageList.Images.SetKeyName(7, "Lines")
        '
        'tmrLocked
        '
        Me.tmrLocked.Interval = 1000
        '
        'frmImage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImage"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.scRegolazioni.Panel1.ResumeLayout(False)
        Me.scRegolazioni.Panel1.PerformLayout()
        Me.scRegolazioni.Panel2.ResumeLayout(False)
        CType(Me.scRegolazioni, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scRegolazioni.ResumeLayout(False)
        CType(Me.tbSoglia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbImg.ResumeLayout(False)
        Me.gbImg.PerformLayout()
        CType(Me.tBarGamma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tBarBrightness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tBarContrast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tlpTop.ResumeLayout(False)
        Me.tlpTop.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.tbPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        CType(Me.nudPace, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRepeat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        CType(Me.nudMaxSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.gbDimensions.ResumeLayout(False)
        Me.gbDimensions.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStripImage.ResumeLayout(False)
        Me.ToolStripImage.PerformLayout()
        Me.ToolStripTools.ResumeLayout(False)
        Me.ToolStripTools.PerformLayout()
        Me.ToolStripScan.ResumeLayout(False)
        Me.ToolStripScan.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
