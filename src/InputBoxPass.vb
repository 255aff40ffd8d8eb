''' <summary>
''' Shows a modal password prompt and returns the entered text. InputBoxPwd builds the form from
''' prompt, title, default text and mask character, clears the shared _Response field and blocks in
''' ShowDialog. OK copies the text box into _Response and Cancel empties it, so the function returns
''' whatever that field holds once the dialog closes. The mask character also decides whether the
''' view button appears, and holding that button shows the text in clear. Info refills the same
''' controls and can be called from any thread.
''' </summary>
Public Class frmInputBoxPass
    ' ---------------------------------------------
    ' Variables
    ' ---------------------------------------------

    Dim PassCh As Char

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' Passchar arrives as a String and is stored in the Char field PassCh, so only a character
    ''' value survives the assignment.
    ''' </summary>
    Public Sub New(ByVal Prompt As String, _
        ByVal Title As String, _
        ByVal DefaultResponse As String, _
        ByVal XPos As Integer, _
        ByVal YPos As Integer, ByVal Passchar As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Text = Title
        lblInfo.Text = Prompt
        txtPwd.Text = DefaultResponse
        PassCh = Passchar

        ' ---------------------------------------------
        ' Password char, show view button
        ' ---------------------------------------------
        txtPwd.PasswordChar = PassCh
        ' A null mask character leaves the text readable, so the view button would reveal nothing
        ' and is hidden; any other character shows it.
        btnView.Visible = If(PassCh = ControlChars.NullChar, False, True)

        Me.Refresh()

    End Sub

    ' ---------------------------------------------
    ' Methods (Public)
    ' ---------------------------------------------

    Public Sub Info(ByVal Prompt As String, _
        ByVal Title As String, _
        ByVal DefaultResponse As String, _
        ByVal XPos As Integer, _
        ByVal YPos As Integer, ByVal Passchar As String)

        ' ---------------------------------------------
        ' Fill controls
        ' ---------------------------------------------

        If Me.InvokeRequired Then
            ' BeginInvoke queues this same method on the UI thread and returns at once without
            ' waiting. Exit Sub keeps the calling thread from touching controls it does not own.
            Me.BeginInvoke(New _Info(AddressOf Info), Prompt, Title, DefaultResponse, XPos, YPos, Passchar)
            Exit Sub
        End If


        Text = Title
        lblInfo.Text = Prompt
        txtPwd.Text = DefaultResponse
        PassCh = Passchar

        ' ---------------------------------------------
        ' Password char, show view button
        ' ---------------------------------------------
        txtPwd.PasswordChar = PassCh
        btnView.Visible = If(PassCh = ControlChars.NullChar, False, True)

        Me.Refresh()
    End Sub

    ' ---------------------------------------------
    ' Methods (Events)
    ' ---------------------------------------------

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles OK_Button.Click

        ' This is written before Close so the value is already in place when ShowDialog returns in
        ' InputBoxPwd.
        InputBoxPass._Response = txtPwd.Text
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
        ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' Cancel also yields an empty string, so the caller cannot tell Cancel apart from OK with
        ' an empty box.
        InputBoxPass._Response = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub btnView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnView.MouseDown
        txtPwd.PasswordChar = ""
    End Sub

    ''' <summary>
    ''' Putting the stored PassCh back on release means the text stays unmasked only while the mouse
    ''' button is held.
    ''' </summary>
    Private Sub btnView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnView.MouseUp
        txtPwd.PasswordChar = PassCh
    End Sub

    ''' <summary>
    ''' Focus is set here as well as in Load, so the cursor returns to the box each time the form is
    ''' activated again.
    ''' </summary>
    Private Sub frmInputBoxPass_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        txtPwd.Focus()
    End Sub

    Private Sub frmInputBoxPass_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        txtPwd.Focus()
    End Sub

    ''' <summary>
    ''' Delegate with the same signature as Info, used by BeginInvoke to marshal the call.
    ''' </summary>
    Private Delegate Sub _Info(ByVal Prompt As String, ByVal Title As String, ByVal DefaultResponse As String, ByVal XPos As Integer, ByVal YPos As Integer, ByVal Passchar As String)
End Class

Public Module InputBoxPass
    ''' <summary>
    ''' One field is shared by every dialog, and each call reads the value last written to it.
    ''' </summary>
    Public _Response As String
    Function InputBoxPwd(ByVal Prompt As String, Optional ByVal Title As String = "", Optional ByVal DefaultResponse As String = "", Optional ByVal XPos As Integer = -1, Optional ByVal YPos As Integer = -1, Optional ByVal PassChar As String = "") As String
        ' ---------------------------------------------
        ' Show the form
        ' ---------------------------------------------
        Dim _Input As frmInputBoxPass
        _Input = New frmInputBoxPass(Prompt, Title, DefaultResponse, XPos, YPos, PassChar)
        ' A dialog closed by its window's button hands back nothing, as Cancel does.
        _Response = ""
        ' ShowDialog blocks until an OK or Cancel handler closes the form.
        _Input.ShowDialog()

        ' ---------------------------------------------' 
        ' Retorno della stringa richiesta
        ' ---------------------------------------------
        InputBoxPwd = _Response

    End Function
End Module
