Imports System.IO.Ports

''' <summary>
''' The serial link to the engraver, set by SerialPortCfg: "port,baud,parity,data bits,stop bits,handshake".
''' </summary>
Public Module SerPort
    Public SerialPortCfg As String = ""
    ''' <summary>Read time-out in ms.</summary>
    Public SerTimeOut As Integer = 2000
    Public Port As SerialPort

    ''' <summary>Opens the configured port; the old one is closed first.</summary>
    Public Function Open() As SerialPort
        Close()
        Dim A() As String = SerialPortCfg.Split(","c)
        Port = New SerialPort(A(0).Trim, CInt(Val(A(1))), [Enum].Parse(GetType(Parity), A(2), True), CInt(Val(A(3))), [Enum].Parse(GetType(StopBits), A(4), True))
        Port.Handshake = [Enum].Parse(GetType(Handshake), A(5), True)
        Port.ReadTimeout = SerTimeOut
        Port.NewLine = vbLf
        Port.Open()
        Return Port
    End Function

    Public Sub Close()
        If Port IsNot Nothing AndAlso Port.IsOpen Then Port.Close()
    End Sub

    ''' <summary>Writes a line; a closed port throws InvalidOperationException.</summary>
    Public Sub WriteLine(Line As String)
        Port.Write(Line & vbLf)
    End Sub

    ''' <summary>Reads one line of the answer, without its line end; "" after the time-out.</summary>
    Public Function ReadLine() As String
        Try
            Return Port.ReadLine().TrimEnd(ControlChars.Cr)
        Catch ex As TimeoutException
            Return ""
        End Try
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
