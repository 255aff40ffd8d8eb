' Shows a DXF drawing held in the shared DXF_Lib arrays and transforms it for a form that also
' holds laser job settings. InitDXF prepares the arrays and layer table. ModifyDXF rotates and
' mirrors the stored geometry in place, then clears, rescales and replots it. The DrawLine2D,
' DrawArc2D and DrawEllipse2D helpers map drawing units to the bitmap through MinX/MinY, Scaling
' and dxfOffset, and all share one pen and brush. Conn and SetParam can be called from other
' threads because they re-post themselves to the UI thread.
Partial Public Class frmImage

    Inherits Form

    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents txtRefY As System.Windows.Forms.TextBox
    Private WithEvents txtRefX As System.Windows.Forms.TextBox

#Region "Ridefinizioni Form/Moduli"
    ''' <summary>
    ''' Reads and writes the _FrmActive flag directly; setting it has no other effect here.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return _FrmActive
        End Get
        Set(ByVal value As Boolean)
            _FrmActive = value
        End Set
    End Property

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub
#End Region

#Region "Finestra Immagine"

#Region "Tipi Enum"

#End Region

#Region "Funzioni base Disegno DXF"

    ''' <summary>
    ''' The values work as bit flags: ModifyDXF combines them with Xor and tests them with And, so
    ''' the unnamed value 3 means both mirrors at once.
    ''' </summary>
    Private Enum FlipMode As Integer
        None = 0
        Vert = 1
        Horiz = 2
    End Enum

    ''' <summary>
    ''' Orientation the user has selected; ModifyDXF compares CurrRot with LastRot to find how far
    ''' the geometry still has to turn.
    ''' </summary>
    Private CurrRot As Rotations = Rotations.Rot0
    Private CurrFlip As FlipMode = FlipMode.None
    ''' <summary>
    ''' P and B are the one shared pen and brush. SetPenColor and SetPenWidth change them, so every
    ''' later draw uses the last colour set.
    ''' </summary>
    Private P As New Pen(Color.Black, 1)
    Private B As New SolidBrush(Color.Black)
    ''' <summary>
    ''' Conn reads only the count here: Send is enabled only while at least one G-code line is
    ''' present.
    ''' </summary>
    Private GCode As New List(Of String)
    Private Pause As Boolean = True
    Private DXFMode As Boolean = False

    ''' <summary>
    ''' When called off the UI thread it posts itself back with BeginInvoke and returns at once, so
    ''' the controls change later and asynchronously.
    ''' </summary>
    Public Sub Conn(ByVal Ok As Boolean)
        If InvokeRequired Then
            BeginInvoke(New _Conn(AddressOf Conn), Ok)
            Return
        End If
        tsbSend.Enabled = Ok And GCode.Count > 0
        btnTestPosit.Enabled = Ok
        btnRef.Visible = Ok
    End Sub

    ''' <summary>
    ''' Delegate that lets BeginInvoke marshal Conn onto the UI thread.
    ''' </summary>
    Delegate Sub _Conn(ByVal Connected As Boolean)

    Public Sub SetParam(ByVal _Nome As String,
                         ByVal _Power As Integer, ByVal _Speed As Long,
                         ByVal _Repeat As Integer, ByVal _Wait As Integer,
                         ByVal _X As Integer, ByVal _Y As Integer)

        If InvokeRequired Then
            BeginInvoke(New _SetParam(AddressOf SetParam), _Nome, _Power, _Speed, _Repeat, _Wait, _X, _Y)
            Return
        End If

        lblProfilo.Text = _Nome
        txtPowerAbs.Text = _Power.ToString
        ' Speeds above 2000 select rbFast, the others rbSlow.
        If _Speed > 2000 Then
            rbFast.Checked = True
        Else
            rbSlow.Checked = True
        End If
        txtSpeedAbs.Text = _Speed.ToString
        ' NumericUpDown.Value throws outside Minimum..Maximum, so the incoming values are clamped
        ' first. If Minimum were 1, a repeat of 0 would show as 1.
        nudRepeat.Value = Math.Max(nudRepeat.Minimum, Math.Min(nudRepeat.Maximum, _Repeat))
        nudPace.Value = Math.Max(nudPace.Minimum, Math.Min(nudPace.Maximum, _Wait))
        txtRefX.Text = _X.ToString
        txtRefY.Text = _Y.ToString

    End Sub

    ''' <summary>
    ''' Delegate that lets BeginInvoke marshal SetParam, with the same seven arguments in the same
    ''' order.
    ''' </summary>
    Delegate Sub _SetParam(ByVal _Name As String,
                         ByVal _Power As Integer, ByVal _Speed As Long,
                         ByVal _Repeat As Integer, ByVal _Wait As Integer,
                         ByVal _X As Integer, ByVal _Y As Integer)

    Private Sub SetPenWidth(ByVal w As Integer)
        P.Width = w
    End Sub

    Private Sub SetPenColor(ByVal c As Color)
        B.Color = c
        P.Color = c
    End Sub

    Private Sub UpdateModInfo()
        ' Shows the rotation as its integer enum value and the flip by its enum name, on two
        ' lines.
        tslModInfo.Text = "Rot " & CInt(CurrRot).ToString & vbNewLine
        tslModInfo.Text &= "Flip " & CurrFlip.ToString
    End Sub

    ''' <summary>
    ''' Turns Current about Center using the standard cos/sin rotation of its offset; an angle of 0
    ''' skips the trigonometry. Assigning the result to the Integer Point rounds it, so for (10,0)
    ''' turned 90 degrees about the origin, the tiny cosine residue becomes 0 and the result is
    ''' (0,10).
    ''' </summary>
    Private Function RotateXY(ByVal Center As Point, ByVal Current As Point, ByVal Alpha As Integer) As Point
        Dim ret As Point
        If Alpha = 0 Then
            ret = Current
        Else
            Dim CurrX As Single
            Dim CurrY As Single
            CurrX = Current.X - Center.X
            CurrY = Current.Y - Center.Y

            ret.X = CurrX * Math.Cos(Deg2Rad(Alpha)) - CurrY * Math.Sin(Deg2Rad(Alpha)) + Center.X
            ret.Y = CurrX * Math.Sin(Deg2Rad(Alpha)) + CurrY * Math.Cos(Deg2Rad(Alpha)) + Center.Y
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Horiz negates the X offset from Center and Vert negates the Y offset; with both set, the
    ''' point makes a half turn about Center.
    ''' </summary>
    Private Function FlipHV(ByVal Center As Point, ByVal Current As Point, ByVal Flip As FlipMode) As Point
        Dim ret As Point
        Dim Vert As Boolean
        Dim Horiz As Boolean
        Vert = (Flip And FlipMode.Vert) <> 0
        Horiz = (Flip And FlipMode.Horiz) <> 0

        If Flip = FlipMode.None Then
            ret = Current
        Else
            Dim CurrX As Single
            Dim CurrY As Single
            CurrX = Current.X - Center.X
            CurrY = Current.Y - Center.Y

            ret.X = IIf(Horiz, -1, 1) * CurrX + Center.X
            ret.Y = IIf(Vert, -1, 1) * CurrY + Center.Y
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Orientation already applied to the stored geometry. ModifyDXF applies only the difference
    ''' from it, because the arrays are changed in place.
    ''' </summary>
    Dim LastRot As Rotations
    Dim LastFlip As FlipMode
    Private Sub ModifyDXF(ByVal Rot As Rotations, ByVal Flip As FlipMode)
        Dim Center As Point
        Dim Current As Point
        Dim Modified As Point
        Dim Delta As Integer
        Dim DeltaA As Integer
        Dim ID As Long
        Dim NewFlip As FlipMode
        Dim St As Long

        Delta = CurrRot - LastRot

        ' Delta 270 becomes -90 and Delta -270 becomes 90. For example, going from 270 back to 0
        ' gives -270, which is applied as +90, a single quarter turn to the same end orientation;
        ' 180 and -180 are kept.
        Delta = IIf(Delta = -270, 90, IIf(Delta = 270, -90, Delta))

        ' Xor gives only the mirrors that changed since the last call. From Vert to Horiz, 1 Xor 2
        ' = 3, so both axes flip; asking again for the current flip gives None.
        NewFlip = Flip Xor LastFlip

        Center.X = 0
        Center.Y = 0
        ' The extents turn and mirror with the drawing before ComputeScalingFactor uses them: a
        ' quarter turn exchanges width and height, and a turn or mirror changes their signs.
        Dim Corner1 As Point = FlipHV(Center, RotateXY(Center, New Point(DXF_Lib.MinX, DXF_Lib.MinY), Delta), NewFlip)
        Dim Corner2 As Point = FlipHV(Center, RotateXY(Center, New Point(DXF_Lib.MaxX, DXF_Lib.MaxY), Delta), NewFlip)
        DXF_Lib.MinX = Math.Min(Corner1.X, Corner2.X)
        DXF_Lib.MaxX = Math.Max(Corner1.X, Corner2.X)
        DXF_Lib.MinY = Math.Min(Corner1.Y, Corner2.Y)
        DXF_Lib.MaxY = Math.Max(Corner1.Y, Corner2.Y)

        'Pt Nodes
        For ID = 0 To DXF_Lib.ArrTot_Points - 1


            ' Only entities on enabled layers are moved; the pivot is the drawing origin, and each
            ' point is rotated first and mirrored second.
            If DXF_Lib.LayerArray(DXF_Lib.PointArray(ID).Layer).Enabled Then
                Current.X = DXF_Lib.PointArray(ID).x
                Current.Y = DXF_Lib.PointArray(ID).y
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.PointArray(ID).x = Modified.X
                DXF_Lib.PointArray(ID).y = Modified.Y
            End If

        Next

        'Line Nodes
        For ID = 0 To DXF_Lib.ArrTot_Lines - 1

            ' Both ends of the line get the same rotate-then-mirror step.
            If DXF_Lib.LayerArray(DXF_Lib.LineArray(ID).Layer).Enabled Then
                'pt o
                Current.X = DXF_Lib.LineArray(ID).X0
                Current.Y = DXF_Lib.LineArray(ID).Y0
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.LineArray(ID).X0 = Modified.X
                DXF_Lib.LineArray(ID).Y0 = Modified.Y
                'pt 1
                Current.X = DXF_Lib.LineArray(ID).X1
                Current.Y = DXF_Lib.LineArray(ID).Y1
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.LineArray(ID).X1 = Modified.X
                DXF_Lib.LineArray(ID).Y1 = Modified.Y
            End If

        Next

        'Arc
        For ID = 0 To DXF_Lib.ArrTot_Arcs - 1

            ' For arcs, the centre moves and both angles are shifted by the same Delta; the radius
            ' is left as it is.
            If DXF_Lib.LayerArray(DXF_Lib.ArcArray(ID).Layer).Enabled Then
                'Center
                Current.X = DXF_Lib.ArcArray(ID).x
                Current.Y = DXF_Lib.ArcArray(ID).y
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.ArcArray(ID).x = Modified.X
                DXF_Lib.ArcArray(ID).y = Modified.Y
                'angles
                DeltaA = (Rad2Deg(DXF_Lib.ArcArray(ID).A1) + Delta + 360) Mod 360
                ' Rad2Deg(A1) + Delta is stored as a whole number of degrees, and 360 is added
                ' before Mod because VB's Mod keeps the sign. With A1 at 0 and Delta -90, the
                ' result is (0 - 90 + 360) Mod 360 = 270.
                DXF_Lib.ArcArray(ID).A1 = Deg2Rad(DeltaA)
                DeltaA = (Rad2Deg(DXF_Lib.ArcArray(ID).A2) + Delta + 360) Mod 360
                DXF_Lib.ArcArray(ID).A2 = Deg2Rad(DeltaA)
                ' A mirror reverses the sweep: it runs from the mirrored end to the mirrored start.
                If (NewFlip And FlipMode.Horiz) <> 0 Then Mirror(DXF_Lib.ArcArray(ID).A1, DXF_Lib.ArcArray(ID).A2, Math.PI)
                If (NewFlip And FlipMode.Vert) <> 0 Then Mirror(DXF_Lib.ArcArray(ID).A1, DXF_Lib.ArcArray(ID).A2, 0)
            End If

        Next

        'Ellipse
        For ID = 0 To DXF_Lib.ArrTot_Ellipses - 1

            If DXF_Lib.LayerArray(DXF_Lib.EllipseArray(ID).Layer).Enabled Then
                'Center
                Current.X = DXF_Lib.EllipseArray(ID).xC
                Current.Y = DXF_Lib.EllipseArray(ID).yC
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.EllipseArray(ID).xC = Modified.X
                DXF_Lib.EllipseArray(ID).yC = Modified.Y
                'Major Half Axe
                Current.X = DXF_Lib.EllipseArray(ID).xM
                ' xM, yM is the major half-axis as an offset from the centre, since DrawEllipse2D
                ' adds it to xC, yC. Because the pivot is the origin, transforming the offset
                ' alone gives the turned axis.
                Current.Y = DXF_Lib.EllipseArray(ID).yM
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.EllipseArray(ID).xM = Modified.X
                DXF_Lib.EllipseArray(ID).yM = Modified.Y
                ' Each mirror runs the ellipse's parameter backwards.
                If (NewFlip And FlipMode.Horiz) <> 0 Then Mirror(DXF_Lib.EllipseArray(ID).A1, DXF_Lib.EllipseArray(ID).A2, 0)
                ' Ellipse A1 and A2 are not shifted by Delta as arc angles are: DrawEllipse2D
                ' measures them from the major axis, which has already turned.
                If (NewFlip And FlipMode.Vert) <> 0 Then Mirror(DXF_Lib.EllipseArray(ID).A1, DXF_Lib.EllipseArray(ID).A2, 0)
            End If

        Next

        'Circle
        For ID = 0 To DXF_Lib.ArrTot_Circles - 1

            If DXF_Lib.LayerArray(DXF_Lib.CircleArray(ID).Layer).Enabled Then
                'Center
                Current.X = DXF_Lib.CircleArray(ID).x
                Current.Y = DXF_Lib.CircleArray(ID).y
                Modified = RotateXY(Center, Current, Delta)
                Modified = FlipHV(Center, Modified, NewFlip)
                DXF_Lib.CircleArray(ID).x = Modified.X
                DXF_Lib.CircleArray(ID).y = Modified.Y
            End If

        Next

        'Polyline
        For ID = 0 To DXF_Lib.ArrTot_Polylines - 1

            If DXF_Lib.LayerArray(DXF_Lib.PolylineArray(ID).Layer).Enabled Then
                'Vertices
                For St = DXF_Lib.PolylineArray(ID).Vertex1 To DXF_Lib.PolylineArray(ID).Vertex2
                    ' A polyline owns the inclusive range Vertex1..Vertex2 of the shared
                    ' VertexArray.
                    Current.X = DXF_Lib.VertexArray(St).x
                    Current.Y = DXF_Lib.VertexArray(St).y
                    Modified = RotateXY(Center, Current, Delta)
                    Modified = FlipHV(Center, Modified, NewFlip)
                    DXF_Lib.VertexArray(St).x = Modified.X
                    DXF_Lib.VertexArray(St).y = Modified.Y
                    'Check Helix Direction: Right--> CW
                    ' One mirror turns the bulge's direction; both axes together are a half turn,
                    ' which keeps it.
                    If DXF_Lib.VertexArray(St).B <> 0 Then
                        If NewFlip = FlipMode.Vert Or NewFlip = FlipMode.Horiz Then DXF_Lib.VertexArray(St).B *= -1
                    End If
                Next
            End If

        Next

        ' This order is required: the extents were transformed above, ComputeScalingFactor must
        ' then read them, and the bitmap is cleared before everything is replotted from the
        ' arrays.
        ClearImage(dxfOffset * 2)
        ComputeScalingFactor()
        PlotFromArray_All()
        picImage.Refresh()

        ' The parameters are recorded as the applied state, so the next call transforms only from
        ' here.
        LastRot = Rot
        LastFlip = Flip

    End Sub

    ''' <summary>
    ''' The arrays and the pen are set up once, guarded by DXF_Lib.DXFInit. ReDim(10) gives 11
    ''' slots, indices 0 to 10.
    ''' </summary>
    Private Sub InitDXF()
        If DXF_Lib.DXFInit = False Then
            DXF_Lib.DXFInit = True

            dxfOffset = 0

            ReDim DXF_Lib.LineArray(10)
            ReDim DXF_Lib.EllipseArray(10)
            ReDim DXF_Lib.ArcArray(10)
            ReDim DXF_Lib.CircleArray(10)
            ReDim DXF_Lib.PointArray(10)
            ReDim DXF_Lib.PolylineArray(10)
            ReDim DXF_Lib.VertexArray(10)
            ReDim DXF_Lib.PathNodeArray(10)
            ReDim DXF_Lib.PathLineArray(10)

            DXF_Lib.MinX = 0
            DXF_Lib.MaxX = 0
            DXF_Lib.MinY = 0
            DXF_Lib.MaxY = 0

            DXF_Lib.Scaling = 1

            ClearImage(dxfOffset * 2)

            ' Zoom scales the bitmap to fit the control and keeps its aspect ratio.
            picImage.SizeMode = PictureBoxSizeMode.Zoom

            SetPenColor(Color.Blue)
            SetPenWidth(1)
        End If

        ' The layer table is rebuilt on every call, so any layer settings from earlier are
        ' discarded.
        ReDim DXF_Lib.LayerArray(31)

        Dim Ix As Integer
        ' Colours and powers repeat every 8 layers across the 32 slots. Layer 13 is 8 + 5, so it
        ' gets Magenta and CMap(5).
        For Ix = 0 To 31 Step 8
            DXF_Lib.LayerArray(0 + Ix).Color = Color.Black
            DXF_Lib.LayerArray(1 + Ix).Color = Color.Red
            DXF_Lib.LayerArray(2 + Ix).Color = Color.Green
            DXF_Lib.LayerArray(3 + Ix).Color = Color.Yellow
            DXF_Lib.LayerArray(4 + Ix).Color = Color.Blue
            DXF_Lib.LayerArray(5 + Ix).Color = Color.Magenta
            DXF_Lib.LayerArray(6 + Ix).Color = Color.Cyan
            DXF_Lib.LayerArray(7 + Ix).Color = Color.White
            DXF_Lib.LayerArray(0 + Ix).Power = ApplConst.CMap(0)
            DXF_Lib.LayerArray(1 + Ix).Power = ApplConst.CMap(1)
            DXF_Lib.LayerArray(2 + Ix).Power = ApplConst.CMap(2)
            DXF_Lib.LayerArray(3 + Ix).Power = ApplConst.CMap(3)
            DXF_Lib.LayerArray(4 + Ix).Power = ApplConst.CMap(4)
            DXF_Lib.LayerArray(5 + Ix).Power = ApplConst.CMap(5)
            DXF_Lib.LayerArray(6 + Ix).Power = ApplConst.CMap(6)
            DXF_Lib.LayerArray(7 + Ix).Power = ApplConst.CMap(7)

        Next

    End Sub

    Public Sub DrawLine2D(ByVal X0 As Long, ByVal Y0 As Long, ByVal X1 As Long, ByVal Y1 As Long, ByVal Color As Color)

        ' Each call opens and disposes its own Graphics on bmp, so the whole bitmap is redrawn one
        ' primitive at a time.
        Using g As Graphics = Graphics.FromImage(bmp)
            SetPenColor(Color)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Drawing coordinates are shifted by the minimum, scaled and offset. Y is inverted
            ' because bitmap rows grow downward: with Scaling 2, MinY 0 and height 500, Y 100 maps
            ' to 299 + dxfOffset, and MinY to the bottom row.
            g.DrawLine(P,
            dxfOffset + (X0 - DXF_Lib.MinX) * DXF_Lib.Scaling,
            dxfOffset + CInt(bmp.Height - 1 - (Y0 - DXF_Lib.MinY) * DXF_Lib.Scaling),
            dxfOffset + (X1 - DXF_Lib.MinX) * DXF_Lib.Scaling,
            dxfOffset + CInt(bmp.Height - 1 - (Y1 - DXF_Lib.MinY) * DXF_Lib.Scaling))

        End Using

    End Sub

    Private Sub DrawPoint2D(ByVal x As Long, ByVal y As Long, ByVal Color As Color)
        ' A point is drawn as a line of zero length from the point to itself.
        DrawLine2D(x, y, x, y, Color)
    End Sub

    Private Sub DrawEllipse2D(ByVal xC As Long,
                              ByVal yC As Long,
                              ByVal xM As Long,
                              ByVal yM As Long,
                              ByVal R As Single,
                              ByVal A1 As Single, ByVal A2 As Single,
                              ByVal Color As Color)
        Using g As Graphics = Graphics.FromImage(bmp)

            SetPenColor(Color)

            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

            ' Angles here are in degrees. An end below the start is moved up by 360 so that the
            ' sweep passes through 0.
            If A2 < A1 Then
                A2 += 360
            End If

            Dim Start As Single
            Dim Skip As Single
            Start = -A1
            ' Both angles are negated because bitmap Y runs downward. A1 30 and A2 10 become A2
            ' 370, Start -30 and Skip -340.
            Skip = A1 - A2

            Dim AngOffset As Single
            Dim Mx As Long
            Dim My As Long
            ' The transform below turns by the angle that Angle returns for the axis endpoint, so
            ' Start and Skip are taken relative to the major axis.
            AngOffset = Angle(xC + xM, yC + yM, xC, yC)

            Mx = Distance(xC, yC, xC + xM, yC + yM)
            ' Mx is the major half-axis length from Distance and My = Mx * R, so R is the ratio of
            ' minor to major axis. Both are Long, so they are rounded before scaling.
            My = Mx * R

            ' The origin moves to the centre's bitmap position, and the ellipse is drawn in a box
            ' centred on that origin.
            g.TranslateTransform(dxfOffset + CInt((xC - DXF_Lib.MinX) * DXF_Lib.Scaling), dxfOffset + CInt(bmp.Height - 1 - (yC - DXF_Lib.MinY) * DXF_Lib.Scaling))
            g.RotateTransform(-AngOffset)
            g.DrawArc(P, (-Mx) * DXF_Lib.Scaling, (-My) * DXF_Lib.Scaling, Mx * 2 * DXF_Lib.Scaling, My * 2 * DXF_Lib.Scaling, Start, Skip)
            g.ResetTransform()

        End Using
    End Sub

    ''' <summary>
    ''' R is a radius in drawing units. The bounding box's top edge comes from y + R because Y is
    ''' inverted.
    ''' </summary>
    Private Sub DrawArc2D(ByVal x As Long, ByVal y As Long, ByVal R As Long, ByVal A1 As Single, ByVal A2 As Single, ByVal Color As Color)
        Using g As Graphics = Graphics.FromImage(bmp)
            Dim Start As Single
            Dim Skip As Single
            Dim Bounds As Rectangle
            SetPenColor(Color)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If A2 < A1 Then
                A2 += 360
            End If
            Start = -A1
            Skip = -Math.Abs(A2 - A1)
            ' With x 50, y 50, R 10, MinX and MinY 0, Scaling 1, height 200 and no offset, the box
            ' is X 40, Y 199 - 60 = 139 and 20 by 20.
            Bounds.X = dxfOffset + CInt((x - DXF_Lib.MinX - R) * DXF_Lib.Scaling)
            Bounds.Y = dxfOffset + CInt(bmp.Height - 1 - (y - DXF_Lib.MinY + R) * DXF_Lib.Scaling)
            Bounds.Height = R * 2 * DXF_Lib.Scaling
            Bounds.Width = R * 2 * DXF_Lib.Scaling
            ' A box with no size is not drawn; the case is only written to the debug output.
            If (Bounds.Height > 0) And (Bounds.Width > 0) Then
                g.DrawArc(P, Bounds, Start, Skip)
            Else
                Debug.Print("arco r 0")
            End If

        End Using
    End Sub

    Public Sub DrawCircle2D(ByVal x As Long, ByVal y As Long, ByVal R As Long, ByVal Color As Color)
        ' A full circle is an arc from 0 to 360. Since 360 is not below 0, Skip is -360.
        DrawArc2D(x, y, R, 0, 360, Color)
    End Sub

#End Region

#End Region

End Class
