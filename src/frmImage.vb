Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally lets the base form release its window handle even if disposing the component
        ' list throws.
        Try
            ' components can be Nothing when no container-held component exists. disposing is
            ' False on the finalizer path, where other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last, after the owned components have been released.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents nudRepeat As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkOverride As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents nudMaxSpeed As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents tslModInfo As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbDXF As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread. Its handler can update controls without
    ''' Invoke, but a slow handler freezes the window while it runs.
    ''' </summary>
    Friend WithEvents tmrLocked As System.Windows.Forms.Timer
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents btnRef As System.Windows.Forms.Button

#Region "Private var"
    ''' <summary>
    ''' Dim at class level declares a Private field. Booleans start as False and reference fields as
    ''' Nothing until they are assigned.
    ''' </summary>
    Dim _FrmActive As Boolean

    Private Display As DisplayImage 'Var che punta all immagine x salvarla in poco tempo
    ''' <summary>
    ''' A LinkedList gives cheap appends and removals at either end but has no indexed access, so it
    ''' can only be walked in order.
    ''' </summary>
    Dim Vectors As LinkedList(Of VectorType) 'x le gcode calcolate

    ''' <summary>
    ''' A Bitmap holds unmanaged GDI+ memory. When this field is replaced, the old image keeps that
    ''' memory until it is disposed or finalized.
    ''' </summary>
    Dim bmp As Bitmap 'Immagine in formato raster
    Dim dxfOffset As Integer  'limite del nb di ciclo prima di visuallizz. il pezzo
    Dim Break As Boolean 'Interrompe l esecuz dei comandi

    Dim Starting As Boolean 'indica che il prog sta partendo

    Dim Updating As Boolean 'se vero invia i comandi con varie pause

    Dim Rotation As Integer 'valore rotazione in angoli
    Dim Flip As Byte 'rapp {-1 = flip orizz. ; 1 = flip vert.; 0 nessuno flip }
    Dim LastClick As VectPoint 'punto x memoz. l ult pos del mouse in coord robot dove c'è stato l'ultimo click del mouse
    Dim Ratio As Single 'rapporto w/h dell'immagine bitmap
    Dim lastValue As Single 'x tenere memoria dell'ultimo valore inserito nei txtbox così da calcolare il Ratio
    Dim MaxSpeedLoc As Integer 'x tenere memoria del max speed nel for locale (evita l'assegn. ogni volta alla stessa variabile)
    Dim LastZoom As Boolean ' x capire se è stata modif la gcode /the gcode needs to be reloaded because it has dimension different from the bitmap
    Dim ImgFileName As String 'x contenere il path dell'immagine originale
    ''' <summary>
    ''' Single keeps only about seven significant digits, so large coordinate values lose their last
    ''' decimals.
    ''' </summary>
    Dim coordX As Single 'x constenere coordinata X (della penna) in tempo reale
    Dim coordY As Single 'x constenere coordinata Y (della penna) in tempo reale
    Dim sz As Integer 'x constenere l'intensita in tempo reale
    Dim lastX As Single 'x contenere la penultima coord X (della penna) in TR precedente
    Dim lastY As Single 'x contenere la penultima coord Y (della penna) in TR precedente
    Dim lastSz As Integer 'x contenere l'ultema intensità
    Dim coordXStr As String 'x stampare direttamente le stringhe invece dei numeri
    Dim coordYStr As String 'x stampare direttamente le stringhe invece dei numeri
    Dim szStr As String 'x stampare direttamente le stringhe invece dei numeri

#End Region  'costante e alte variabili private

End Class
