<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LabelDescription As System.Windows.Forms.Label
    Friend WithEvents LabelVersion As System.Windows.Forms.Label
    Friend WithEvents LabelCompanyName As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents LabelCopyright As System.Windows.Forms.Label

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblSerialNo = New System.Windows.Forms.Label()
        Me.LabelProductName = New System.Windows.Forms.Label()
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.LabelDescription = New System.Windows.Forms.Label()
        Me.LabelVersion = New System.Windows.Forms.Label()
        Me.LabelCopyright = New System.Windows.Forms.Label()
        Me.LabelCompanyName = New System.Windows.Forms.Label()
        Me.TextBoxDescription = New System.Windows.Forms.TextBox()
        Me.OKButton = New System.Windows.Forms.Button()
        Me.lblValidity = New System.Windows.Forms.Label()
        Me.btnRegistration = New System.Windows.Forms.Button()
        Me.picPayPal = New System.Windows.Forms.PictureBox()
        Me.PicPayPalEn = New System.Windows.Forms.PictureBox()
        Me.PicPayPalIt = New System.Windows.Forms.PictureBox()
        Me.TableLayoutPanel.SuspendLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPayPal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicPayPalEn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicPayPalIt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        resources.ApplyResources(Me.TableLayoutPanel, "TableLayoutPanel")
        Me.TableLayoutPanel.Controls.Add(Me.lblSerialNo, 0, 5)
        Me.TableLayoutPanel.Controls.Add(Me.LabelProductName, 0, 3)
        Me.TableLayoutPanel.Controls.Add(Me.LogoPictureBox, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LabelDescription, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LabelVersion, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.LabelCopyright, 1, 2)
        Me.TableLayoutPanel.Controls.Add(Me.LabelCompanyName, 1, 4)
        Me.TableLayoutPanel.Controls.Add(Me.TextBoxDescription, 1, 7)
        Me.TableLayoutPanel.Controls.Add(Me.OKButton, 2, 8)
        Me.TableLayoutPanel.Controls.Add(Me.lblValidity, 1, 8)
        Me.TableLayoutPanel.Controls.Add(Me.btnRegistration, 0, 8)
        Me.TableLayoutPanel.Controls.Add(Me.picPayPal, 1, 6)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        '
        'lblSerialNo
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.lblSerialNo, 2)
        resources.ApplyResources(Me.lblSerialNo, "lblSerialNo")
        Me.lblSerialNo.Name = "lblSerialNo"
        '
        'LabelProductName
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelProductName, 2)
        resources.ApplyResources(Me.LabelProductName, "LabelProductName")
        Me.LabelProductName.Name = "LabelProductName"
        '
        'LogoPictureBox
        '
        resources.ApplyResources(Me.LogoPictureBox, "LogoPictureBox")
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.TableLayoutPanel.SetRowSpan(Me.LogoPictureBox, 8)
        Me.LogoPictureBox.TabStop = False
        '
        'LabelDescription
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelDescription, 2)
        resources.ApplyResources(Me.LabelDescription, "LabelDescription")
        Me.LabelDescription.Name = "LabelDescription"
        '
        'LabelVersion
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelVersion, 2)
        resources.ApplyResources(Me.LabelVersion, "LabelVersion")
        Me.LabelVersion.Name = "LabelVersion"
        '
        'LabelCopyright
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelCopyright, 2)
        resources.ApplyResources(Me.LabelCopyright, "LabelCopyright")
        Me.LabelCopyright.Name = "LabelCopyright"
        '
        'LabelCompanyName
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.LabelCompanyName, 2)
        resources.ApplyResources(Me.LabelCompanyName, "LabelCompanyName")
        Me.LabelCompanyName.Name = "LabelCompanyName"
        '
        'TextBoxDescription
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.TextBoxDescription, 2)
        resources.ApplyResources(Me.TextBoxDescription, "TextBoxDescription")
        Me.TextBoxDescription.Name = "TextBoxDescription"
        Me.TextBoxDescription.ReadOnly = True
        Me.TextBoxDescription.TabStop = False
        '
        'OKButton
        '
        Me.OKButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.Name = "OKButton"
        '
        'lblValidity
        '
        resources.ApplyResources(Me.lblValidity, "lblValidity")
        Me.lblValidity.Name = "lblValidity"
        '
        'btnRegistration
        '
        resources.ApplyResources(Me.btnRegistration, "btnRegistration")
        Me.btnRegistration.Name = "btnRegistration"
        Me.btnRegistration.UseVisualStyleBackColor = True
        '
        'picPayPal
        '
        Me.TableLayoutPanel.SetColumnSpan(Me.picPayPal, 2)
        resources.ApplyResources(Me.picPayPal, "picPayPal")
        Me.picPayPal.Name = "picPayPal"
        Me.picPayPal.TabStop = False
        '
        'PicPayPalEn
        '
        resources.ApplyResources(Me.PicPayPalEn, "PicPayPalEn")
        Me.PicPayPalEn.Name = "PicPayPalEn"
        Me.PicPayPalEn.TabStop = False
        '
        'PicPayPalIt
        '
        resources.ApplyResources(Me.PicPayPalIt, "PicPayPalIt")
        Me.PicPayPalIt.Name = "PicPayPalIt"
        Me.PicPayPalIt.TabStop = False
        '
        'frmAbout
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.OKButton
        Me.Controls.Add(Me.PicPayPalIt)
        Me.Controls.Add(Me.PicPayPalEn)
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPayPal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicPayPalEn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicPayPalIt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelProductName As System.Windows.Forms.Label
    Friend WithEvents lblValidity As System.Windows.Forms.Label
    Friend WithEvents TextBoxDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblSerialNo As System.Windows.Forms.Label
    Friend WithEvents btnRegistration As System.Windows.Forms.Button
    Friend WithEvents picPayPal As System.Windows.Forms.PictureBox
    Friend WithEvents PicPayPalEn As System.Windows.Forms.PictureBox
    Friend WithEvents PicPayPalIt As System.Windows.Forms.PictureBox

End Class
