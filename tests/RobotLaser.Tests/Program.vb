''' <summary>
''' Starts the program as its application framework does, through frmStart, and reaches into the
''' forms it opens.
''' </summary>
Public Module Program

    Public ReadOnly Dir As String = IO.Path.GetDirectoryName(GetType(Program).Assembly.Location)

    ''' <summary>Writes the configuration file with Lines, or removes it when Lines is Nothing.</summary>
    Public Sub WriteCfg(ParamArray Lines() As String)
        Environment.CurrentDirectory = Dir
        If IO.Directory.Exists("Setup") Then IO.Directory.Delete("Setup", True)
        If Lines IsNot Nothing Then
            IO.Directory.CreateDirectory("Setup")
            IO.File.WriteAllLines(IO.Path.Combine("Setup", "RobotLaser.cfg"), Lines)
        End If
    End Sub

    ''' <summary>
    ''' Starts the program in Folder, by default its own; with Language set, that choice is made
    ''' in the language window. Returns the main window.
    ''' </summary>
    Public Function Start(Optional Language As String = Nothing, Optional Folder As String = Nothing) As frmMain
        If ApplConst.F_Main IsNot Nothing Then ApplConst.F_Main.Close()
        Environment.CurrentDirectory = If(Folder, Dir)
        Dim S As New frmStart
        Dim T As New Timer With {.Interval = 100}
        AddHandler T.Tick, Sub()
                               T.Stop()
                               Dim Rb = If(Language = "it-IT", S.rbIT, S.rbEN)
                               Offered = Rb.Enabled
                               Rb.Checked = True
                               S.btnOk.PerformClick()
                           End Sub
        If Language IsNot Nothing Then T.Start()
        S.Show()
        T.Dispose()
        Pump()
        Return ApplConst.F_Main
    End Function

    ''' <summary>Whether the language window offered the language that Start chose.</summary>
    Public Offered As Boolean

    ''' <summary>The image window that the main window shows.</summary>
    Public Function Image() As frmImage
        Return ApplConst.F_Main.FImage
    End Function

    ''' <summary>Lets the forms work until Done holds, for Seconds at the most.</summary>
    Public Function WaitFor(Done As Func(Of Boolean), Optional Seconds As Double = 5) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do
            If Done() Then Return True
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop Until Now > Until
        Return False
    End Function

    ''' <summary>
    ''' Acts on the first shown form of type T (and title Title) from a timer, as a user does while
    ''' it is modal; a failure closes it and is kept in DialogError.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(Act As Action(Of T), Optional Title As String = Nothing)
        Dim Tm As New Timer With {.Interval = 100}
        AddHandler Tm.Tick, Sub()
                                Dim F As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(X) X.Visible AndAlso (Title Is Nothing OrElse X.Text = Title))
                                If F Is Nothing Then Return
                                Tm.Stop()
                                Try
                                    Act(F)
                                Catch ex As Exception
                                    DialogError = ex
                                    F.Close()
                                End Try
                            End Sub
        Tm.Start()
    End Sub

    Public DialogError As Exception

    Public Sub Pump()
        For I As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>Calls a member that the form keeps private, as its own code does.</summary>
    Public Function Run(Target As Object, Name As String, ParamArray Args() As Object) As Object
        Dim M = Target.GetType.GetMethods(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).First(Function(X) X.Name = Name AndAlso X.GetParameters.Length >= Args.Length)
        Dim Full(M.GetParameters.Length - 1) As Object
        For I As Integer = 0 To Full.Length - 1
            Full(I) = If(I < Args.Length, Args(I), M.GetParameters(I).DefaultValue)
        Next
        Return M.Invoke(Target, Full)
    End Function

    ''' <summary>Reads or finds a private field or control of a form.</summary>
    Public Function Field(Target As Object, Name As String) As Object
        Dim F = Target.GetType.GetField(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase)
        If F IsNot Nothing Then Return F.GetValue(Target)
        Return Target.GetType.GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Target)
    End Function

    ''' <summary>Clicks a handler's control as a user does.</summary>
    Public Sub Click(Item As Object)
        If TypeOf Item Is ToolStripItem Then CType(Item, ToolStripItem).PerformClick() Else CType(Item, Button).PerformClick()
        Pump()
    End Sub
End Module

''' <summary>Starts the program before each test with its configuration lines, and closes it after.</summary>
Public MustInherit Class ProgramFixture
    Protected F As frmImage
    Private ReadOnly Cfg() As String

    Protected Sub New(ParamArray Cfg() As String)
        Me.Cfg = {"Culture=en-US"}.Concat(Cfg).ToArray
    End Sub

    <SetUp>
    Public Sub StartProgram()
        WriteCfg(Cfg)
        Start()
        F = Image()
        DialogError = Nothing
    End Sub

    <TearDown>
    Public Sub CloseProgram()
        If ApplConst.F_Main IsNot Nothing Then ApplConst.F_Main.Close()
        Assert.That(DialogError, Iz.Null)
    End Sub
End Class
