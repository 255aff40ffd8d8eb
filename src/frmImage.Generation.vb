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
        LastAdded = ""
        ApplConst.MaxSpeed = CInt(nudMaxSpeed.Value)
        For Each Line As String In Header
            CodeAdd(GCode, Line)
        Next
        CodeAdd(GCode, "F" & If(Val(txtSpeedAbs.Text) > 0, CLng(Val(txtSpeedAbs.Text)), ApplConst.MaxSpeed).ToString)
        If DXFMode Then GenerateDXF() Else GenerateRaster()
        For Each Line As String In Footer
            CodeAdd(GCode, Line)
        Next
        If Not DXFMode AndAlso Not tsbDotMode.Checked Then GCode = Dot2Line(GCode)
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
    ''' One line of dots a row, a column in the vertical pattern or a 45° diagonal in the diagonal
    ''' one, each dot a G1 to its far edge at the power of its grey (at full power or none in the
    ''' Silhouette and Edge modes); lines run one way, or both ways with tsbBiDir. The rows (or
    ''' columns) are spread over the size set, so that the code spans it.
    ''' </summary>
    Private Sub GenerateRaster()
        Dim Vert As Boolean = tsbScanVert.Checked, Diag As Boolean = tsbScanDiag.Checked
        Dim Img As Bitmap = imgResize(ApplConst.adjustedImage, ImgWidth, ImgHeight, Resolution)
        If tsbAddBorder.Checked Then
            ' A white margin inside each end of the rows lets the head run at speed into the picture.
            Dim Framed As New Bitmap(Img.Width, Img.Height)
            Using G As Graphics = Graphics.FromImage(Framed)
                G.Clear(Color.White)
                G.DrawImage(Img, OptimizedBorder, 0, Math.Max(0, Img.Width - 2 * OptimizedBorder), Img.Height)
            End Using
            Img = Framed
        End If
        bmp = Img
        Dim W As Integer = Img.Width, H As Integer = Img.Height
        Dim A As New ImgArray(New Bitmap(Img))
        Dim Burn(,) As Boolean = Nothing
        If ApplConst.TraceMode = TraceType.JARVIS_March Then Burn = Silhouette(A, W, H)
        If ApplConst.TraceMode = TraceType.CANNY_Edge Then Burn = Edges(A, W, H)
        Dim Pitch As Single = If(Vert, ImgWidth / Math.Max(1, W - 1), ImgHeight / Math.Max(1, H - 1))
        Dim Lines As Integer = If(Diag, W + H - 1, If(Vert, W, H))
        CodeAdd(GCode, "(<Raster> Mode)")
        For L As Integer = 0 To Lines - 1
            ' The line's first dot (column C0, row R0 from the bottom), the step to the next and the
            ' number of dots.
            Dim C0 As Integer = 0, R0 As Integer = 0, DC As Integer = 0, DR As Integer = 0, N As Integer
            If Diag Then
                C0 = Math.Max(0, L - H + 1)
                R0 = C0 - L + H - 1
                N = Math.Min(W - C0, H - R0)
                DC = 1
                DR = 1
            ElseIf Vert Then
                C0 = L
                N = H
                DR = 1
            Else
                R0 = L
                N = W
                DC = 1
            End If
            Dim X0 As Single = C0 * Resolution, Y0 As Single = R0 * Resolution
            If Vert Then X0 = L * Pitch
            If Not Vert And Not Diag Then Y0 = L * Pitch
            If BiDir AndAlso L Mod 2 = 1 Then
                X0 += N * DC * Resolution
                Y0 += N * DR * Resolution
                C0 += (N - 1) * DC
                R0 += (N - 1) * DR
                DC = -DC
                DR = -DR
            End If
            CodeAdd(GCode, If(Vert, "(start v)", "(start h)"))
            lastX = -1
            lastY = -1
            coordX = X0
            coordY = Y0
            sz = 0
            CodeAdd(GCode, generateline().Replace("G1", "G0"))
            For D As Integer = 0 To N - 1
                Dim Row As Integer = H - 1 - (R0 + D * DR), Col As Integer = C0 + D * DC
                lastX = coordX
                lastY = coordY
                lastSz = sz
                coordX = X0 + (D + 1) * DC * Resolution
                coordY = Y0 + (D + 1) * DR * Resolution
                If Burn IsNot Nothing Then
                    sz = If(Burn(Row, Col), Grbl.MaxPower, 0)
                ElseIf ApplConst.GreyMode = GreyType.ColorMap8 Then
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
    ''' Silhouette: the pixels inside the outline of the dark ones (darker than the threshold), the
    ''' outline found by Jarvis's march around the first and last dark pixel of each row.
    ''' </summary>
    Private Function Silhouette(A As ImgArray, W As Integer, H As Integer) As Boolean(,)
        Dim Pts As New List(Of Point)
        For Row As Integer = 0 To H - 1
            Dim First As Integer = -1, Last As Integer = -1
            For Col As Integer = 0 To W - 1
                If A.GreyVal(Row, Col) < tbSoglia.Value Then
                    If First < 0 Then First = Col
                    Last = Col
                End If
            Next
            If First >= 0 Then
                Pts.Add(New Point(First, Row))
                Pts.Add(New Point(Last, Row))
            End If
        Next
        Dim Hull As List(Of Point) = JarvisMarch(Pts)
        Dim Inside(H - 1, W - 1) As Boolean
        ' Each row is filled between the places where it meets the outline.
        For Row As Integer = 0 To H - 1
            Dim Lo As Double = Double.MaxValue, Hi As Double = Double.MinValue
            For I As Integer = 0 To Hull.Count - 1
                Dim P As Point = Hull(I), Q As Point = Hull((I + 1) Mod Hull.Count)
                If P.Y = Row AndAlso Q.Y = Row Then
                    Lo = Math.Min(Lo, Math.Min(P.X, Q.X))
                    Hi = Math.Max(Hi, Math.Max(P.X, Q.X))
                ElseIf Math.Min(P.Y, Q.Y) <= Row AndAlso Row <= Math.Max(P.Y, Q.Y) Then
                    Dim X As Double = P.X + (Row - P.Y) * (Q.X - P.X) / (Q.Y - P.Y)
                    Lo = Math.Min(Lo, X)
                    Hi = Math.Max(Hi, X)
                End If
            Next
            If Lo <= Hi Then
                For Col As Integer = CInt(Math.Ceiling(Lo - 0.000001)) To CInt(Math.Floor(Hi + 0.000001))
                    Inside(Row, Col) = True
                Next
            End If
        Next
        Return Inside
    End Function

    ''' <summary>
    ''' Jarvis's march (gift wrapping): from the leftmost point, each next point of the outline is the
    ''' one that leaves all the others on one side (the farthest of those in line).
    ''' </summary>
    Private Shared Function JarvisMarch(Pts As List(Of Point)) As List(Of Point)
        Dim Hull As New List(Of Point)
        If Pts.Count = 0 Then Return Hull
        Dim Start As Point = Pts(0)
        For Each P As Point In Pts
            If P.X < Start.X OrElse (P.X = Start.X AndAlso P.Y < Start.Y) Then Start = P
        Next
        Dim Current As Point = Start
        Do
            Hull.Add(Current)
            Dim Nxt As Point = Current
            For Each P As Point In Pts
                Dim Turn As Long = CLng(Nxt.X - Current.X) * (P.Y - Current.Y) - CLng(Nxt.Y - Current.Y) * (P.X - Current.X)
                If Turn < 0 OrElse (Turn = 0 AndAlso Distance(Current.X, Current.Y, P.X, P.Y) > Distance(Current.X, Current.Y, Nxt.X, Nxt.Y)) Then Nxt = P
            Next
            Current = Nxt
        Loop Until Current = Start
        Return Hull
    End Function

    ''' <summary>
    ''' Canny's edges: the picture smoothed by a 5 x 5 Gaussian, its Sobel gradient
    ''' kept only where it peaks across the edge, then the pixels at or above VectThreshold and
    ''' those at or above VectThreshold - Histeresis joined to them.
    ''' </summary>
    Private Function Edges(A As ImgArray, W As Integer, H As Integer) As Boolean(,)
        Dim Gauss() As Integer = {2, 4, 5, 4, 2, 4, 9, 12, 9, 4, 5, 12, 15, 12, 5, 4, 9, 12, 9, 4, 2, 4, 5, 4, 2}
        Dim Smooth As New ImgArray(New Bitmap(W, H))
        For Row As Integer = 0 To H - 1
            For Col As Integer = 0 To W - 1
                Dim M(,) As Byte = A.GetMatrix(Row, Col, False)
                Dim Sum As Integer = 0
                For I As Integer = 0 To 24
                    Sum += M(I \ 5, I Mod 5) * Gauss(I)
                Next
                Smooth.GreyVal(Row, Col) = CByte(Sum / 159)
            Next
        Next
        ' The gradient and its direction: 0 along the rows, 1 and 3 the diagonals, 2 down the columns.
        Dim Mag(H + 1, W + 1) As Double, Dir(H - 1, W - 1) As Integer
        For Row As Integer = 0 To H - 1
            For Col As Integer = 0 To W - 1
                Dim M(,) As Byte = Smooth.GetMatrix(Row, Col)
                Dim Gx As Integer = CInt(M(0, 2)) + 2 * M(1, 2) + M(2, 2) - M(0, 0) - 2 * M(1, 0) - M(2, 0)
                Dim Gy As Integer = CInt(M(2, 0)) + 2 * M(2, 1) + M(2, 2) - M(0, 0) - 2 * M(0, 1) - M(0, 2)
                Mag(Row + 1, Col + 1) = Math.Sqrt(Gx * Gx + Gy * Gy)
                Dir(Row, Col) = CInt(Math.Floor(((Math.Atan2(Gy, Gx) * 180 / Math.PI + 180) Mod 180 + 22.5) / 45)) Mod 4
            Next
        Next
        Smooth.Release()
        Dim StepR() As Integer = {0, 1, 1, 1}, StepC() As Integer = {1, 1, 0, -1}
        Dim Weak(H - 1, W - 1), Edge(H - 1, W - 1) As Boolean
        Dim Grow As New Stack(Of Point)
        For Row As Integer = 0 To H - 1
            For Col As Integer = 0 To W - 1
                ' Mag has a frame of zeros, so that a pixel's neighbours are always there.
                Dim D As Integer = Dir(Row, Col), G As Double = Mag(Row + 1, Col + 1)
                If G >= Mag(Row + 1 - StepR(D), Col + 1 - StepC(D)) AndAlso G > Mag(Row + 1 + StepR(D), Col + 1 + StepC(D)) Then
                    Weak(Row, Col) = G >= VectThreshold - Histeresis
                    If G >= VectThreshold Then
                        Edge(Row, Col) = True
                        Grow.Push(New Point(Col, Row))
                    End If
                End If
            Next
        Next
        Do While Grow.Count > 0
            Dim P As Point = Grow.Pop()
            For Row As Integer = Math.Max(0, P.Y - 1) To Math.Min(H - 1, P.Y + 1)
                For Col As Integer = Math.Max(0, P.X - 1) To Math.Min(W - 1, P.X + 1)
                    If Weak(Row, Col) AndAlso Not Edge(Row, Col) Then
                        Edge(Row, Col) = True
                        Grow.Push(New Point(Col, Row))
                    End If
                Next
            Next
        Loop
        Return Edge
    End Function

    ''' <summary>Whether a layer is drawn and goes into the code.</summary>
    Private Function LayerOutput(Layer As Integer) As Boolean
        Return LayerArray(Layer).Enabled AndAlso LayerArray(Layer).Goutput
    End Function

    ''' <summary>
    ''' Each entity of a layer with output: G0 to its start, G1 along it at its layer's power; arcs,
    ''' circles, ellipses and bulges as chords no longer than ArcResol mm.
    ''' </summary>
    Private Sub GenerateDXF()
        CodeAdd(GCode, "(<DXF> Mode)")
        For I As Long = 0 To ArrTot_Points - 1
            If LayerOutput(PointArray(I).Layer) Then DXFPath({New PointF(PointArray(I).x, PointArray(I).y), New PointF(PointArray(I).x, PointArray(I).y)}, PointArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Lines - 1
            If LayerOutput(LineArray(I).Layer) Then DXFPath({New PointF(LineArray(I).X0, LineArray(I).Y0), New PointF(LineArray(I).X1, LineArray(I).Y1)}, LineArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Arcs - 1
            If LayerOutput(ArcArray(I).Layer) Then DXFPath(Chords(ArcArray(I).x, ArcArray(I).y, ArcArray(I).R, 0, ArcArray(I).A1, ArcArray(I).A2, 1), ArcArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Circles - 1
            If LayerOutput(CircleArray(I).Layer) Then DXFPath(Chords(CircleArray(I).x, CircleArray(I).y, CircleArray(I).R, 0, 0, 2 * Math.PI, 1), CircleArray(I).Layer)
        Next
        For I As Long = 0 To ArrTot_Ellipses - 1
            With EllipseArray(I)
                If LayerOutput(.Layer) Then DXFPath(Chords(.xC, .yC, .xM, .yM, .A1, .A2, .R), .Layer)
            End With
        Next
        For I As Long = 0 To ArrTot_Polylines - 1
            If Not LayerOutput(PolylineArray(I).Layer) Then Continue For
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
                    ' The arc's first point is the vertex already in the path.
                    Arc.RemoveAt(0)
                    Pts.AddRange(Arc)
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
        Using Dlg As New OpenFileDialog
            Dlg.Filter = "G-code|*.nc;*.gcode;*.ngc;*.txt|All|*.*"
            If Dlg.ShowDialog() = DialogResult.OK Then LoadGCode(Dlg.FileName)
        End Using
    End Sub

    ''' <summary>Loads the code's lines that are not empty; the picture drawn from them is the one View Raster shows.</summary>
    Friend Sub LoadGCode(FileName As String)
        GCode = New List(Of String)
        For Each Line As String In IO.File.ReadAllLines(FileName)
            If Line.Trim <> "" Then GCode.Add(Line)
        Next
        CodeReady()
        bmp = CType(picImage.Image, Bitmap)
    End Sub

    Private Sub tsbSaveGCode_Click(sender As Object, e As EventArgs) Handles tsbSaveGCode.Click
        Using Dlg As New SaveFileDialog
            Dlg.Filter = "G-code|*.nc|All|*.*"
            Dlg.DefaultExt = "nc"
            If Dlg.ShowDialog() = DialogResult.OK Then SaveGCode(Dlg.FileName)
        End Using
    End Sub

    Friend Sub SaveGCode(FileName As String)
        IO.File.WriteAllLines(FileName, GCode)
    End Sub

    Private Sub tsbViewGCode_Click(sender As Object, e As EventArgs) Handles tsbViewGCode.Click
        Dim View As New frmView
        View.Code = GCode
        View.Show()
    End Sub

    ''' <summary>Shows again the picture the code was made from.</summary>
    Private Sub tsbViewRaster_Click(sender As Object, e As EventArgs) Handles tsbViewRaster.Click
        picImage.Image = bmp
    End Sub
#End Region

#Region "Power, speed and profiles"
    Private Sub chkOverride_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverride.CheckedChanged
        For Each C As Control In New Control() {txtPowerAbs, txtPowerPerc, tbPower, txtSpeedAbs, txtSpeedPerc, tbSpeed, rbFast, rbSlow}
            C.Enabled = chkOverride.Checked
        Next
        InvalidateGCode()
    End Sub

    ''' <summary>Slow speeds go up to 2000 (above that SetParam picks rbFast), fast ones up to the maximum speed.</summary>
    Private Function SpeedLimit() As Decimal
        Return If(rbFast.Checked, nudMaxSpeed.Value, 2000)
    End Function

    Private Sub rbSpeed_CheckedChanged(sender As Object, e As EventArgs) Handles rbFast.CheckedChanged, rbSlow.CheckedChanged
        Dim Limit As Decimal = SpeedLimit()
        If Limit <= 0 Then Exit Sub
        If Val(txtSpeedAbs.Text) > Limit Then txtSpeedAbs.Text = Limit.ToString
        txtSpeedPerc.Text = CInt(Val(txtSpeedAbs.Text) * 100 / Limit).ToString
    End Sub

    ''' <summary>The power slider sets its percentage and that share of the controller's highest power.</summary>
    Private Sub tbPower_Scroll(sender As Object, e As EventArgs) Handles tbPower.Scroll
        txtPowerPerc.Text = tbPower.Value.ToString
        txtPowerAbs.Text = CInt(tbPower.Value * Grbl.MaxPower / 100).ToString
    End Sub

    ''' <summary>The speed slider sets its percentage and that share of the limit for Slow or Fast.</summary>
    Private Sub tbSpeed_Scroll(sender As Object, e As EventArgs) Handles tbSpeed.Scroll
        txtSpeedPerc.Text = tbSpeed.Value.ToString
        txtSpeedAbs.Text = CInt(tbSpeed.Value * SpeedLimit() / 100).ToString
    End Sub

    ''' <summary>Offers the configured profiles, "name : power : speed : repeat : pace : x : y".</summary>
    Private Sub btnProfiles_Click(sender As Object, e As EventArgs) Handles btnProfiles.Click
        Dim Menu As New ContextMenuStrip
        For Each Profile As String In Profiles
            If Profile.Split(":"c).Length < 7 Then Continue For
            Menu.Items.Add(Profile.Split(":"c)(0).Trim, Nothing, AddressOf Profile_Click).Tag = Profile
        Next
        btnProfiles.ContextMenuStrip = Menu
        Menu.Show(btnProfiles, New Point(0, btnProfiles.Height))
    End Sub

    Private Sub Profile_Click(sender As Object, e As EventArgs)
        Dim P() As String = CStr(CType(sender, ToolStripItem).Tag).Split(":"c)
        SetParam(P(0).Trim, CInt(Val(P(1))), CLng(Val(P(2))), CInt(Val(P(3))), CInt(Val(P(4))), CInt(Val(P(5))), CInt(Val(P(6))))
    End Sub
#End Region

End Class
