Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(255.0R, 0.0R)
        Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(224.0R, 32.0R)
        Dim DataPoint3 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(192.0R, 64.0R)
        Dim DataPoint4 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(160.0R, 96.0R)
        Dim DataPoint5 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(128.0R, 128.0R)
        Dim DataPoint6 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(96.0R, 160.0R)
        Dim DataPoint7 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(64.0R, 192.0R)
        Dim DataPoint8 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(32.0R, 224.0R)
        Dim DataPoint9 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 255.0R)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.tabOptions = New System.Windows.Forms.TabControl()
        Me.tcSerial = New System.Windows.Forms.TabPage()
        Me.gbTest = New System.Windows.Forms.GroupBox()
        Me.picConnect = New System.Windows.Forms.PictureBox()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.picYellow = New System.Windows.Forms.PictureBox()
        Me.picRed = New System.Windows.Forms.PictureBox()
        Me.picGreen = New System.Windows.Forms.PictureBox()
        Me.rtbResponse = New System.Windows.Forms.RichTextBox()
        Me.fraSerial = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboHsk = New System.Windows.Forms.ComboBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.udReaderTO = New System.Windows.Forms.NumericUpDown()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cboData = New System.Windows.Forms.ComboBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.cboStop = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.cboBaud = New System.Windows.Forms.ComboBox()
        Me.cboPort = New System.Windows.Forms.ComboBox()
        Me.tcFirmware = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtCurrFw = New System.Windows.Forms.TextBox()
        Me.txtFwVersion = New System.Windows.Forms.TextBox()
        Me.txtFirmwareID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gbMarlin = New System.Windows.Forms.GroupBox()
        Me.panCNC = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.nudZ0 = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.nudZ255 = New System.Windows.Forms.NumericUpDown()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.panLaser = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.nudZFocus = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.rb106_1 = New System.Windows.Forms.RadioButton()
        Me.rb106_255 = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbCNCMode = New System.Windows.Forms.RadioButton()
        Me.rbLaserMode = New System.Windows.Forms.RadioButton()
        Me.rbFirmwareMarlin = New System.Windows.Forms.RadioButton()
        Me.rbFirmwareGRBL = New System.Windows.Forms.RadioButton()
        Me.gbGRBL = New System.Windows.Forms.GroupBox()
        Me.cbDevice = New System.Windows.Forms.ComboBox()
        Me.btnFlash = New System.Windows.Forms.Button()
        Me.txtFirmware = New System.Windows.Forms.TextBox()
        Me.btnBrowseFirmware = New System.Windows.Forms.Button()
        Me.tcSetup = New System.Windows.Forms.TabPage()
        Me.lblNoConn = New System.Windows.Forms.Label()
        Me.panConn = New System.Windows.Forms.Panel()
        Me.btnLoadParam = New System.Windows.Forms.Button()
        Me.btnDefault = New System.Windows.Forms.Button()
        Me.btnSaveParam = New System.Windows.Forms.Button()
        Me.rtbParam = New System.Windows.Forms.RichTextBox()
        Me.dgvParam = New System.Windows.Forms.DataGridView()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMod = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tcProfili = New System.Windows.Forms.TabPage()
        Me.dgvProfili = New System.Windows.Forms.DataGridView()
        Me.colDescript = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPower = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRepeat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XRef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YRef = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tcLookup = New System.Windows.Forms.TabPage()
        Me.txtPowerName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnResetOptimized = New System.Windows.Forms.Button()
        Me.btnResetLinear = New System.Windows.Forms.Button()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.dgvLookup = New System.Windows.Forms.DataGridView()
        Me.colInVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOutVal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tcColors = New System.Windows.Forms.TabPage()
        Me.gbColorMap = New System.Windows.Forms.GroupBox()
        Me.lblColRef = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.pbRef = New System.Windows.Forms.PictureBox()
        Me.nudRef = New System.Windows.Forms.NumericUpDown()
        Me.txtClrRef = New System.Windows.Forms.TextBox()
        Me.tcSilhouette = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nudApproxResol = New System.Windows.Forms.NumericUpDown()
        Me.chkArcApprox = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.rbPixMaxRes = New System.Windows.Forms.RadioButton()
        Me.rbPixRasterRes = New System.Windows.Forms.RadioButton()
        Me.rbPixOrigRes = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.rbGRasterRes = New System.Windows.Forms.RadioButton()
        Me.rbGFullRes = New System.Windows.Forms.RadioButton()
        Me.chkContourOnly = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkOrto = New System.Windows.Forms.CheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.rbSortXY = New System.Windows.Forms.RadioButton()
        Me.rbSortNO = New System.Windows.Forms.RadioButton()
        Me.rbSortY = New System.Windows.Forms.RadioButton()
        Me.rbSortX = New System.Windows.Forms.RadioButton()
        Me.nudVectThr = New System.Windows.Forms.NumericUpDown()
        Me.nudVectResol = New System.Windows.Forms.NumericUpDown()
        Me.tcHeaders = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtFooter = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtHeader = New System.Windows.Forms.TextBox()
        Me.tcVari = New System.Windows.Forms.TabPage()
        Me.gbV1x = New System.Windows.Forms.GroupBox()
        Me.nudMaxPower = New System.Windows.Forms.NumericUpDown()
        Me.chkDynamicPower = New System.Windows.Forms.CheckBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.chkLaserMode = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudBorder = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbLanguage = New System.Windows.Forms.ComboBox()
        Me.nudHisteresis = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tabOptions.SuspendLayout()
        Me.tcSerial.SuspendLayout()
        Me.gbTest.SuspendLayout()
        CType(Me.picConnect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picYellow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSerial.SuspendLayout()
        CType(Me.udReaderTO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcFirmware.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.gbMarlin.SuspendLayout()
        Me.panCNC.SuspendLayout()
        CType(Me.nudZ0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudZ255, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLaser.SuspendLayout()
        CType(Me.nudZFocus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.gbGRBL.SuspendLayout()
        Me.tcSetup.SuspendLayout()
        Me.panConn.SuspendLayout()
        CType(Me.dgvParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcProfili.SuspendLayout()
        CType(Me.dgvProfili, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcLookup.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcColors.SuspendLayout()
        Me.gbColorMap.SuspendLayout()
        CType(Me.pbRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRef, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcSilhouette.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.nudApproxResol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.nudVectThr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudVectResol, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcHeaders.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tcVari.SuspendLayout()
        Me.gbV1x.SuspendLayout()
        CType(Me.nudMaxPower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHisteresis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnApply, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnOK, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnApply
        '
        resources.ApplyResources(Me.btnApply, "btnApply")
        Me.btnApply.Name = "btnApply"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        '
        'tabOptions
        '
        Me.tabOptions.Controls.Add(Me.tcSerial)
        Me.tabOptions.Controls.Add(Me.tcFirmware)
        Me.tabOptions.Controls.Add(Me.tcSetup)
        Me.tabOptions.Controls.Add(Me.tcProfili)
        Me.tabOptions.Controls.Add(Me.tcLookup)
        Me.tabOptions.Controls.Add(Me.tcColors)
        Me.tabOptions.Controls.Add(Me.tcSilhouette)
        Me.tabOptions.Controls.Add(Me.tcHeaders)
        Me.tabOptions.Controls.Add(Me.tcVari)
        resources.ApplyResources(Me.tabOptions, "tabOptions")
        Me.tabOptions.Multiline = True
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Tag = "*"
        '
        'tcSerial
        '
        Me.tcSerial.Controls.Add(Me.gbTest)
        Me.tcSerial.Controls.Add(Me.fraSerial)
        resources.ApplyResources(Me.tcSerial, "tcSerial")
        Me.tcSerial.Name = "tcSerial"
        Me.tcSerial.Tag = "*"
        Me.tcSerial.UseVisualStyleBackColor = True
        '
        'gbTest
        '
        resources.ApplyResources(Me.gbTest, "gbTest")
        Me.gbTest.Controls.Add(Me.picConnect)
        Me.gbTest.Controls.Add(Me.btnTest)
        Me.gbTest.Controls.Add(Me.picYellow)
        Me.gbTest.Controls.Add(Me.picRed)
        Me.gbTest.Controls.Add(Me.picGreen)
        Me.gbTest.Controls.Add(Me.rtbResponse)
        Me.gbTest.Name = "gbTest"
        Me.gbTest.TabStop = False
        '
        'picConnect
        '
        resources.ApplyResources(Me.picConnect, "picConnect")
        Me.picConnect.Name = "picConnect"
        Me.picConnect.TabStop = False
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'picYellow
        '
        resources.ApplyResources(Me.picYellow, "picYellow")
        Me.picYellow.Name = "picYellow"
        Me.picYellow.TabStop = False
        '
        'picRed
        '
        resources.ApplyResources(Me.picRed, "picRed")
        Me.picRed.Name = "picRed"
        Me.picRed.TabStop = False
        '
        'picGreen
        '
        resources.ApplyResources(Me.picGreen, "picGreen")
        Me.picGreen.Name = "picGreen"
        Me.picGreen.TabStop = False
        '
        'rtbResponse
        '
        Me.rtbResponse.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me.rtbResponse, "rtbResponse")
        Me.rtbResponse.ForeColor = System.Drawing.Color.Blue
        Me.rtbResponse.Name = "rtbResponse"
        Me.rtbResponse.ReadOnly = True
        Me.rtbResponse.Text = My.Resources.Resources.SettingsPath
        '
        'fraSerial
        '
        resources.ApplyResources(Me.fraSerial, "fraSerial")
        Me.fraSerial.Controls.Add(Me.Label3)
        Me.fraSerial.Controls.Add(Me.cboHsk)
        Me.fraSerial.Controls.Add(Me.Label68)
        Me.fraSerial.Controls.Add(Me.udReaderTO)
        Me.fraSerial.Controls.Add(Me.Label67)
        Me.fraSerial.Controls.Add(Me.Label47)
        Me.fraSerial.Controls.Add(Me.cboData)
        Me.fraSerial.Controls.Add(Me.Label48)
        Me.fraSerial.Controls.Add(Me.cboStop)
        Me.fraSerial.Controls.Add(Me.Label49)
        Me.fraSerial.Controls.Add(Me.Label50)
        Me.fraSerial.Controls.Add(Me.cboParity)
        Me.fraSerial.Controls.Add(Me.Label51)
        Me.fraSerial.Controls.Add(Me.cboBaud)
        Me.fraSerial.Controls.Add(Me.cboPort)
        Me.fraSerial.Name = "fraSerial"
        Me.fraSerial.TabStop = False
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'cboHsk
        '
        Me.cboHsk.FormattingEnabled = True
        resources.ApplyResources(Me.cboHsk, "cboHsk")
        Me.cboHsk.Name = "cboHsk"
        '
        'Label68
        '
        resources.ApplyResources(Me.Label68, "Label68")
        Me.Label68.Name = "Label68"
        '
        'udReaderTO
        '
        Me.udReaderTO.DecimalPlaces = 1
        resources.ApplyResources(Me.udReaderTO, "udReaderTO")
        Me.udReaderTO.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.udReaderTO.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.udReaderTO.Name = "udReaderTO"
        Me.udReaderTO.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label67
        '
        resources.ApplyResources(Me.Label67, "Label67")
        Me.Label67.Name = "Label67"
        '
        'Label47
        '
        resources.ApplyResources(Me.Label47, "Label47")
        Me.Label47.Name = "Label47"
        '
        'cboData
        '
        Me.cboData.FormattingEnabled = True
        Me.cboData.Items.AddRange(New Object() {resources.GetString("cboData.Items"), resources.GetString("cboData.Items1"), resources.GetString("cboData.Items2")})
        resources.ApplyResources(Me.cboData, "cboData")
        Me.cboData.Name = "cboData"
        '
        'Label48
        '
        resources.ApplyResources(Me.Label48, "Label48")
        Me.Label48.Name = "Label48"
        '
        'cboStop
        '
        Me.cboStop.FormattingEnabled = True
        resources.ApplyResources(Me.cboStop, "cboStop")
        Me.cboStop.Name = "cboStop"
        '
        'Label49
        '
        resources.ApplyResources(Me.Label49, "Label49")
        Me.Label49.Name = "Label49"
        '
        'Label50
        '
        resources.ApplyResources(Me.Label50, "Label50")
        Me.Label50.Name = "Label50"
        '
        'cboParity
        '
        Me.cboParity.FormattingEnabled = True
        resources.ApplyResources(Me.cboParity, "cboParity")
        Me.cboParity.Name = "cboParity"
        '
        'Label51
        '
        resources.ApplyResources(Me.Label51, "Label51")
        Me.Label51.Name = "Label51"
        '
        'cboBaud
        '
        Me.cboBaud.FormattingEnabled = True
        Me.cboBaud.Items.AddRange(New Object() {resources.GetString("cboBaud.Items"), resources.GetString("cboBaud.Items1"), resources.GetString("cboBaud.Items2"), resources.GetString("cboBaud.Items3"), resources.GetString("cboBaud.Items4"), resources.GetString("cboBaud.Items5"), resources.GetString("cboBaud.Items6"), resources.GetString("cboBaud.Items7"), resources.GetString("cboBaud.Items8"), resources.GetString("cboBaud.Items9"), resources.GetString("cboBaud.Items10"), resources.GetString("cboBaud.Items11")})
        resources.ApplyResources(Me.cboBaud, "cboBaud")
        Me.cboBaud.Name = "cboBaud"
        '
        'cboPort
        '
        Me.cboPort.FormattingEnabled = True
        resources.ApplyResources(Me.cboPort, "cboPort")
        Me.cboPort.Name = "cboPort"
        '
        'tcFirmware
        '
        Me.tcFirmware.Controls.Add(Me.GroupBox5)
        Me.tcFirmware.Controls.Add(Me.gbMarlin)
        Me.tcFirmware.Controls.Add(Me.rbFirmwareMarlin)
        Me.tcFirmware.Controls.Add(Me.rbFirmwareGRBL)
        Me.tcFirmware.Controls.Add(Me.gbGRBL)
        resources.ApplyResources(Me.tcFirmware, "tcFirmware")
        Me.tcFirmware.Name = "tcFirmware"
        Me.tcFirmware.Tag = "*"
        Me.tcFirmware.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.txtCurrFw)
        Me.GroupBox5.Controls.Add(Me.txtFwVersion)
        Me.GroupBox5.Controls.Add(Me.txtFirmwareID)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'txtCurrFw
        '
        resources.ApplyResources(Me.txtCurrFw, "txtCurrFw")
        Me.txtCurrFw.Name = "txtCurrFw"
        '
        'txtFwVersion
        '
        resources.ApplyResources(Me.txtFwVersion, "txtFwVersion")
        Me.txtFwVersion.Name = "txtFwVersion"
        '
        'txtFirmwareID
        '
        resources.ApplyResources(Me.txtFirmwareID, "txtFirmwareID")
        Me.txtFirmwareID.Name = "txtFirmwareID"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'gbMarlin
        '
        Me.gbMarlin.Controls.Add(Me.panCNC)
        Me.gbMarlin.Controls.Add(Me.panLaser)
        Me.gbMarlin.Controls.Add(Me.Panel1)
        resources.ApplyResources(Me.gbMarlin, "gbMarlin")
        Me.gbMarlin.Name = "gbMarlin"
        Me.gbMarlin.TabStop = False
        '
        'panCNC
        '
        Me.panCNC.Controls.Add(Me.Label13)
        Me.panCNC.Controls.Add(Me.Label12)
        Me.panCNC.Controls.Add(Me.nudZ0)
        Me.panCNC.Controls.Add(Me.Label15)
        Me.panCNC.Controls.Add(Me.nudZ255)
        Me.panCNC.Controls.Add(Me.Label14)
        resources.ApplyResources(Me.panCNC, "panCNC")
        Me.panCNC.Name = "panCNC"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'nudZ0
        '
        Me.nudZ0.DecimalPlaces = 2
        resources.ApplyResources(Me.nudZ0, "nudZ0")
        Me.nudZ0.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudZ0.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudZ0.Name = "nudZ0"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'nudZ255
        '
        Me.nudZ255.DecimalPlaces = 2
        resources.ApplyResources(Me.nudZ255, "nudZ255")
        Me.nudZ255.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudZ255.Name = "nudZ255"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'panLaser
        '
        Me.panLaser.Controls.Add(Me.Label20)
        Me.panLaser.Controls.Add(Me.nudZFocus)
        Me.panLaser.Controls.Add(Me.Label19)
        Me.panLaser.Controls.Add(Me.rb106_1)
        Me.panLaser.Controls.Add(Me.rb106_255)
        resources.ApplyResources(Me.panLaser, "panLaser")
        Me.panLaser.Name = "panLaser"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'nudZFocus
        '
        Me.nudZFocus.DecimalPlaces = 2
        resources.ApplyResources(Me.nudZFocus, "nudZFocus")
        Me.nudZFocus.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudZFocus.Name = "nudZFocus"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'rb106_1
        '
        resources.ApplyResources(Me.rb106_1, "rb106_1")
        Me.rb106_1.Name = "rb106_1"
        Me.rb106_1.TabStop = True
        Me.rb106_1.UseVisualStyleBackColor = True
        '
        'rb106_255
        '
        resources.ApplyResources(Me.rb106_255, "rb106_255")
        Me.rb106_255.Name = "rb106_255"
        Me.rb106_255.TabStop = True
        Me.rb106_255.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbCNCMode)
        Me.Panel1.Controls.Add(Me.rbLaserMode)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'rbCNCMode
        '
        resources.ApplyResources(Me.rbCNCMode, "rbCNCMode")
        Me.rbCNCMode.Name = "rbCNCMode"
        Me.rbCNCMode.TabStop = True
        Me.rbCNCMode.UseVisualStyleBackColor = True
        '
        'rbLaserMode
        '
        resources.ApplyResources(Me.rbLaserMode, "rbLaserMode")
        Me.rbLaserMode.Name = "rbLaserMode"
        Me.rbLaserMode.TabStop = True
        Me.rbLaserMode.UseVisualStyleBackColor = True
        '
        'rbFirmwareMarlin
        '
        resources.ApplyResources(Me.rbFirmwareMarlin, "rbFirmwareMarlin")
        Me.rbFirmwareMarlin.Name = "rbFirmwareMarlin"
        Me.rbFirmwareMarlin.UseVisualStyleBackColor = True
        '
        'rbFirmwareGRBL
        '
        resources.ApplyResources(Me.rbFirmwareGRBL, "rbFirmwareGRBL")
        Me.rbFirmwareGRBL.Name = "rbFirmwareGRBL"
        Me.rbFirmwareGRBL.UseVisualStyleBackColor = True
        '
        'gbGRBL
        '
        Me.gbGRBL.Controls.Add(Me.cbDevice)
        Me.gbGRBL.Controls.Add(Me.btnFlash)
        Me.gbGRBL.Controls.Add(Me.txtFirmware)
        Me.gbGRBL.Controls.Add(Me.btnBrowseFirmware)
        resources.ApplyResources(Me.gbGRBL, "gbGRBL")
        Me.gbGRBL.Name = "gbGRBL"
        Me.gbGRBL.TabStop = False
        '
        'cbDevice
        '
        Me.cbDevice.FormattingEnabled = True
        resources.ApplyResources(Me.cbDevice, "cbDevice")
        Me.cbDevice.Name = "cbDevice"
        '
        'btnFlash
        '
        resources.ApplyResources(Me.btnFlash, "btnFlash")
        Me.btnFlash.Name = "btnFlash"
        Me.btnFlash.UseVisualStyleBackColor = True
        '
        'txtFirmware
        '
        resources.ApplyResources(Me.txtFirmware, "txtFirmware")
        Me.txtFirmware.Name = "txtFirmware"
        '
        'btnBrowseFirmware
        '
        resources.ApplyResources(Me.btnBrowseFirmware, "btnBrowseFirmware")
        Me.btnBrowseFirmware.Name = "btnBrowseFirmware"
        Me.btnBrowseFirmware.UseVisualStyleBackColor = True
        '
        'tcSetup
        '
        Me.tcSetup.Controls.Add(Me.lblNoConn)
        Me.tcSetup.Controls.Add(Me.panConn)
        Me.tcSetup.Controls.Add(Me.rtbParam)
        Me.tcSetup.Controls.Add(Me.dgvParam)
        resources.ApplyResources(Me.tcSetup, "tcSetup")
        Me.tcSetup.Name = "tcSetup"
        Me.tcSetup.Tag = "1,"
        Me.tcSetup.UseVisualStyleBackColor = True
        '
        'lblNoConn
        '
        resources.ApplyResources(Me.lblNoConn, "lblNoConn")
        Me.lblNoConn.ForeColor = System.Drawing.Color.Red
        Me.lblNoConn.Name = "lblNoConn"
        '
        'panConn
        '
        Me.panConn.Controls.Add(Me.btnLoadParam)
        Me.panConn.Controls.Add(Me.btnDefault)
        Me.panConn.Controls.Add(Me.btnSaveParam)
        resources.ApplyResources(Me.panConn, "panConn")
        Me.panConn.Name = "panConn"
        '
        'btnLoadParam
        '
        resources.ApplyResources(Me.btnLoadParam, "btnLoadParam")
        Me.btnLoadParam.Name = "btnLoadParam"
        Me.btnLoadParam.UseVisualStyleBackColor = True
        '
        'btnDefault
        '
        resources.ApplyResources(Me.btnDefault, "btnDefault")
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.UseVisualStyleBackColor = True
        '
        'btnSaveParam
        '
        resources.ApplyResources(Me.btnSaveParam, "btnSaveParam")
        Me.btnSaveParam.Name = "btnSaveParam"
        Me.btnSaveParam.UseVisualStyleBackColor = True
        '
        'rtbParam
        '
        resources.ApplyResources(Me.rtbParam, "rtbParam")
        Me.rtbParam.Name = "rtbParam"
        Me.rtbParam.Text = My.Resources.Resources.SettingsPath
        '
        'dgvParam
        '
        Me.dgvParam.AllowUserToAddRows = False
        Me.dgvParam.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.dgvParam, "dgvParam")
        Me.dgvParam.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvParam.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDesc, Me.UM, Me.colVal, Me.colCode, Me.colMod})
        Me.dgvParam.Name = "dgvParam"
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.colDesc, "colDesc")
        Me.colDesc.Name = "colDesc"
        Me.colDesc.ReadOnly = True
        '
        'UM
        '
        Me.UM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.UM, "UM")
        Me.UM.Name = "UM"
        Me.UM.ReadOnly = True
        '
        'colVal
        '
        Me.colVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.colVal, "colVal")
        Me.colVal.Name = "colVal"
        '
        'colCode
        '
        Me.colCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        resources.ApplyResources(Me.colCode, "colCode")
        Me.colCode.Name = "colCode"
        Me.colCode.ReadOnly = True
        Me.colCode.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colMod
        '
        resources.ApplyResources(Me.colMod, "colMod")
        Me.colMod.Name = "colMod"
        Me.colMod.ReadOnly = True
        '
        'tcProfili
        '
        Me.tcProfili.Controls.Add(Me.dgvProfili)
        resources.ApplyResources(Me.tcProfili, "tcProfili")
        Me.tcProfili.Name = "tcProfili"
        Me.tcProfili.Tag = "*"
        Me.tcProfili.UseVisualStyleBackColor = True
        '
        'dgvProfili
        '
        resources.ApplyResources(Me.dgvProfili, "dgvProfili")
        Me.dgvProfili.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProfili.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescript, Me.colPower, Me.colSpeed, Me.colRepeat, Me.colPace, Me.XRef, Me.YRef})
        Me.dgvProfili.Name = "dgvProfili"
        '
        'colDescript
        '
        Me.colDescript.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colDescript.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.colDescript, "colDescript")
        Me.colDescript.Name = "colDescript"
        '
        'colPower
        '
        Me.colPower.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPower.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.colPower, "colPower")
        Me.colPower.Name = "colPower"
        '
        'colSpeed
        '
        Me.colSpeed.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colSpeed.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colSpeed, "colSpeed")
        Me.colSpeed.Name = "colSpeed"
        Me.colSpeed.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colRepeat
        '
        Me.colRepeat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colRepeat.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.colRepeat, "colRepeat")
        Me.colRepeat.Name = "colRepeat"
        '
        'colPace
        '
        Me.colPace.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colPace.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colPace, "colPace")
        Me.colPace.Name = "colPace"
        '
        'XRef
        '
        Me.XRef.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.XRef.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.XRef, "XRef")
        Me.XRef.Name = "XRef"
        '
        'YRef
        '
        Me.YRef.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.YRef.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.YRef, "YRef")
        Me.YRef.Name = "YRef"
        '
        'tcLookup
        '
        Me.tcLookup.Controls.Add(Me.txtPowerName)
        Me.tcLookup.Controls.Add(Me.Label9)
        Me.tcLookup.Controls.Add(Me.btnResetOptimized)
        Me.tcLookup.Controls.Add(Me.btnResetLinear)
        Me.tcLookup.Controls.Add(Me.Chart1)
        Me.tcLookup.Controls.Add(Me.dgvLookup)
        resources.ApplyResources(Me.tcLookup, "tcLookup")
        Me.tcLookup.Name = "tcLookup"
        Me.tcLookup.Tag = "*"
        Me.tcLookup.UseVisualStyleBackColor = True
        '
        'txtPowerName
        '
        resources.ApplyResources(Me.txtPowerName, "txtPowerName")
        Me.txtPowerName.Name = "txtPowerName"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'btnResetOptimized
        '
        resources.ApplyResources(Me.btnResetOptimized, "btnResetOptimized")
        Me.btnResetOptimized.Name = "btnResetOptimized"
        Me.btnResetOptimized.UseVisualStyleBackColor = True
        '
        'btnResetLinear
        '
        resources.ApplyResources(Me.btnResetLinear, "btnResetLinear")
        Me.btnResetLinear.Name = "btnResetLinear"
        Me.btnResetLinear.UseVisualStyleBackColor = True
        '
        'Chart1
        '
        ChartArea1.AxisX.Crossing = 0.0R
        ChartArea1.AxisX.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[True]
        ChartArea1.AxisX.Interval = 32.0R
        ChartArea1.AxisX.MajorGrid.Enabled = False
        ChartArea1.AxisX.Maximum = 256.0R
        ChartArea1.AxisX.Minimum = 0.0R
        ChartArea1.AxisX.MinorGrid.Interval = 32.0R
        ChartArea1.AxisX.Title = "Grey Level"
        ChartArea1.AxisX2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[False]
        ChartArea1.AxisY.Interval = 32.0R
        ChartArea1.AxisY.MajorGrid.Enabled = False
        ChartArea1.AxisY.MajorTickMark.Interval = 32.0R
        ChartArea1.AxisY.Maximum = 256.0R
        ChartArea1.AxisY.Title = "Power"
        ChartArea1.AxisY2.Enabled = System.Windows.Forms.DataVisualization.Charting.AxisEnabled.[False]
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        resources.ApplyResources(Me.Chart1, "Chart1")
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series1.Legend = "Legend1"
        Series1.Name = "Power"
        Series1.Points.Add(DataPoint1)
        Series1.Points.Add(DataPoint2)
        Series1.Points.Add(DataPoint3)
        Series1.Points.Add(DataPoint4)
        Series1.Points.Add(DataPoint5)
        Series1.Points.Add(DataPoint6)
        Series1.Points.Add(DataPoint7)
        Series1.Points.Add(DataPoint8)
        Series1.Points.Add(DataPoint9)
        Series1.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Me.Chart1.Series.Add(Series1)
        '
        'dgvLookup
        '
        Me.dgvLookup.AllowUserToAddRows = False
        Me.dgvLookup.AllowUserToDeleteRows = False
        Me.dgvLookup.AllowUserToResizeRows = False
        Me.dgvLookup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLookup.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInVal, Me.colOutVal})
        resources.ApplyResources(Me.dgvLookup, "dgvLookup")
        Me.dgvLookup.Name = "dgvLookup"
        '
        'colInVal
        '
        Me.colInVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.colInVal, "colInVal")
        Me.colInVal.Name = "colInVal"
        Me.colInVal.ReadOnly = True
        '
        'colOutVal
        '
        Me.colOutVal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        resources.ApplyResources(Me.colOutVal, "colOutVal")
        Me.colOutVal.Name = "colOutVal"
        '
        'tcColors
        '
        Me.tcColors.Controls.Add(Me.gbColorMap)
        resources.ApplyResources(Me.tcColors, "tcColors")
        Me.tcColors.Name = "tcColors"
        Me.tcColors.Tag = "*"
        Me.tcColors.UseVisualStyleBackColor = True
        '
        'gbColorMap
        '
        Me.gbColorMap.Controls.Add(Me.lblColRef)
        Me.gbColorMap.Controls.Add(Me.Label16)
        Me.gbColorMap.Controls.Add(Me.Label18)
        Me.gbColorMap.Controls.Add(Me.pbRef)
        Me.gbColorMap.Controls.Add(Me.nudRef)
        Me.gbColorMap.Controls.Add(Me.txtClrRef)
        resources.ApplyResources(Me.gbColorMap, "gbColorMap")
        Me.gbColorMap.Name = "gbColorMap"
        Me.gbColorMap.TabStop = False
        '
        'lblColRef
        '
        resources.ApplyResources(Me.lblColRef, "lblColRef")
        Me.lblColRef.Name = "lblColRef"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'pbRef
        '
        Me.pbRef.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.pbRef, "pbRef")
        Me.pbRef.Name = "pbRef"
        Me.pbRef.TabStop = False
        '
        'nudRef
        '
        resources.ApplyResources(Me.nudRef, "nudRef")
        Me.nudRef.Name = "nudRef"
        '
        'txtClrRef
        '
        resources.ApplyResources(Me.txtClrRef, "txtClrRef")
        Me.txtClrRef.Name = "txtClrRef"
        '
        'tcSilhouette
        '
        Me.tcSilhouette.Controls.Add(Me.GroupBox8)
        Me.tcSilhouette.Controls.Add(Me.GroupBox6)
        resources.ApplyResources(Me.tcSilhouette, "tcSilhouette")
        Me.tcSilhouette.Name = "tcSilhouette"
        Me.tcSilhouette.Tag = "*"
        Me.tcSilhouette.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label17)
        Me.GroupBox8.Controls.Add(Me.nudApproxResol)
        Me.GroupBox8.Controls.Add(Me.chkArcApprox)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'nudApproxResol
        '
        Me.nudApproxResol.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.nudApproxResol, "nudApproxResol")
        Me.nudApproxResol.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudApproxResol.Name = "nudApproxResol"
        Me.nudApproxResol.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'chkArcApprox
        '
        resources.ApplyResources(Me.chkArcApprox, "chkArcApprox")
        Me.chkArcApprox.Name = "chkArcApprox"
        Me.chkArcApprox.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox9)
        Me.GroupBox6.Controls.Add(Me.GroupBox4)
        Me.GroupBox6.Controls.Add(Me.chkContourOnly)
        Me.GroupBox6.Controls.Add(Me.Label6)
        Me.GroupBox6.Controls.Add(Me.Label7)
        Me.GroupBox6.Controls.Add(Me.chkOrto)
        Me.GroupBox6.Controls.Add(Me.Label10)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Controls.Add(Me.nudVectThr)
        Me.GroupBox6.Controls.Add(Me.nudVectResol)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbPixMaxRes)
        Me.GroupBox9.Controls.Add(Me.rbPixRasterRes)
        Me.GroupBox9.Controls.Add(Me.rbPixOrigRes)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'rbPixMaxRes
        '
        resources.ApplyResources(Me.rbPixMaxRes, "rbPixMaxRes")
        Me.rbPixMaxRes.Name = "rbPixMaxRes"
        Me.rbPixMaxRes.TabStop = True
        Me.rbPixMaxRes.UseVisualStyleBackColor = True
        '
        'rbPixRasterRes
        '
        resources.ApplyResources(Me.rbPixRasterRes, "rbPixRasterRes")
        Me.rbPixRasterRes.Name = "rbPixRasterRes"
        Me.rbPixRasterRes.TabStop = True
        Me.rbPixRasterRes.UseVisualStyleBackColor = True
        '
        'rbPixOrigRes
        '
        resources.ApplyResources(Me.rbPixOrigRes, "rbPixOrigRes")
        Me.rbPixOrigRes.Name = "rbPixOrigRes"
        Me.rbPixOrigRes.TabStop = True
        Me.rbPixOrigRes.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbGRasterRes)
        Me.GroupBox4.Controls.Add(Me.rbGFullRes)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'rbGRasterRes
        '
        resources.ApplyResources(Me.rbGRasterRes, "rbGRasterRes")
        Me.rbGRasterRes.Name = "rbGRasterRes"
        Me.rbGRasterRes.TabStop = True
        Me.rbGRasterRes.UseVisualStyleBackColor = True
        '
        'rbGFullRes
        '
        resources.ApplyResources(Me.rbGFullRes, "rbGFullRes")
        Me.rbGFullRes.Name = "rbGFullRes"
        Me.rbGFullRes.TabStop = True
        Me.rbGFullRes.UseVisualStyleBackColor = True
        '
        'chkContourOnly
        '
        resources.ApplyResources(Me.chkContourOnly, "chkContourOnly")
        Me.chkContourOnly.Name = "chkContourOnly"
        Me.chkContourOnly.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkOrto
        '
        resources.ApplyResources(Me.chkOrto, "chkOrto")
        Me.chkOrto.Name = "chkOrto"
        Me.chkOrto.UseVisualStyleBackColor = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rbSortXY)
        Me.GroupBox7.Controls.Add(Me.rbSortNO)
        Me.GroupBox7.Controls.Add(Me.rbSortY)
        Me.GroupBox7.Controls.Add(Me.rbSortX)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'rbSortXY
        '
        resources.ApplyResources(Me.rbSortXY, "rbSortXY")
        Me.rbSortXY.Name = "rbSortXY"
        Me.rbSortXY.TabStop = True
        Me.rbSortXY.UseVisualStyleBackColor = True
        '
        'rbSortNO
        '
        resources.ApplyResources(Me.rbSortNO, "rbSortNO")
        Me.rbSortNO.Name = "rbSortNO"
        Me.rbSortNO.TabStop = True
        Me.rbSortNO.UseVisualStyleBackColor = True
        '
        'rbSortY
        '
        resources.ApplyResources(Me.rbSortY, "rbSortY")
        Me.rbSortY.Name = "rbSortY"
        Me.rbSortY.TabStop = True
        Me.rbSortY.UseVisualStyleBackColor = True
        '
        'rbSortX
        '
        resources.ApplyResources(Me.rbSortX, "rbSortX")
        Me.rbSortX.Name = "rbSortX"
        Me.rbSortX.TabStop = True
        Me.rbSortX.UseVisualStyleBackColor = True
        '
        'nudVectThr
        '
        Me.nudVectThr.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.nudVectThr, "nudVectThr")
        Me.nudVectThr.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.nudVectThr.Name = "nudVectThr"
        Me.nudVectThr.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'nudVectResol
        '
        Me.nudVectResol.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.nudVectResol, "nudVectResol")
        Me.nudVectResol.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudVectResol.Name = "nudVectResol"
        Me.nudVectResol.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'tcHeaders
        '
        Me.tcHeaders.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.tcHeaders, "tcHeaders")
        Me.tcHeaders.Name = "tcHeaders"
        Me.tcHeaders.Tag = "*"
        Me.tcHeaders.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox3, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtFooter)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'txtFooter
        '
        resources.ApplyResources(Me.txtFooter, "txtFooter")
        Me.txtFooter.Name = "txtFooter"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.TableLayoutPanel2.SetColumnSpan(Me.Label1, 2)
        Me.Label1.Name = "Label1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtHeader)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtHeader
        '
        resources.ApplyResources(Me.txtHeader, "txtHeader")
        Me.txtHeader.Name = "txtHeader"
        '
        'tcVari
        '
        Me.tcVari.Controls.Add(Me.gbV1x)
        Me.tcVari.Controls.Add(Me.Label8)
        Me.tcVari.Controls.Add(Me.nudBorder)
        Me.tcVari.Controls.Add(Me.Label11)
        Me.tcVari.Controls.Add(Me.cbLanguage)
        Me.tcVari.Controls.Add(Me.nudHisteresis)
        Me.tcVari.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.tcVari, "tcVari")
        Me.tcVari.Name = "tcVari"
        Me.tcVari.Tag = "*"
        Me.tcVari.UseVisualStyleBackColor = True
        '
        'gbV1x
        '
        Me.gbV1x.Controls.Add(Me.nudMaxPower)
        Me.gbV1x.Controls.Add(Me.chkDynamicPower)
        Me.gbV1x.Controls.Add(Me.Label23)
        Me.gbV1x.Controls.Add(Me.chkLaserMode)
        resources.ApplyResources(Me.gbV1x, "gbV1x")
        Me.gbV1x.Name = "gbV1x"
        Me.gbV1x.TabStop = False
        '
        'nudMaxPower
        '
        resources.ApplyResources(Me.nudMaxPower, "nudMaxPower")
        Me.nudMaxPower.Maximum = New Decimal(New Integer() {65534, 0, 0, 0})
        Me.nudMaxPower.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxPower.Name = "nudMaxPower"
        Me.nudMaxPower.Value = New Decimal(New Integer() {255, 0, 0, 0})
        '
        'chkDynamicPower
        '
        resources.ApplyResources(Me.chkDynamicPower, "chkDynamicPower")
        Me.chkDynamicPower.Name = "chkDynamicPower"
        Me.chkDynamicPower.UseVisualStyleBackColor = True
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'chkLaserMode
        '
        resources.ApplyResources(Me.chkLaserMode, "chkLaserMode")
        Me.chkLaserMode.Name = "chkLaserMode"
        Me.chkLaserMode.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'nudBorder
        '
        resources.ApplyResources(Me.nudBorder, "nudBorder")
        Me.nudBorder.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBorder.Name = "nudBorder"
        Me.nudBorder.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'cbLanguage
        '
        Me.cbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbLanguage, "cbLanguage")
        Me.cbLanguage.FormattingEnabled = True
        Me.cbLanguage.Name = "cbLanguage"
        '
        'nudHisteresis
        '
        resources.ApplyResources(Me.nudHisteresis, "nudHisteresis")
        Me.nudHisteresis.Maximum = New Decimal(New Integer() {64, 0, 0, 0})
        Me.nudHisteresis.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudHisteresis.Name = "nudHisteresis"
        Me.nudHisteresis.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmOptions
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabOptions)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.Tag = My.Resources.Resources.SettingsPath
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tabOptions.ResumeLayout(False)
        Me.tcSerial.ResumeLayout(False)
        Me.gbTest.ResumeLayout(False)
        CType(Me.picConnect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picYellow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGreen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSerial.ResumeLayout(False)
        Me.fraSerial.PerformLayout()
        CType(Me.udReaderTO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcFirmware.ResumeLayout(False)
        Me.tcFirmware.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.gbMarlin.ResumeLayout(False)
        Me.panCNC.ResumeLayout(False)
        Me.panCNC.PerformLayout()
        CType(Me.nudZ0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudZ255, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLaser.ResumeLayout(False)
        Me.panLaser.PerformLayout()
        CType(Me.nudZFocus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.gbGRBL.ResumeLayout(False)
        Me.gbGRBL.PerformLayout()
        Me.tcSetup.ResumeLayout(False)
        Me.panConn.ResumeLayout(False)
        CType(Me.dgvParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcProfili.ResumeLayout(False)
        CType(Me.dgvProfili, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcLookup.ResumeLayout(False)
        Me.tcLookup.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcColors.ResumeLayout(False)
        Me.gbColorMap.ResumeLayout(False)
        Me.gbColorMap.PerformLayout()
        CType(Me.pbRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRef, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcSilhouette.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.nudApproxResol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.nudVectThr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudVectResol, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcHeaders.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tcVari.ResumeLayout(False)
        Me.gbV1x.ResumeLayout(False)
        Me.gbV1x.PerformLayout()
        CType(Me.nudMaxPower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBorder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHisteresis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
