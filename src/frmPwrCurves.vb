' Shows a grid of power curves and lets the user pick one. The top row is a fixed, read-only
' Linear curve; the rows below it are parsed from the colon-separated text in ApplConst.Curves.
' Entering a complete row copies its name and nine values into the Name and Map fields. OK, or a
' double-click, writes those into ApplConst.PowerCurve and closes the form. Save rebuilds
' ApplConst.Curves from the grid, leaving out the first row.
Imports System.Windows.Forms
Public Class frmPwrCurves
  Private Shadows Name As String
  ''' <summary>
  ''' Nine curve values, in the order of grid columns 1 to 9.
  ''' </summary>
  Private Map(0 To 8) As Integer

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
    ApplConst.PowerCurve.Name = Name
    For ii = 0 To 8
      ApplConst.PowerCurve.Map(ii) = Map(ii)
    Next
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub frmPwrCurves_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    dgvCurve.Rows.Clear()
    dgvCurve.RowCount = 1
    dgvCurve.Rows.Add("Linear", 255, 224, 192, 160, 128, 96, 64, 32, 0)
    For ii As Integer = 0 To 9
      ' All ten cells of row 0 are locked, so the built-in Linear curve cannot be edited.
      dgvCurve(ii, 0).ReadOnly = True
    Next

    'Text format  Name : 0 : 32 : 64 : 96 : 128 : 160 : 192 : 224 : 255 
    Dim Tx As String
    Dim Fields() As String
    For Each Tx In ApplConst.Curves
      Fields = Tx.Split(":"c)
      Try
        ' A line with fewer than ten fields throws, and the empty Catch skips that line; any extra
        ' fields are ignored.
        dgvCurve.Rows.Add(Fields(0).Trim(), Fields(1).Trim(), Fields(2).Trim(), Fields(3).Trim(), Fields(4).Trim(), Fields(5).Trim(), Fields(6).Trim(), Fields(7).Trim(), Fields(8).Trim(), Fields(9).Trim())
      Catch
      End Try
    Next

    ' Example: with 5 rows the height is 135 + 6*22 = 267 pixels. The added part is capped at 500.
    Me.Height = 135 + Math.Min(500, (dgvCurve.RowCount + 1) * 22)

    Name = "Linear"
    Map(0) = 255
    Map(1) = 224
    Map(2) = 192
    Map(3) = 160
    Map(4) = 128
    Map(5) = 96
    Map(6) = 64
    Map(7) = 32
    ' Linear is preset so that OK works before any row has been entered.
    Map(8) = 0
  End Sub

  Private Sub dgvCurve_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCurve.CellContentDoubleClick
    OK_Button_Click(OK_Button, EventArgs.Empty)
  End Sub

  Private Sub dgvCurve_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCurve.RowEnter
    'Prendo la selezionata
    ' Only a whole row is taken: a name and nine numbers. Under Mono the row is entered while
    ' Rows.Add is still filling it, before its last value.
    Dim Whole As Boolean = e.RowIndex < dgvCurve.Rows.Count - 1 AndAlso dgvCurve.Item(0, e.RowIndex).Value IsNot Nothing
    For ii = 1 To 9
      Whole = Whole AndAlso IsNumeric(dgvCurve.Item(ii, e.RowIndex).Value)
    Next
    If Whole Then
      Name = dgvCurve.Item(0, e.RowIndex).Value.ToString
      For ii = 1 To 9
        ' IsNumeric has already passed, so CInt succeeds here, though a fractional value is
        ' rounded.
        Map(ii - 1) = CInt(dgvCurve.Item(ii, e.RowIndex).Value.ToString)
      Next
      OK_Button.Enabled = True
    End If
  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

    'Aggiorno le configurazioni
    ApplConst.Curves.Clear()
    Dim Curva As String
    ' The loop starts at 1 so that the built-in Linear row is not saved.
    For ii = 1 To dgvCurve.Rows.Count - 2
      Try
        Curva = dgvCurve(0, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(1, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(2, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(3, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(4, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(5, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(6, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(7, ii).Value.ToString & " : "
        Curva = Curva & dgvCurve(8, ii).Value.ToString & " : "
        ' Each entry ends in a carriage return, which Trim strips from the last field when the
        ' entry is read back at load.
        Curva = Curva & dgvCurve(9, ii).Value.ToString & vbCr
        ApplConst.Curves.Add(Curva)
      Catch ex As Exception
        ' An empty cell makes ToString throw, so the message is shown and only that row is left
        ' out.
        MsgBox("Error in table" & vbCrLf & ex.Message)
      End Try
    Next
  End Sub
End Class
