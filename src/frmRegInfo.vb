''' <summary>
''' Registration: shows the serial that frmAbout shows, asks for the key in the masked password
''' box and hands it to the licence check, then shows its answer.
''' </summary>
Public Class frmRegInfo
    Inherits System.Windows.Forms.Form

    Friend lblSerial As New Label
    Friend lblAnswer As New Label
    Friend WithEvents btnKey As New Button
    Friend WithEvents btnClose As New Button

    Public Sub New()
        Text = "Registration"
        ClientSize = New Size(290, 110)
        FormBorderStyle = FormBorderStyle.FixedDialog
        lblSerial.Location = New Point(12, 12)
        lblSerial.AutoSize = True
        lblAnswer.Location = New Point(12, 40)
        lblAnswer.AutoSize = True
        btnKey.Location = New Point(12, 70)
        btnKey.Size = New Size(120, 26)
        btnKey.Text = "Key..."
        btnClose.Location = New Point(150, 70)
        btnClose.Size = New Size(120, 26)
        btnClose.Text = "Close"
        ' This DialogResult, together with CancelButton below, makes the button or the Esc key
        ' close the dialog with Cancel when it is shown by ShowDialog.
        btnClose.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lblSerial, lblAnswer, btnKey, btnClose})
        CancelButton = btnClose
    End Sub

    Private Sub frmRegInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblAnswer.Text = ""
        ' The serial is copied from an open frmAbout; if none is open, lblSerial stays empty, and
        ' that empty text is what Register receives.
        For Each F As Form In Application.OpenForms
            If TypeOf F Is frmAbout Then lblSerial.Text = CType(F, frmAbout).lblSerialNo.Text
        Next
    End Sub

    Private Sub btnKey_Click(sender As Object, e As EventArgs) Handles btnKey.Click
        Dim Key As String = InputBoxPwd("Licence key", "Registration", "", -1, -1, "*")
        ' An empty key ends here, so Register is never called with one.
        If Key = "" Then Exit Sub
        lblAnswer.Text = If(ALVerify.Register(lblSerial.Text, Key), "Registered", "Key refused")
    End Sub
End Class
