Imports System.Windows.Forms

Partial Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Impostare il titolo della finestra di dialogo
        Dim ApplicationTitle As String
        ' When the title attribute is empty, the assembly name without its extension is used
        ' instead.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("Informazioni su {0}", ApplicationTitle)
        ' Inizializzare il testo in Info
        Me.LabelDescription.Text = My.Application.Info.Description
        Me.LabelVersion.Text = String.Format("Versione {0}.{1:00}.{2:00}.{3:00}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)
        If Is64Bit() Then
            LabelVersion.Text = LabelVersion.Text & "  (64 bit)"
        Else
            LabelVersion.Text = LabelVersion.Text & "  (32 bit)"
        End If
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = "Licenza: " & My.Application.Info.Trademark

        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.lblSerialNo.Text = "Serial : " & "1508016A"

        ' The test is case-insensitive and by substring, so any license type containing
        ' "registered" counts as definitive.
        If ALVerify.License.LicenseType.ToLower.Contains("registered") Then
            lblValidity.Text = "Lic. Definitiva (V.1.x)"
            btnRegistration.Visible = False
        Else
            If ALVerify.License.Expiration IsNot Nothing Then
                lblValidity.Text = "Validità " & CType(ALVerify.License.Expiration, Date).Date.ToString
            Else
                lblValidity.Text = "Validità " & Val(ALVerify.License.UsedDays).ToString & " giorni"
            End If
        End If
        ' Any culture string containing "it" selects the Italian image, and picPayPal_Click
        ' applies the same test.
        If ApplConst.Culture.ToLower.Contains("it") Then
            picPayPal.Image = PicPayPalIt.Image
        Else
            picPayPal.Image = PicPayPalEn.Image
        End If
    End Sub


    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

   
    Private Sub btnRegistration_Click(sender As Object, e As EventArgs) Handles btnRegistration.Click
        ' The dialog is modal, so this form closes only after the registration dialog is
        ' dismissed.
        frmRegInfo.ShowDialog()
        Close()
    End Sub

    Private Sub picPayPal_Click(sender As Object, e As EventArgs) Handles picPayPal.Click
        If ApplConst.Culture.ToLower.Contains("it") Then
            ' Process.Start hands the address to the shell, which opens it in the default browser.
            System.Diagnostics.Process.Start("http://www.donations.example/app/PayPalIT.htm")
        Else
            System.Diagnostics.Process.Start("http://www.donations.example/app/PayPal.htm")
        End If
    End Sub
End Class
