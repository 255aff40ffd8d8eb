''' <summary>
''' Lets the user pick one of eight colours whose red, green and blue channels are each fully on or
''' off, and shows a percentage for each colour from ApplConst.CMap. Load lays out a row of swatches
''' and read-only text boxes, copying their position and size from the pbRef and txtClrRef
''' templates. Clicking a swatch stores its colour in _Clr and copies its percentage into txtPerc,
''' which Clr and Pwr expose.
''' </summary>
Public Class frmColor
    Sub New()
        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub
    Private ColorShape(8) As PictureBox
    Private TxtClr(8) As TextBox
    Private _Clr As Color = Color.Black

    Public Property Clr() As Color
        Get
            Return _Clr
        End Get
        Set(ByVal value As Color)
            _Clr = value
        End Set
    End Property
    Public ReadOnly Property Pwr()
        Get
            ' Val reads only the leading number and stops at the " %" suffix, so "50 %" gives 50.
            Return (Val(txtPerc.Text))
        End Get
    End Property
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmColor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Horizontal step in pixels between neighbouring swatches and text boxes.
        Dim Dist As Integer = 40
        Dim i As Integer
        Dim idx As Integer
        For i = 0 To 8 - 1
            ColorShape(i) = New PictureBox
            With ColorShape(i)
                .Parent = Me
                .Left = pbRef.Left + (i * Dist)
                .Top = pbRef.Top
                .Size = pbRef.Size
                ' Bit 0 of i turns on red, bit 1 green and bit 2 blue, so i = 5 (binary 101) gives
                ' red 255, green 0 and blue 255.
                .BackColor = Color.FromArgb(255, IIf((i Mod 8 And 1) > 0, 255, 0), IIf((i Mod 8 And 2) > 0, 255, 0), IIf((i Mod 8 And 4) > 0, 255, 0))
                .Tag = i.ToString
                AddHandler .Click, AddressOf Color_Click
            End With
            TxtClr(i) = New TextBox
            With TxtClr(i)
                .Parent = Me
                .Left = txtClrRef.Left + (i * Dist)
                .Top = txtClrRef.Top
                .Size = txtClrRef.Size
                .TextAlign = System.Windows.Forms.HorizontalAlignment.Center
                .ReadOnly = True
                ' Rebuilds the same 0–7 bit index from the channels, so CMap is read in swatch
                ' order.
                idx = IIf(ColorShape(i).BackColor.R > 0, 1, 0)
                idx = idx + IIf(ColorShape(i).BackColor.G > 0, 2, 0)
                idx = idx + IIf(ColorShape(i).BackColor.B > 0, 4, 0)
                .Text = ApplConst.CMap(idx).ToString + " %"
            End With
        Next
        SelColor.BackColor = _Clr
        ' Any nonzero channel counts as on, so a starting colour such as (128, 0, 0) maps to index
        ' 1.
        idx = IIf(_Clr.R > 0, 1, 0)
        idx = idx + IIf(_Clr.G > 0, 2, 0)
        idx = idx + IIf(_Clr.B > 0, 4, 0)
        txtPerc.Text = ApplConst.CMap(idx).ToString + " %"

    End Sub

    Private Sub Color_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim p As PictureBox = sender
        ' Load stored the swatch index in Tag as text; converting it back finds both the swatch
        ' and its matching text box.
        _Clr = ColorShape(CInt(Val(p.Tag))).BackColor
        SelColor.BackColor = _Clr
        txtPerc.Text = TxtClr(CInt(Val(p.Tag))).Text
    End Sub
End Class
