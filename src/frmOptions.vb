' The form's declaration: the Windows Forms controls it holds, the disposal of its designer
' component container, and a few private flags and numbers kept between calls. The controls are
' declared WithEvents, so event handlers can attach to them through Handles clauses. Disposal
' first releases the component container and then always passes control to the base Form, whatever
' happens in between.
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports RobotLaser.Source.Marlin


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form esegue il dispose del modulo.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Form's Dispose run even if disposing the component
        ' container throws, so the form's own resources are still released on that failure path.
        Try
            ' The container is disposed only when disposing is True, meaning Dispose was called
            ' explicitly rather than from a finalizer. The IsNot Nothing check covers a form whose
            ' container was never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same disposing flag is passed through unchanged, so the base Form decides for
            ' itself whether to release managed resources.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control instance to one of these fields moves any
    ''' Handles-bound event handlers from the old instance to the new one. Friend makes the fields
    ''' reachable from anywhere in the assembly, not only from this form.
    ''' </summary>
    Friend WithEvents gbGRBL As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFwVersion As System.Windows.Forms.TextBox
    Friend WithEvents txtFirmwareID As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDevice As System.Windows.Forms.ComboBox
    Friend WithEvents btnFlash As System.Windows.Forms.Button
    Friend WithEvents btnBrowseFirmware As System.Windows.Forms.Button
    Friend WithEvents txtFirmware As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents nudApproxResol As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkArcApprox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The declared type, not the prefix, says what each field is. tcColors and tcVari are TabPage
    ''' fields, whatever their names suggest.
    ''' </summary>
    Friend WithEvents tcColors As System.Windows.Forms.TabPage
    Friend WithEvents pbRef As System.Windows.Forms.PictureBox
    Friend WithEvents txtClrRef As System.Windows.Forms.TextBox
    Friend WithEvents nudRef As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents gbColorMap As System.Windows.Forms.GroupBox
    Friend WithEvents lblColRef As System.Windows.Forms.Label
    ''' <summary>
    ''' These DataGridViewTextBoxColumn fields are columns, not controls on their own. Each one
    ''' shows data only after it has been added to a grid's column collection.
    ''' </summary>
    Friend WithEvents colDescript As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPower As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRepeat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XRef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YRef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colInVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOutVal As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' rbLaserMode and rbCNCMode are RadioButtons. Within one container, WinForms allows only one
    ''' RadioButton to be checked at a time.
    ''' </summary>
    Friend WithEvents rbLaserMode As System.Windows.Forms.RadioButton
    Friend WithEvents rbCNCMode As System.Windows.Forms.RadioButton
    Friend WithEvents panCNC As System.Windows.Forms.Panel
    Friend WithEvents panLaser As System.Windows.Forms.Panel
    Friend WithEvents rb106_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rb106_255 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents nudZFocus As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblNoConn As System.Windows.Forms.Label
    Friend WithEvents panConn As System.Windows.Forms.Panel
    Friend WithEvents rbGRasterRes As System.Windows.Forms.RadioButton
    Friend WithEvents rbGFullRes As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkContourOnly As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents rbPixRasterRes As System.Windows.Forms.RadioButton
    Friend WithEvents rbPixOrigRes As System.Windows.Forms.RadioButton
    Friend WithEvents rbPixMaxRes As System.Windows.Forms.RadioButton
    Friend WithEvents txtPowerName As System.Windows.Forms.TextBox
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtCurrFw As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHeader As System.Windows.Forms.TextBox
    Friend WithEvents tcVari As System.Windows.Forms.TabPage
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nudBorder As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents nudHisteresis As System.Windows.Forms.NumericUpDown
    Friend WithEvents cbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkDynamicPower As System.Windows.Forms.CheckBox
    Friend WithEvents chkLaserMode As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents nudMaxPower As System.Windows.Forms.NumericUpDown
    Friend WithEvents gbV1x As System.Windows.Forms.GroupBox

#Region "Private Variable"
    ''' <summary>
    ''' A class-level Dim is Private, so these fields are reachable only from inside frmOptions. The
    ''' Boolean fields start as False until code assigns them.
    ''' </summary>
    Dim _Default As Boolean
    Dim Loaded As Boolean
    Dim WaitFirmware As Boolean
    ''' <summary>
    ''' MaxPowerOld is an unsigned 32-bit value that starts at 0. It cannot hold a negative number,
    ''' so converting a negative value into it raises an overflow.
    ''' </summary>
    Dim MaxPowerOld As UInt32
    ''' <summary>
    ''' LaserModeOld starts as False. It therefore reads False until some code assigns it.
    ''' </summary>
    Dim LaserModeOld As Boolean

#End Region

End Class
