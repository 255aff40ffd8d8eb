Imports System.IO.Ports

''' <summary>
''' The serial link to the engraver, set by SerialPortCfg: "port,baud,parity,data bits,stop bits,handshake".
''' A reader thread splits what arrives into lines, which ReadLine hands out in order.
''' </summary>
Public Module SerPort
    Public SerialPortCfg As String = ""
    ''' <summary>Read time-out in seconds.</summary>
    Public SerTimeOut As Single = 2
    Private Port As SerialPort
    Private Link As IO.Stream
    Private Incoming As IO.Stream
    Private Lines As Concurrent.BlockingCollection(Of String)
    Private Reader As Threading.Thread

    ''' <summary>Opens the configured port; the old one is closed first.</summary>
    Public Sub Open()
        Close()
        Dim A() As String = SerialPortCfg.Split(","c)
        Port = New SerialPort(A(0).Trim, CInt(Val(A(1))), [Enum].Parse(GetType(Parity), A(2), True), CInt(Val(A(3))), [Enum].Parse(GetType(StopBits), A(4), True))
        Port.Handshake = [Enum].Parse(GetType(Handshake), A(5), True)
        Port.ReadTimeout = 500
        Try
            Port.Open()
            Link = Port.BaseStream
            Incoming = Link
        Catch ex As IO.IOException When IO.File.Exists(Port.PortName)
            ' A pseudo-terminal has no modem lines, which Mono's SerialPort sets on opening: it is
            ' opened as a plain device file instead, once to write and once to read.
            Port = Nothing
            Link = New IO.FileStream(A(0).Trim, IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite)
            Incoming = New IO.FileStream(A(0).Trim, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
        End Try
        Lines = New Concurrent.BlockingCollection(Of String)
        Reader = New Threading.Thread(AddressOf Read)
        Reader.IsBackground = True
        Reader.Start(New Object() {Incoming, Lines})
    End Sub

    ''' <summary>Reads the stream State(0) into lines for the collection State(1), until the link is replaced or closed.</summary>
    Private Sub Read(State As Object)
        Dim S As IO.Stream = CType(State, Object())(0)
        Dim Into As Concurrent.BlockingCollection(Of String) = CType(State, Object())(1)
        Dim Line As New Text.StringBuilder
        Do While Incoming Is S
            Dim B As Integer
            Try
                B = S.ReadByte()
            Catch ex As TimeoutException
                Continue Do
            Catch ex As Exception
                Exit Do
            End Try
            If B = 10 Then
                If Line.Length > 0 Then Into.Add(Line.ToString)
                Line.Clear()
            ElseIf B >= 0 AndAlso B <> 13 Then
                Line.Append(ChrW(B))
            End If
        Loop
        Into.CompleteAdding()
    End Sub

    Public Function IsOpen() As Boolean
        Return Link IsNot Nothing
    End Function

    ''' <summary>Closes the link; the controller is no longer connected.</summary>
    Public Sub Close()
        Grbl.Connected = False
        Dim S As IO.Stream = Link, R As IO.Stream = Incoming
        Link = Nothing
        Incoming = Nothing
        If S IsNot Nothing Then S.Close()
        If R IsNot Nothing AndAlso R IsNot S Then R.Close()
        If Port IsNot Nothing Then Port.Close()
        ' The reader stops within its read time-out; until then it could take what a new link reads.
        If Reader IsNot Nothing Then Reader.Join(1000)
    End Sub

    ''' <summary>Writes the text as it is; a closed port throws InvalidOperationException.</summary>
    Public Sub Write(Text As String)
        If Link Is Nothing Then Throw New InvalidOperationException("The port is closed.")
        Dim B(Text.Length - 1) As Byte
        For I As Integer = 0 To Text.Length - 1
            B(I) = CByte(AscW(Text(I)) And 255)
        Next
        Link.Write(B, 0, B.Length)
        Link.Flush()
    End Sub

    Public Sub WriteLine(Line As String)
        Write(Line & vbLf)
    End Sub

    ''' <summary>The next line that is not empty, without its line end; "" after the time-out.</summary>
    Public Function ReadLine() As String
        Dim Line As String = Nothing
        If Lines IsNot Nothing AndAlso Lines.TryTake(Line, CInt(SerTimeOut * 1000)) Then Return Line
        Return ""
    End Function
End Module

''' <summary>Fills the serial settings' combo boxes.</summary>
Public Module CommPort
    ''' <summary>The port names this machine has, and the configured one.</summary>
    Public Sub SetPortNameValues(Cbo As ComboBox)
        Cbo.Items.Clear()
        For Each Name As String In SerialPort.GetPortNames()
            Cbo.Items.Add(Name)
        Next
        Dim Cfg As String = SerialPortCfg.Split(","c)(0)
        If Cfg <> "" AndAlso Not Cbo.Items.Contains(Cfg) Then Cbo.Items.Add(Cfg)
    End Sub

    Public Sub SetParityValues(Cbo As ComboBox)
        Cbo.Items.Clear()
        Cbo.Items.AddRange([Enum].GetNames(GetType(Parity)))
    End Sub

    Public Sub SetStopBitValues(Cbo As ComboBox)
        Cbo.Items.Clear()
        Cbo.Items.AddRange([Enum].GetNames(GetType(StopBits)))
    End Sub

    Public Sub SetHandshakeValues(Cbo As ComboBox)
        Cbo.Items.Clear()
        Cbo.Items.AddRange([Enum].GetNames(GetType(Handshake)))
    End Sub
End Module
