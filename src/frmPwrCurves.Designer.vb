<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPwrCurves
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPwrCurves))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvCurve = New System.Windows.Forms.DataGridView()
        Me.colDescript = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP32 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP64 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP96 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP128 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP160 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP192 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP224 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colP255 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvCurve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'dgvCurve
        '
        resources.ApplyResources(Me.dgvCurve, "dgvCurve")
        Me.dgvCurve.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCurve.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDescript, Me.colP0, Me.colP32, Me.colP64, Me.colP96, Me.colP128, Me.colP160, Me.colP192, Me.colP224, Me.colP255})
        Me.dgvCurve.Name = "dgvCurve"
        '
        'colDescript
        '
        Me.colDescript.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colDescript.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.colDescript, "colDescript")
        Me.colDescript.Name = "colDescript"
        '
        'colP0
        '
        Me.colP0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP0.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.colP0, "colP0")
        Me.colP0.Name = "colP0"
        Me.colP0.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP32
        '
        Me.colP32.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP32.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.colP32, "colP32")
        Me.colP32.Name = "colP32"
        Me.colP32.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP64
        '
        Me.colP64.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colP64.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.colP64, "colP64")
        Me.colP64.Name = "colP64"
        Me.colP64.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP96
        '
        Me.colP96.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP96.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.colP96, "colP96")
        Me.colP96.Name = "colP96"
        Me.colP96.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP128
        '
        Me.colP128.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP128.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.colP128, "colP128")
        Me.colP128.Name = "colP128"
        Me.colP128.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP160
        '
        Me.colP160.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP160.DefaultCellStyle = DataGridViewCellStyle7
        resources.ApplyResources(Me.colP160, "colP160")
        Me.colP160.Name = "colP160"
        Me.colP160.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP192
        '
        Me.colP192.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP192.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.colP192, "colP192")
        Me.colP192.Name = "colP192"
        Me.colP192.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP224
        '
        Me.colP224.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP224.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.colP224, "colP224")
        Me.colP224.Name = "colP224"
        Me.colP224.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colP255
        '
        Me.colP255.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colP255.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.colP255, "colP255")
        Me.colP255.Name = "colP255"
        Me.colP255.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'frmPwrCurves
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.dgvCurve)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPwrCurves"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvCurve, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvCurve As System.Windows.Forms.DataGridView
    Friend WithEvents colDescript As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP32 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP64 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP96 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP128 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP160 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP192 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP224 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colP255 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As System.Windows.Forms.Button

End Class
