' Holds the options form's state and constructor, and copies the lookup grid's second column into
' the chart's "Power" series in reverse row order.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Public MustRestart As Boolean = False
    Private ColorShape(7) As Windows.Forms.PictureBox
    Private TxtClr(7) As Windows.Forms.TextBox
    Private nudClr(7) As Windows.Forms.NumericUpDown
    Private lblClr(7) As Windows.Forms.Label

    Public Filling As Boolean = True



    Public Sub New(Optional ByVal FirstRun As Boolean = False)
        ' Chiamata richiesta dalla finestra di progettazione
        InitializeComponent()

        ' Aggiungi le eventuali istruzioni di inizializzazione dopo la chiamata InitializeComponent().
        Filling = False
        _Default = FirstRun
    End Sub

    Private Sub GraphUpdate()
        Chart1.Invalidate()
        For i As Integer = 0 To 8
            ' Point i reads row 8 - i, so point 0 takes row 8 and point 8 takes row 0.
            Chart1.Series("Power").Points(i).YValues(0) = CDbl(dgvLookup.Item(1, (8 - i)).Value)
        Next
        Chart1.Update()
    End Sub


End Class
