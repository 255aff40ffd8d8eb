<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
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
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.rbEN = New System.Windows.Forms.RadioButton
        Me.rbIT = New System.Windows.Forms.RadioButton
        Me.rbFR = New System.Windows.Forms.RadioButton
        Me.rbDE = New System.Windows.Forms.RadioButton
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, -2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(260, 74)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "STARTING"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(1, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(266, 54)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Select your language" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Selezionare la propria lingua" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Sélectionnez votre langu" & _
            "e" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Wählen Sie Ihre Sprache" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'rbEN
        '
        Me.rbEN.AutoSize = True
        Me.rbEN.Enabled = False
        Me.rbEN.Location = New System.Drawing.Point(13, 138)
        Me.rbEN.Name = "rbEN"
        Me.rbEN.Size = New System.Drawing.Size(59, 17)
        Me.rbEN.TabIndex = 2
        Me.rbEN.TabStop = True
        Me.rbEN.Tag = "en-US"
        Me.rbEN.Text = "English"
        Me.rbEN.UseVisualStyleBackColor = True
        '
        'rbIT
        '
        Me.rbIT.AutoSize = True
        Me.rbIT.Enabled = False
        Me.rbIT.Location = New System.Drawing.Point(78, 138)
        Me.rbIT.Name = "rbIT"
        Me.rbIT.Size = New System.Drawing.Size(59, 17)
        Me.rbIT.TabIndex = 3
        Me.rbIT.TabStop = True
        Me.rbIT.Tag = "it-IT"
        Me.rbIT.Text = "Italiano"
        Me.rbIT.UseVisualStyleBackColor = True
        '
        'rbFR
        '
        Me.rbFR.AutoSize = True
        Me.rbFR.Enabled = False
        Me.rbFR.Location = New System.Drawing.Point(143, 138)
        Me.rbFR.Name = "rbFR"
        Me.rbFR.Size = New System.Drawing.Size(65, 17)
        Me.rbFR.TabIndex = 4
        Me.rbFR.TabStop = True
        Me.rbFR.Tag = "fr-FR"
        Me.rbFR.Text = "Français"
        Me.rbFR.UseVisualStyleBackColor = True
        '
        'rbDE
        '
        Me.rbDE.AutoSize = True
        Me.rbDE.Enabled = False
        Me.rbDE.Location = New System.Drawing.Point(214, 138)
        Me.rbDE.Name = "rbDE"
        Me.rbDE.Size = New System.Drawing.Size(65, 17)
        Me.rbDE.TabIndex = 5
        Me.rbDE.TabStop = True
        Me.rbDE.Tag = "de-DE"
        Me.rbDE.Text = "Deutsch"
        Me.rbDE.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Enabled = False
        Me.btnOk.Location = New System.Drawing.Point(162, 180)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(90, 33)
        Me.btnOk.TabIndex = 6
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(12, 180)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 33)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Termina"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmStart
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(279, 225)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.rbDE)
        Me.Controls.Add(Me.rbFR)
        Me.Controls.Add(Me.rbIT)
        Me.Controls.Add(Me.rbEN)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RobotLaser"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbEN As System.Windows.Forms.RadioButton
    Friend WithEvents rbIT As System.Windows.Forms.RadioButton
    Friend WithEvents rbFR As System.Windows.Forms.RadioButton
    Friend WithEvents rbDE As System.Windows.Forms.RadioButton
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
