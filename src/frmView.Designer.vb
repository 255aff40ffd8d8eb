<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmView))
        Me.picView = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnRedraw = New System.Windows.Forms.Button()
        Me.pbV = New System.Windows.Forms.ProgressBar()
        Me.chkAnim = New System.Windows.Forms.CheckBox()
        CType(Me.picView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picView
        '
        resources.ApplyResources(Me.picView, "picView")
        Me.picView.BackColor = System.Drawing.Color.Azure
        Me.TableLayoutPanel1.SetColumnSpan(Me.picView, 3)
        Me.picView.Name = "picView"
        Me.picView.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btnExit, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.picView, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRedraw, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.pbV, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAnim, 2, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btnExit
        '
        resources.ApplyResources(Me.btnExit, "btnExit")
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.ImageKey = Global.RobotLaser.My.Resources.Resources.SettingsPath
        Me.btnExit.Name = "btnExit"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnRedraw
        '
        resources.ApplyResources(Me.btnRedraw, "btnRedraw")
        Me.btnRedraw.ImageKey = Global.RobotLaser.My.Resources.Resources.SettingsPath
        Me.btnRedraw.Name = "btnRedraw"
        Me.btnRedraw.UseVisualStyleBackColor = True
        '
        'pbV
        '
        resources.ApplyResources(Me.pbV, "pbV")
        Me.TableLayoutPanel1.SetColumnSpan(Me.pbV, 3)
        Me.pbV.Name = "pbV"
        '
        'chkAnim
        '
        resources.ApplyResources(Me.chkAnim, "chkAnim")
        Me.chkAnim.ImageKey = Global.RobotLaser.My.Resources.Resources.SettingsPath
        Me.chkAnim.Name = "chkAnim"
        Me.chkAnim.UseVisualStyleBackColor = True
        '
        'frmView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnExit
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimizeBox = False
        Me.Name = "frmView"
        Me.ShowIcon = False
        CType(Me.picView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picView As System.Windows.Forms.PictureBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnRedraw As System.Windows.Forms.Button
    Friend WithEvents pbV As System.Windows.Forms.ProgressBar
    Friend WithEvents chkAnim As System.Windows.Forms.CheckBox
End Class
