Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

#Region "Generate"
    Private Sub tsbGenerate_Click(sender As Object, e As EventArgs) Handles tsbGenerate.Click
        Generate()
    End Sub

    ''' <summary>
    ''' Header, the picture's raster or the drawing's paths, footer; then Dot2Line (raster, without
    ''' dot mode), the power and speed override and the origin offset.
    ''' </summary>
    Friend Sub Generate()
        GCode.Clear()
        k = ""
        ApplConst.MaxSpeed = CInt(nudMaxSpeed.Value)
        For Each Line As String In Header
            CodeAdd(GCode, Line)
        Next
        CodeAdd(GCode, "F" & If(Val(txtSpeedAbs.Text) > 0, CLng(Val(txtSpeedAbs.Text)), ApplConst.MaxSpeed).ToString)
        If DXFMode Then GenerateDXF() Else GenerateRaster()
        For Each Line As String In Footer
            CodeAdd(GCode, Line)
        Next
        If Not DXFMode AndAlso Not ApplConst.DotMode Then GCode = Dot2Line(GCode)
        If chkOverride.Checked Then GCode = Set_P_S(GCode, CInt(Val(txtPowerAbs.Text)), CLng(Val(txtSpeedAbs.Text)))
        GCode = Set_Offset(GCode, OriginX, OriginY)
        CodeReady()
    End Sub

    ''' <summary>Shows the code and enables what works on it.</summary>
    Private Sub CodeReady()
        ShowGCode()
        tsbViewGCode.Enabled = True
        tsbSaveGCode.Enabled = True
        tsbCornice.Enabled = True
        tsbViewRaster.Enabled = True
        tsbSend.Enabled = Grbl.Connected
        F_Main.Info(GCode.Count.ToString & " lines")
    End Sub

    ''' <summary>The lookup table's power (0-255) for a grey, between its points 0, 32 ... 224, 255.</summary>
    Private Function LookupPower(Grey As Integer) As Integer
        Dim I As Integer = Math.Min(7, Grey \ 32)
        Dim X0 As Integer = I * 32, X1 As Integer = Math.Min(255, X0 + 32)
        Return CInt(LookupTable(I) + (LookupTable(I + 1) - LookupTable(I)) * (Grey - X0) / (X1 - X0))
    End Function

    ''' <summary>
    ''' One line of dots a row (or a column in the vertical pattern), each dot a G1 to its far edge at
    ''' the power of its grey; rows run one way, or both ways with tsbBiDir.
    ''' </summary>
    Private Sub GenerateRaster()
        Dim Img As Bitmap = imgResize(ApplConst.adjustedImage, ImgWidth, ImgHeight, Resolution)
        If ApplConst.WhiteBorder Then
            ' A white margin on both sides of each row lets the head run at speed over the picture.
            Dim Framed As New Bitmap(Img.Width + 2 * OptimizedBorder, Img.Height)
            Using G As Graphics = Graphics.FromImage(Framed)
                G.Clear(Color.White)
                G.DrawImageUnscaled(Img, OptimizedBorder, 0)
            End Using
            Img = Framed
        End If
        bmp = Img
        Dim A As New ImgArray(New Bitmap(Img))
        Dim Vert As Boolean = ApplConst.PatternMode = PatternType.Single
        Dim Lines As Integer = If(Vert, Img.Width, Img.Height), Dots As Integer = If(Vert, Img.Height, Img.Width)
        CodeAdd(GCode, "(<Raster> Mode)")
        For L As Integer = 0 To Lines - 1
            Dim Back As Boolean = BiDir AndAlso L Mod 2 = 1
            CodeAdd(GCode, If(Vert, "(start v)", "(start h)"))
            lastX = -1
            lastY = -1
            coordX = If(Vert, L, If(Back, Dots, 0)) * Resolution
            coordY = If(Vert, If(Back, Dots, 0), L) * Resolution
            sz = 0
            CodeAdd(GCode, generateline().Replace("G1", "G0"))
            For D As Integer = 0 To Dots - 1
                Dim P As Integer = If(Back, Dots - 1 - D, D)
                Dim Row As Integer = Img.Height - 1 - If(Vert, P, L), Col As Integer = If(Vert, L, P)
                lastX = coordX
                lastY = coordY
                lastSz = sz
                If Vert Then coordY = (P + If(Back, 0, 1)) * Resolution Else coordX = (P + If(Back, 0, 1)) * Resolution
                If ApplConst.GreyMode = GreyType.ColorMap8 Then
                    sz = CMap(If(A.GreyVal(Row, Col, ImgArray.ColorChannel.Red) > 127, 1, 0) + If(A.GreyVal(Row, Col, ImgArray.ColorChannel.Green) > 127, 2, 0) + If(A.GreyVal(Row, Col, ImgArray.ColorChannel.Blue) > 127, 4, 0)) * Grbl.MaxPower \ 100
                Else
                    sz = interpolate(LookupPower(A.GreyVal(Row, Col)), 0, Grbl.MaxPower)
                End If
                CodeAdd(GCode, generateline())
            Next
            CodeAdd(GCode, If(Vert, "(end v)", "(end h)"))
        Next
        A.Release()
    End Sub

    ''' <summary>
    ''' Each entity of a layer with output: G0 to its start, G1 along it at its layer's power; arcs,
    ''' circles, ellipses and bulges as chords no longer than ArcResol mm.
    ''' </summary>
    Private Sub GenerateDXF()
        CodeAdd(GCode, "(<DXF> Mode)")
        Dim Out = Function(Layer As Integer) LayerArray(Layer).Enabled AndAlso LayerArray(Layer).Goutput
        For I As Long = 0 To ArrTot_Points - 1
            If Out(PointArray(I).Layer) Then DXFPath({New PointF(PointArray(I).x, PointArray(I).y), New PointF(PointArray(I).x, PointArray(I).y)}, PointArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Lines - 1
            If Out(LineArray(I).Layer) Then DXFPath({New PointF(LineArray(I).X0, LineArray(I).Y0), New PointF(LineArray(I).X1, LineArray(I).Y1)}, LineArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Arcs - 1
            If Out(ArcArray(I).Layer) Then DXFPath(Chords(ArcArray(I).x, ArcArray(I).y, ArcArray(I).R, 0, ArcArray(I).A1, ArcArray(I).A2, 1), ArcArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Circles - 1
            If Out(CircleArray(I).Layer) Then DXFPath(Chords(CircleArray(I).x, CircleArray(I).y, CircleArray(I).R, 0, 0, 2 * Math.PI, 1), CircleArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Ellipses - 1
            With EllipseArray(I)
                If Out(.Layer) Then DXFPath(Chords(.xC, .yC, .xM, .yM, .A1, .A2, .R), .Layer)
            End With
        Next
        For I As Long = 0 To ArrTot_Polylines - 1
            If Not Out(PolylineArray(I).Layer) Then Continue For
            Dim Pts As New List(Of PointF)
            Dim V1 As Long = PolylineArray(I).Vertex1, V2 As Long = PolylineArray(I).Vertex2
            Dim Last As Long = If(PolylineArray(I).closed, V2 + 1, V2)
            For V As Long = V1 To Last
                Dim This As DXFVertex = VertexArray(If(V > V2, V1, V))
                If V > V1 AndAlso VertexArray(V - 1).B <> 0 Then
                    Dim Prev As DXFVertex = VertexArray(V - 1)
                    Dim CX, CY, R As Long, A1, A2 As Single
                    Bulge2IJ(Prev.x, Prev.y, This.x, This.y, Prev.B, CX, CY, R, A1, A2)
                    Dim Arc As List(Of PointF) = Chords(Prev.x + CX, Prev.y + CY, R, 0, A1, A2, 1)
                    If Prev.B < 0 Then Arc.Reverse()
                    Pts.AddRange(Arc.Skip(1))
                Else
                    Pts.Add(New PointF(This.x, This.y))
                End If
            Next
            DXFPath(Pts, PolylineArray(I).Layer)
        Next
    End Sub

    ''' <summary>
    ''' Points of an ellipse arc (a circle when Ratio, minor to major, is 1),
    ''' counter-clockwise from A1 to A2, in drawing units.
    ''' </summary>
    Private Function Chords(xC As Double, yC As Double, xM As Double, yM As Double, A1 As Double, A2 As Double, Ratio As Double) As List(Of PointF)
        If A2 <= A1 Then A2 += 2 * Math.PI
        Dim Major As Double = Distance(0, 0, xM, yM)
        Dim N As Integer = Math.Max(4, CInt(Math.Ceiling(Major * (A2 - A1) / DXF_Lib.Units / DXF_Scale / Math.Max(0.01, ArcResol))))
        Chords = New List(Of PointF)
        For I As Integer = 0 To N
            Dim T As Double = A1 + (A2 - A1) * I / N
            Chords.Add(New PointF(CSng(xC + xM * Math.Cos(T) - yM * Ratio * Math.Sin(T)), CSng(yC + yM * Math.Cos(T) + xM * Ratio * Math.Sin(T))))
        Next
    End Function

    ''' <summary>G0 to the first point with the laser off, G1 through the rest at the layer's power.</summary>
    Private Sub DXFPath(Pts As IEnumerable(Of PointF), Layer As Integer)
        Dim P As GCPoint
        Dim First As Boolean = True
        For Each Pt As PointF In Pts
            P.X = CSng((Pt.X - DXF_Lib.MinX) / DXF_Lib.Units / DXF_Scale)
            P.Y = CSng((Pt.Y - DXF_Lib.MinY) / DXF_Lib.Units / DXF_Scale)
            P.S = If(First, 0, LayerArray(Layer).Power * Grbl.MaxPower \ 100)
            CodeAdd(GCode, If(First, "G0", "G1") & CreateLine(P))
            First = False
        Next
    End Sub
#End Region

#Region "Load, view and save"
    Private Sub tsbLoadGCode_Click(sender As Object, e As EventArgs) Handles tsbLoadGCode.Click
        Using Dlg As New OpenFileDialog With {.Filter = "G-code|*.nc;*.gcode;*.ngc;*.txt|All|*.*"}
            If Dlg.ShowDialog() = DialogResult.OK Then LoadGCode(Dlg.FileName)
        End Using
    End Sub

    Friend Sub LoadGCode(FileName As String)
        GCode = New List(Of String)(IO.File.ReadAllLines(FileName))
        GCode.RemoveAll(Function(Line) Line.Trim = "")
        CodeReady()
    End Sub

    Private Sub tsbSaveGCode_Click(sender As Object, e As EventArgs) Handles tsbSaveGCode.Click
        Using Dlg As New SaveFileDialog With {.Filter = "G-code|*.nc|All|*.*", .DefaultExt = "nc"}
            If Dlg.ShowDialog() = DialogResult.OK Then SaveGCode(Dlg.FileName)
        End Using
    End Sub

    Friend Sub SaveGCode(FileName As String)
        IO.File.WriteAllLines(FileName, GCode)
    End Sub

    Private Sub tsbViewGCode_Click(sender As Object, e As EventArgs) Handles tsbViewGCode.Click
        Dim View As New frmView With {.Code = GCode}
        View.Show()
    End Sub

    ''' <summary>Shows again the picture the code was made from.</summary>
    Private Sub tsbViewRaster_Click(sender As Object, e As EventArgs) Handles tsbViewRaster.Click
        picImage.Image = bmp
    End Sub
#End Region

#Region "Power, speed and profiles"
    Private Sub chkOverride_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverride.CheckedChanged
        For Each C As Control In {txtPowerAbs, txtPowerPerc, tbPower, txtSpeedAbs, txtSpeedPerc, tbSpeed, rbFast, rbSlow}
            C.Enabled = chkOverride.Checked
        Next
        InvalidateGCode()
    End Sub

    ''' <summary>Slow speeds go up to 2000 (above that SetParam picks rbFast), fast ones up to the maximum speed.</summary>
    Private Sub rbSpeed_CheckedChanged(sender As Object, e As EventArgs) Handles rbFast.CheckedChanged, rbSlow.CheckedChanged
        Dim Limit As Decimal = If(rbFast.Checked, nudMaxSpeed.Value, 2000)
        If Limit <= 0 Then Exit Sub
        If Val(txtSpeedAbs.Text) > Limit Then txtSpeedAbs.Text = Limit.ToString
        txtSpeedPerc.Text = CInt(Val(txtSpeedAbs.Text) * 100 / Limit).ToString
    End Sub

    ''' <summary>Offers the configured profiles, "name : power : speed : repeat : pace : x : y".</summary>
    Private Sub btnProfiles_Click(sender As Object, e As EventArgs) Handles btnProfiles.Click
        Dim Menu As New ContextMenuStrip
        For Each Profile As String In Profiles
            Dim P() As String = Profile.Split(":"c)
            If P.Length < 7 Then Continue For
            Menu.Items.Add(P(0).Trim, Nothing, Sub() SetParam(P(0).Trim, CInt(Val(P(1))), CLng(Val(P(2))), CInt(Val(P(3))), CInt(Val(P(4))), CInt(Val(P(5))), CInt(Val(P(6)))))
        Next
        btnProfiles.ContextMenuStrip = Menu
        Menu.Show(btnProfiles, New Point(0, btnProfiles.Height))
    End Sub
#End Region

End Class
