''' <summary>
''' Previews the program lines in Code on a bitmap scaled down by ApplConst.Resolution, with Y
''' flipped so it grows upward and the corner of the code's area at the bottom left.
''' </summary>
Public Class frmView
    ''' <summary>
    ''' Program lines to preview; they must be set before the form loads, because Load reads them to
    ''' find the area and the highest power.
    ''' </summary>
    Public Code As List(Of String)

    Private drawColor As Color
    Private drawWidth As Single
    Private P As New Pen(drawColor, drawWidth)
    Private B As New SolidBrush(drawColor)
    Private Bmp As Bitmap
    ''' <summary>
    ''' Highest S value found in Code, starting at -1; a powered move is drawn in blue scaled by its
    ''' S value as a fraction of this.
    ''' </summary>
    Private PwrMax As Integer = -1
    Private Area As RectangleF

    Private Sub SetPenWidth(ByVal w As Single)
        drawWidth = w
        P.Width = drawWidth
    End Sub
    Private Sub SetColor(ByVal C As Color)
        drawColor = C
        P.Color = drawColor
        B.Color = drawColor
    End Sub

    ''' <summary>
    ''' Replays Code as connected segments. X, Y and S keep their last values until a line changes
    ''' them, and a segment is drawn only when one of them differs from the previous state. Blank
    ''' lines and lines starting with (, ; or # are skipped and do not advance the progress bar.
    ''' </summary>
    Private Sub DrawGCode()
        Dim X As Single = Area.X, Y As Single = Area.Y
        Dim Z As Integer = 0
        Dim X1 As Single = Area.X, Y1 As Single = Area.Y
        Dim Z1 As Integer = 0
        Dim j As Integer = 0, i As Integer = 0
        ' picView stays hidden while drawing unless animation is on, and it is shown again at the
        ' end.
        picView.Visible = chkAnim.Checked
        Using G As Graphics = Graphics.FromImage(Bmp)
            G.TranslateTransform(-Area.X / ApplConst.Resolution, Area.Y / ApplConst.Resolution)
            pbV.Value = 0
            For Each line As String In Code
                Try

                    If line.Trim.Length > 0 AndAlso InStr("(;#", line.Substring(0, 1)) = 0 Then
                        ' The added space ends every number, so the digit scans below stop inside
                        ' the line.
                        line &= " "
                        'Lettura del Power (Z)
                        j = InStr(line, " S")
                        ' InStr is 1-based, so j is the 0-based index of the S and the digits
                        ' start at j + 1. Example: in "G1 X10 S500 ", j is 7 and the scan stops at
                        ' 11, giving 500.
                        If j > 0 Then
                            i = j + 1
                            While i < line.Length AndAlso IsNumeric(line.Substring(i, 1))
                                i += 1
                            End While
                            Z1 = Val(line.Substring(j + 1, i - j - 1))
                        End If
                        ' S0 draws in translucent yellow; any other power draws in blue scaled to
                        ' PwrMax. Example: S500 with PwrMax 1000 gives 127.5, which rounds to 128.
                        Select Case Z1
                            Case 0 : SetColor(Color.FromArgb(64, Color.Yellow))
                            Case Else : SetColor(Color.FromArgb(255, 0, 0, CInt((CSng(Z1) / CSng(PwrMax)) * 255)))
                        End Select

                        ' Only G0 and G1 lines move the position; other lines can still change the
                        ' power.
                        If InStr("G0G1", line.ToUpper.Trim.Substring(0, 2)) > 0 Then

                            'Lettura posizione X
                            j = InStr(line.ToUpper, "X")
                            ' j is the 0-based index just after the X, and the scan takes digits,
                            ' points and minus signs. Example: "G1 X-12.5 Y3 " reads -12.5.
                            If j > 0 Then
                                i = j
                                While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "." Or line.Substring(i, 1) = "-"
                                    i += 1
                                End While
                                X1 = Val(line.Substring(j, i - j))
                            End If

                            'Lettura posizione Y
                            j = InStr(line.ToUpper, "Y")
                            If j > 0 Then
                                i = j
                                While IsNumeric(line.Substring(i, 1)) Or line.Substring(i, 1) = "." Or line.Substring(i, 1) = "-"
                                    i += 1
                                End While
                                Y1 = Val(line.Substring(j, i - j))
                            End If

                        End If
                        If X1 <> X Or Y1 <> Y Or Z1 <> Z Then
                            G.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                            ' Each Y is divided by Resolution and subtracted from the bottom row,
                            ' so a larger Y draws higher on the bitmap.
                            G.DrawLine(P, X / ApplConst.Resolution, Bmp.Height - 1 - (Y / ApplConst.Resolution), X1 / ApplConst.Resolution, Bmp.Height - 1 - (Y1 / ApplConst.Resolution))
                            X = X1
                            Y = Y1
                            Z = Z1

                            If chkAnim.Checked Then
                                picView.Refresh()
                            End If
                        End If
                        pbV.Value += 1
                    End If
                Catch ex As Exception
                    ' A failing line is reported together with the progress count, and drawing
                    ' goes on with the next line.
                    MsgBox(line & " : " & pbV.Value.ToString & vbCrLf & ex.Message)
                End Try
            Next
        End Using
        picView.Refresh()
        picView.Visible = True
    End Sub

    Private Sub frmView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Inizializzazione Bitmap Area di Disegno
        Bmp = New Bitmap(CInt(ApplConst.ImgWidth / ApplConst.Resolution) + 1, CInt(ApplConst.ImgHeight / ApplConst.Resolution) + 1)
        picView.Image = Bmp
        picView.SizeMode = PictureBoxSizeMode.Zoom

        SetPenWidth(1)
        SetColor(Color.Yellow)
        ' Replaces the pen built with the field's initial values by one that uses the yellow and
        ' the width set just above.
        P = New Pen(drawColor, drawWidth)


        Area = FindDrawArea(Code).Area
        'Ricerca Potenza Nominale Laser
        For Each L As String In Code
            ' Uses the same S scan as DrawGCode, but over every line, comments included, to find
            ' the power that maps to full blue.
            Dim i As Integer = 0, j As Integer = 0
            j = InStr(L, " S")
            If j > 0 Then
                i = j + 1
                While i < L.Length AndAlso IsNumeric(L.Substring(i, 1))
                    i += 1
                End While
                PwrMax = Math.Max(PwrMax, Val(L.Substring(j + 1, i - j - 1)))
            End If
        Next

        ' Count + 1 keeps Value, raised once for each drawn line, within range.
        pbV.Maximum = Code.Count + 1
        pbV.Value = 0
        ' The form is shown and painted before drawing, so the path can be watched when animation
        ' is checked.
        Me.Show()
        Me.Refresh()
        'Disegno Tracciato G-Code
        DrawGCode()
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnRedraw_Click(sender As Object, e As EventArgs) Handles btnRedraw.Click
        ' A new bitmap clears the previous path before drawing again; the old one is let go.
        Bmp.Dispose()
        Bmp = New Bitmap(CInt(ApplConst.ImgWidth / ApplConst.Resolution) + 1, CInt(ApplConst.ImgHeight / ApplConst.Resolution) + 1)
        picView.Image = Bmp
        picView.SizeMode = PictureBoxSizeMode.Zoom
        'Disegno Tracciato G-Code
        DrawGCode()
    End Sub
End Class
