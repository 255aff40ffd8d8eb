''' <summary>
''' Drives the program's dialogs. Each test first tells OnDialog what to do once a dialog of a given
''' type shows, then opens that dialog from the main form's menu. Values are caught into locals
''' inside those handlers and asserted only after the click has returned. The registration test
''' follows a chain of three dialogs, and the password test calls InputBoxPwd directly.
''' </summary>
<TestFixture>
Public Class DialogTests
    Inherits ProgramFixture

    <Test>
    Public Sub AboutShowsVersionBitsAndTheUnregisteredLicence()
        ' These are filled inside the handler while the dialog is open, and read only after it has
        ' closed.
        Dim Version, Validity As String, Registration As Boolean
        OnDialog(Of frmAbout)(Sub(A)
                                  Version = A.LabelVersion.Text
                                  Validity = A.lblValidity.Text
                                  Registration = A.btnRegistration.Visible
                                  A.OKButton.PerformClick()
                              End Sub)
        Click(ApplConst.F_Main.mnuAbout)
        ' The version text is in Italian and ends with the bitness of the running process.
        Assert.That(Version, Iz.EqualTo("Versione 1.00.00.00  (" & If(Environment.Is64BitProcess, "64", "32") & " bit)"))
        Assert.That(Validity, Iz.EqualTo("Validità 0 giorni"))
        Assert.That(Registration, Iz.True)
        ' Without registration, the Option1 bit stays clear.
        Assert.That(AppDesc.Functionality And AppDesc.FunctionalityType.Option1, Iz.EqualTo(AppDesc.FunctionalityType.None))
    End Sub

    <Test>
    Public Sub KeyTypedInThePasswordBoxIsRefused()
        Dim Serial, Answer As String, Masked As Char
        ' The handlers match the path the clicks take: About's registration button opens the info
        ' dialog, and that dialog's key button opens the password box.
        OnDialog(Of frmInputBoxPass)(Sub(P)
                                         Masked = P.txtPwd.PasswordChar
                                         ' This key is typed into the masked box, and the check
                                         ' refuses it.
                                         P.txtPwd.Text = "1234-5678"
                                         P.OK_Button.PerformClick()
                                     End Sub)
        OnDialog(Of frmRegInfo)(Sub(R)
                                    Serial = R.lblSerial.Text
                                    R.btnKey.PerformClick()
                                    Answer = R.lblAnswer.Text
                                    R.btnClose.PerformClick()
                                End Sub)
        OnDialog(Of frmAbout)(Sub(A) A.btnRegistration.PerformClick())
        Click(ApplConst.F_Main.mnuAbout)
        Assert.That(Serial, Iz.EqualTo("Serial : 1508016A"))
        Assert.That(Masked, Iz.EqualTo("*"c))
        Assert.That(Answer, Iz.EqualTo("Key refused"))
        ' After the refusal, the licence type does not say registered.
        Assert.That(ALVerify.License.LicenseType, Does.Not.Contain("registered"))
    End Sub

    <Test>
    Public Sub PasswordBoxGivesWhatWasTypedOnOKAndNothingOnCancel()
        OnDialog(Of frmInputBoxPass)(Sub(P)
                                         P.txtPwd.Text = "secret"
                                         P.OK_Button.PerformClick()
                                     End Sub)
        ' OK gives back the text that was typed.
        Assert.That(InputBoxPwd("Key", "Title", "", -1, -1, "*"), Iz.EqualTo("secret"))
        ' Closed by its window's button, it gives nothing, not the answer before.
        OnDialog(Of frmInputBoxPass)(Sub(P) P.Close())
        Assert.That(InputBoxPwd("Key"), Iz.EqualTo(""))
        OnDialog(Of frmInputBoxPass)(Sub(P)
                                         P.txtPwd.Text = "typed"
                                         P.Cancel_Button.PerformClick()
                                     End Sub)
        ' Cancel gives an empty string, not the default passed in.
        Assert.That(InputBoxPwd("Key", "Title", "default"), Iz.EqualTo(""))
    End Sub

    <Test>
    Public Sub ColourDialogGivesTheClickedColourAndItsPower()
        OnDialog(Of frmColor)(Sub(C)
                                  ' The red swatch is the PictureBox tagged "1". Its private click
                                  ' handler is run through reflection, since a PictureBox has no
                                  ' PerformClick.
                                  Dim Red As PictureBox = C.Controls.OfType(Of PictureBox).First(Function(P) CStr(P.Tag) = "1")
                                  Run(C, "Color_Click", Red, EventArgs.Empty)
                                  C.OK_Button.PerformClick()
                              End Sub)
        Click(ApplConst.F_Main.mnuColor)
        ' The panel shows the chosen colour as ARGB hex, followed by the power that goes with it.
        Assert.That(ApplConst.F_Main.stbPanelInfo.Text, Iz.EqualTo("Colour ffff0000 : 85 %"))
    End Sub

End Class
