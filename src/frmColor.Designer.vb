<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColor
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.pbRef = New System.Windows.Forms.PictureBox
        Me.SelColor = New System.Windows.Forms.PictureBox
        Me.txtClrRef = New System.Windows.Forms.TextBox
        Me.txtPerc = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.pbRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(176, 80)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Annulla"
        '
        'pbRef
        '
        Me.pbRef.BackColor = System.Drawing.Color.Red
        Me.pbRef.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pbRef.Location = New System.Drawing.Point(12, 12)
        Me.pbRef.Name = "pbRef"
        Me.pbRef.Size = New System.Drawing.Size(30, 30)
        Me.pbRef.TabIndex = 9
        Me.pbRef.TabStop = False
        Me.pbRef.Visible = False
        '
        'SelColor
        '
        Me.SelColor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SelColor.BackColor = System.Drawing.Color.Black
        Me.SelColor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SelColor.Location = New System.Drawing.Point(12, 91)
        Me.SelColor.Name = "SelColor"
        Me.SelColor.Size = New System.Drawing.Size(100, 15)
        Me.SelColor.TabIndex = 10
        Me.SelColor.TabStop = False
        '
        'txtClrRef
        '
        Me.txtClrRef.Location = New System.Drawing.Point(10, 48)
        Me.txtClrRef.Name = "txtClrRef"
        Me.txtClrRef.Size = New System.Drawing.Size(36, 20)
        Me.txtClrRef.TabIndex = 11
        Me.txtClrRef.Visible = False
        '
        'txtPerc
        '
        Me.txtPerc.Location = New System.Drawing.Point(118, 86)
        Me.txtPerc.Name = "txtPerc"
        Me.txtPerc.ReadOnly = True
        Me.txtPerc.Size = New System.Drawing.Size(42, 20)
        Me.txtPerc.TabIndex = 12
        '
        'frmColor
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(334, 121)
        Me.Controls.Add(Me.txtPerc)
        Me.Controls.Add(Me.txtClrRef)
        Me.Controls.Add(Me.SelColor)
        Me.Controls.Add(Me.pbRef)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Color"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.pbRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents pbRef As System.Windows.Forms.PictureBox
    Friend WithEvents SelColor As System.Windows.Forms.PictureBox
    Friend WithEvents txtClrRef As System.Windows.Forms.TextBox
    Friend WithEvents txtPerc As System.Windows.Forms.TextBox

End Class
