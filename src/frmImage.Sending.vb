Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

    ''' <summary>True while tsbSend streams the code.</summary>
    Private Streaming As Boolean

#Region "Send"
    ''' <summary>Streams the code line by line, each waiting for its answer, nudRepeat times with nudPace seconds between.</summary>
    Private Sub tsbSend_Click(sender As Object, e As EventArgs) Handles tsbSend.Click
        ' Only trimmed code lines are kept: blank lines and lines starting with "(" or ";" are
        ' dropped, but a trailing note stays, so "G1 X5 ;note" is sent whole.
        Dim Lines As New List(Of String)
        For Each Line As String In GCode
            If Line.Trim <> "" AndAlso Not Line.Trim.StartsWith("(") AndAlso Not Line.Trim.StartsWith(";") Then Lines.Add(Line.Trim)
        Next
        ' Break and Pause are reset before the thread starts. With Pause True, the first pause
        ' click sends a feed hold.
        Break = False
        Pause = True
        Streaming = True
        tsbSend.Enabled = False
        tsbPause.Visible = True
        tsbHALT.Enabled = True
        ' For 40 lines repeated 3 times, Maximum is 121, while Sent reaches only 120, so the bar
        ' ends one step short of full.
        pb.Maximum = Lines.Count * CInt(nudRepeat.Value) + 1
        pb.Value = 0
        Dim T As New Threading.Thread(AddressOf Stream)
        T.IsBackground = True
        ' The array order (lines, repeat count, pace) must match the indexes Stream reads back.
        T.Start(New Object() {Lines, CInt(nudRepeat.Value), CInt(nudPace.Value)})
    End Sub

    ''' <summary>Sends the lines, the number of times and the seconds between them that State holds.</summary>
    Private Sub Stream(State As Object)
        Dim Lines As List(Of String) = CType(State, Object())(0)
        Dim Repeat As Integer = CType(State, Object())(1), Pace As Integer = CType(State, Object())(2)
        Dim Sent As Integer = 0
        Dim Failed As String = ""
        Try
            For R As Integer = 1 To Repeat
                For Each Line As String In Lines
                    ' Break is checked before each line. After a halt, the check below the loop
                    ' also leaves the outer loop, so the pace sleep is skipped.
                    If Break Then Exit For
                    Dim Answer As String = Grbl.Send(Line)
                    ' A held controller answers only once resumed.
                    Do Until Break OrElse Answer = "ok" OrElse Answer.StartsWith("error") OrElse Answer.StartsWith("ALARM")
                        ' Reading goes on until an "ok", "error" or "ALARM" answer, and lines in
                        ' between are dropped. Break ends the wait only after ReadLine returns.
                        Answer = SerPort.ReadLine()
                    Loop
                    ' An error does not stop the stream. Failed holds only the latest failed line,
                    ' and answers that come after a halt are not recorded.
                    If Answer <> "ok" AndAlso Not Break Then Failed = Line & " : " & Answer
                    Sent += 1
                    ' BeginInvoke posts the update to the UI thread, which owns pb, and does not
                    ' wait for it.
                    BeginInvoke(New Action(Of Integer, Integer)(AddressOf ShowSent), Sent, Lines.Count * Repeat)
                Next
                If Break Then Exit For
                ' The pause comes only between rounds: 3 repeats with a pace of 5 sleep twice, 10
                ' seconds in all.
                If R < Repeat Then Threading.Thread.Sleep(Pace * 1000)
            Next
        Catch ex As Exception
            ' An exception ends every round and replaces any earlier failure message.
            Failed = "Send: " & ex.Message
        End Try
        BeginInvoke(New Action(Of String)(AddressOf StreamDone), Failed)
    End Sub

    Private Sub ShowSent(Sent As Integer, Total As Integer)
        pb.Value = Math.Min(pb.Maximum, Sent)
        F_Main.Info("Sent " & Sent & " / " & Total)
    End Sub

    Private Sub StreamDone(Failed As String)
        Streaming = False
        ' Send comes back only if the controller is still connected and there is code to send.
        tsbSend.Enabled = Grbl.Connected And GCode.Count > 0
        tsbPause.Visible = False
        tsbHALT.Enabled = False
        ' The last error, if any, stays shown.
        If Failed <> "" Then F_Main.Info(Failed) Else If Break Then F_Main.Info("Halted")
    End Sub

    ''' <summary>Feed hold, then resume on the next click.</summary>
    Private Sub tsbPause_Click(sender As Object, e As EventArgs) Handles tsbPause.Click
        ' Clicks alternate: "!" holds and the label becomes "Resume", then "~" resumes.
        SerPort.Write(If(Pause, "!", "~"))
        tsbPause.Text = If(Pause, "Resume", "Pause")
        Pause = Not Pause
    End Sub

    ''' <summary>Stops at once: the sending ends and the controller is reset.</summary>
    Private Sub tsbHALT_Click(sender As Object, e As EventArgs) Handles tsbHALT.Click
        Break = True
        ' Break is set before the reset, so the stream thread stops waiting once its current read
        ' returns.
        SerPort.Write(Chr(24))
        Pause = True
        tsbPause.Text = "Pause"
    End Sub

    Private Sub tsbUnLock_Click(sender As Object, e As EventArgs) Handles tsbUnLock.Click
        If Grbl.Connected AndAlso Not Streaming Then F_Main.Info("$X : " & Grbl.Send("$X"))
    End Sub

    ''' <summary>Polls the controller's state and shows an alarm on the unlock button.</summary>
    Private Sub tmrLocked_Tick(sender As Object, e As EventArgs) Handles tmrLocked.Tick
        ' Polling is skipped while streaming, so it never reads answers meant for the stream
        ' thread.
        If Not Grbl.Connected OrElse Streaming OrElse Not SerPort.IsOpen() Then Exit Sub
        Dim State As String = Grbl.State()
        ' The colour returns to normal as soon as the state leaves Alarm.
        tsbUnLock.BackColor = If(State = "Alarm", Color.Red, SystemColors.Control)
        If State = "Alarm" Then F_Main.Info("Alarm: unlock to go on")
    End Sub
#End Region

#Region "Moves"
    Private Function MoveTo(X As Single, Y As Single) As String
        ' "0.###" keeps up to three decimals: 12.34567 gives "12.346" and 5 gives "5".
        Return Grbl.Send("G0 X" & Normalize(Format(X, "0.###")) & " Y" & Normalize(Format(Y, "0.###")))
    End Function

    ''' <summary>Traces the frame of the code's draw area with the laser off.</summary>
    Private Sub tsbCornice_Click(sender As Object, e As EventArgs) Handles tsbCornice.Click
        If Not Grbl.Connected OrElse Streaming Then Exit Sub
        Dim A As RectangleF = FindDrawArea(GCode).Area
        ' The fifth point repeats the first, which closes the frame.
        For Each P As PointF In {New PointF(A.Left, A.Top), New PointF(A.Right, A.Top), New PointF(A.Right, A.Bottom), New PointF(A.Left, A.Bottom), New PointF(A.Left, A.Top)}
            MoveTo(P.X, P.Y)
        Next
    End Sub

    Private Sub btnRef_Click(sender As Object, e As EventArgs) Handles btnRef.Click
        ' Val reads a leading number: "12.5mm" gives 12.5 and "abc" gives 0.
        If Grbl.Connected AndAlso Not Streaming Then MoveTo(CSng(Val(txtRefX.Text)), CSng(Val(txtRefY.Text)))
    End Sub

    Private Sub btnTestPosit_Click(sender As Object, e As EventArgs) Handles btnTestPosit.Click
        If Grbl.Connected AndAlso Not Streaming Then MoveTo(OriginX, OriginY)
    End Sub
#End Region

End Class
