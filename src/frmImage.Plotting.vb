' Loads a DXF file into the entity arrays and draws them, and renders G-code into a new bitmap.
' ReadDXFFile resets counters, bounds and layers, hands the file to DXF_Lib.PopulateArray, and
' then runs ComputeScalingFactor and PlotFromArray_All, which draws each entity on an enabled
' layer in its layer colour. ShowGCode sizes the picture from FindDrawArea, updates the origin
' fields through SetOrigin and ShiftOrigin, and draws a segment whenever position or S changes.
' Dot2Line rewrites raster G-code in three passes so that runs of points with one direction and
' one S shrink to their ends. CodeAdd appends lines and drops immediate repeats by comparing
' against LastAdded.
Partial Public Class frmImage
    Inherits System.Windows.Forms.Form

    Private LastAdded As String
    Private r As Integer

#Region "Private Function"

#Region "Form"

#End Region

#Region "Drawing"
    ''' <summary>
    ''' Draws the segment from each vertex i to i+1 for FromVertex up to ToVertex, in the colour of
    ''' the polyline's layer. A bulge of 0 gives a straight line. Otherwise Bulge2IJ returns the arc
    ''' centre as an offset from vertex i, plus a radius and two angles, and the angles are
    ''' converted to degrees for DrawArc2D.
    ''' </summary>
    Sub DrawPolyLine2D(ByVal FromVertex As System.Int64, ByVal ToVertex As System.Int64, ByVal PolyLine As System.Int64)

        ' CX, CY and R are Long, so the centre offset and the radius are whole numbers here.
        Dim CX As Long
        Dim CY As Long
        Dim i As Long
        ' VB names ignore case, so this local R hides the class-level r inside this sub.
        Dim R As Long
        Dim A1 As Single
        Dim A2 As Single

        For i = FromVertex To ToVertex - 1
            If (VertexArray(i).B = 0) Then
                DrawLine2D(VertexArray(i).x, VertexArray(i).y, VertexArray(i + 1).x, VertexArray(i + 1).y, LayerArray(PolylineArray(PolyLine).Layer).Color)
            Else
                Bulge2IJ(VertexArray(i).x, VertexArray(i).y, VertexArray(i + 1).x, VertexArray(i + 1).y, VertexArray(i).B, CX, CY, R, A1, A2)
                DrawArc2D(VertexArray(i).x + CX, VertexArray(i).y + CY, R, Rad2Deg(A1), Rad2Deg(A2), LayerArray(PolylineArray(PolyLine).Layer).Color)
            End If
        Next

        ' A closed polyline adds the edge between its last vertex, Vertex2, and its first,
        ' Vertex1, using Vertex2's bulge. The arc runs from Vertex2 back to Vertex1, while the
        ' straight case draws from Vertex1 to Vertex2, which looks the same.
        If (PolylineArray(PolyLine).closed) Then
            If (VertexArray(PolylineArray(PolyLine).Vertex2).B = 0) Then
                DrawLine2D(VertexArray(PolylineArray(PolyLine).Vertex1).x, VertexArray(PolylineArray(PolyLine).Vertex1).y, VertexArray(PolylineArray(PolyLine).Vertex2).x, VertexArray(PolylineArray(PolyLine).Vertex2).y, LayerArray(PolylineArray(PolyLine).Layer).Color)
            Else
                Bulge2IJ(VertexArray(PolylineArray(PolyLine).Vertex2).x, VertexArray(PolylineArray(PolyLine).Vertex2).y, VertexArray(PolylineArray(PolyLine).Vertex1).x, VertexArray(PolylineArray(PolyLine).Vertex1).y, VertexArray(PolylineArray(PolyLine).Vertex2).B, CX, CY, R, A1, A2)
                DrawArc2D(VertexArray(PolylineArray(PolyLine).Vertex2).x + CX, VertexArray(PolylineArray(PolyLine).Vertex2).y + CY, R, Rad2Deg(A1), Rad2Deg(A2), LayerArray(PolylineArray(PolyLine).Layer).Color)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same geometry as DrawPolyLine2D, but each segment takes the colour of its starting vertex's
    ''' own layer. The closing edge takes the layer of the vertex before Vertex2.
    ''' </summary>
    Sub DrawPolyLine2DOLD(ByVal FromVertex As System.Int64, ByVal ToVertex As System.Int64, ByVal PolyLine As System.Int64)

        Dim CX As Long
        Dim CY As Long
        Dim i As Long
        Dim R As Long
        Dim A1 As Single
        Dim A2 As Single

        For i = FromVertex To ToVertex - 1
            If (VertexArray(i).B = 0) Then
                DrawLine2D(VertexArray(i).x, VertexArray(i).y, VertexArray(i + 1).x, VertexArray(i + 1).y, LayerArray(VertexArray(i).Layer).Color)
            Else
                Bulge2IJ(VertexArray(i).x, VertexArray(i).y, VertexArray(i + 1).x, VertexArray(i + 1).y, VertexArray(i).B, CX, CY, R, A1, A2)
                DrawArc2D(VertexArray(i).x + CX, VertexArray(i).y + CY, R, Rad2Deg(A1), Rad2Deg(A2), LayerArray(VertexArray(i).Layer).Color)
            End If
        Next

        If (PolylineArray(PolyLine).closed) Then
            If (VertexArray(PolylineArray(PolyLine).Vertex2).B = 0) Then
                DrawLine2D(VertexArray(PolylineArray(PolyLine).Vertex1).x, VertexArray(PolylineArray(PolyLine).Vertex1).y, VertexArray(PolylineArray(PolyLine).Vertex2).x, VertexArray(PolylineArray(PolyLine).Vertex2).y, LayerArray(VertexArray(PolylineArray(PolyLine).Vertex2 - 1).Layer).Color)
            Else
                Bulge2IJ(VertexArray(PolylineArray(PolyLine).Vertex2).x, VertexArray(PolylineArray(PolyLine).Vertex2).y, VertexArray(PolylineArray(PolyLine).Vertex1).x, VertexArray(PolylineArray(PolyLine).Vertex1).y, VertexArray(PolylineArray(PolyLine).Vertex2).B, CX, CY, R, A1, A2)
                DrawArc2D(VertexArray(PolylineArray(PolyLine).Vertex2).x + CX, VertexArray(PolylineArray(PolyLine).Vertex2).y + CY, R, Rad2Deg(A1), Rad2Deg(A2), LayerArray(VertexArray(PolylineArray(PolyLine).Vertex2 - 1).Layer).Color)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Every total and bound is reset before the parse, because the scaling and drawing steps that
    ''' follow read them. InvalidateGCode runs after the new drawing is shown, and G-code generation
    ''' is then enabled.
    ''' </summary>
    Private Sub ReadDXFFile(FileName As String)
        InitDXF()

        ArrTot_Arcs = 0
        ArrTot_Ellipses = 0
        ArrTot_Circles = 0
        ArrTot_Lines = 0
        ArrTot_Points = 0
        ArrTot_Vertexes = 0
        ArrTot_Polylines = 0
        ArrTot_Texts = 0
        BlockFound = False
        MinX = 0
        MaxX = 0
        MinY = 0
        MaxY = 0
        FirstCoordinate = True

        Layers = ""
        ' Every slot in LayerArray is cleared and enabled, not only the ones in use, so layers
        ' switched off for an earlier file show again.
        For i = 0 To UBound(LayerArray)
            LayerArray(i).Name = ""
            LayerArray(i).Enabled = True
            LayerArray(i).Goutput = True
        Next i
        ArrTot_Layers = 0

        F_Main.Info("Analysing DXF file - please wait")
        ' DoEvents lets the form paint the status message before the parse holds the UI thread.
        Application.DoEvents()

        ClearImage(dxfOffset * 2)
        DXF_Lib.PopulateArray(FileName)

        ' Runs after the parse so that it reads MinX, MaxX, MinY and MaxY as the parse leaves
        ' them, and before plotting.
        ComputeScalingFactor()

        PlotFromArray_All()

        tsbGenerate.Enabled = True
        InvalidateGCode()

    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Uses one factor for both axes so the drawing keeps its proportions: the smaller of (width -
    ''' 4) / X span and (height - 4) / Y span. For a 404 × 204 image and a drawing 40 wide and 10
    ''' high, sfX is 10 and sfY is 20, so Scaling is 10.
    ''' </summary>
    Private Sub ComputeScalingFactor()
        Dim dxfHeight As Long
        Dim sfX As Single, sfY As Single

        If (picImage.Image.Width > picImage.Image.Height) Then
            dxfHeight = picImage.Image.Height
        Else
            dxfHeight = picImage.Image.Width
        End If

        ' A zero span gives that axis a factor of 0, and the smaller factor wins, so a drawing
        ' flat in either axis ends with Scaling 0.
        If MaxX <> MinX Then sfX = (picImage.Image.Width - 4) / (MaxX - MinX) Else sfX = 0
        If MaxY <> MinY Then sfY = (picImage.Image.Height - 4) / (MaxY - MinY) Else sfY = 0

        If (sfX > sfY) Then Scaling = sfY Else Scaling = sfX
        ' Factors above 10 are rounded by CInt, which rounds halves to even: 12.5 becomes 12 and
        ' 13.5 becomes 14.
        If (Scaling > 10) Then Scaling = CInt(Scaling)
    End Sub

    ''' <summary>
    ''' Draws the groups in a fixed order: points, lines, ellipses, arcs, circles, then polylines.
    ''' Entities on disabled layers are skipped, and where shapes overlap, later groups paint over
    ''' earlier ones. The picture is refreshed once, after all drawing.
    ''' </summary>
    Private Sub PlotFromArray_All()
        Dim i As Long

        For i = 0 To ArrTot_Points - 1
            If LayerArray(PointArray(i).Layer).Enabled Then
                DrawPoint2D(PointArray(i).x, PointArray(i).y, LayerArray(PointArray(i).Layer).Color)
            End If
        Next i

        For i = 0 To ArrTot_Lines - 1
            If LayerArray(LineArray(i).Layer).Enabled Then
                DrawLine2D(LineArray(i).X0, LineArray(i).Y0, LineArray(i).X1, LineArray(i).Y1, LayerArray(LineArray(i).Layer).Color)
            End If
        Next i

        For i = 0 To ArrTot_Ellipses - 1
            If LayerArray(EllipseArray(i).Layer).Enabled Then
                DrawEllipse2D(EllipseArray(i).xC, EllipseArray(i).yC, EllipseArray(i).xM, EllipseArray(i).yM, EllipseArray(i).R, Rad2Deg(EllipseArray(i).A1), Rad2Deg(EllipseArray(i).A2), LayerArray(EllipseArray(i).Layer).Color)
            End If
        Next i

        For i = 0 To ArrTot_Arcs - 1
            If LayerArray(ArcArray(i).Layer).Enabled Then
                DrawArc2D(ArcArray(i).x, ArcArray(i).y, ArcArray(i).R, Rad2Deg(ArcArray(i).A1), Rad2Deg(ArcArray(i).A2), LayerArray(ArcArray(i).Layer).Color)
            End If
        Next i

        For i = 0 To ArrTot_Circles - 1
            If LayerArray(CircleArray(i).Layer).Enabled Then
                DrawCircle2D(CircleArray(i).x, CircleArray(i).y, CircleArray(i).R, LayerArray(CircleArray(i).Layer).Color)
            End If
        Next i

        For i = 0 To ArrTot_Polylines - 1
            If LayerArray(PolylineArray(i).Layer).Enabled Then
                DrawPolyLine2D(PolylineArray(i).Vertex1, PolylineArray(i).Vertex2, i)
            End If
        Next

        picImage.Refresh()

    End Sub

    ''' <summary>
    ''' Renders GCode at one pixel per Resolution units and returns the area from FindDrawArea. X, Y
    ''' and S are modal: a line without one of them keeps its last value. A segment is drawn only
    ''' when one of the three changes, in blue while S is nonzero and transparent otherwise.
    ''' </summary>
    Private Function ShowGCode() As ApplConst.GCodeLimit
        Dim Pen As Pen = New Pen(Color.Blue, 1)

        Dim B As SolidBrush = New SolidBrush(Color.Blue)
        Dim Limit As GCodeLimit

        Dim OldX As Single = 0
        Dim NewX As Single
        Dim OldY As Single = 0
        Dim OldS As Integer = 0
        Dim NewY As Single
        Dim NewS As Integer = 0

        Limit = FindDrawArea(GCode)

        txtWidth.Text = Limit.Area.Width.ToString
        txtHeight.Text = Limit.Area.Height.ToString

        ImgWidth = Limit.Area.Width
        ImgHeight = Limit.Area.Height

        ' Runs after ImgWidth and ImgHeight are set, because ShiftOrigin offsets by them.
        Call SetOrigin(-1)

        ' The bitmap is the toolpath area divided by Resolution. For example, a width of 100 with
        ' Resolution 0.1 gives 1001 pixels: one more, so that both edges of the area are drawn, and a
        ' drawing with nothing in it still has a picture.
        Dim bmp As Bitmap = New Bitmap(CInt(ImgWidth / Resolution) + 1, CInt(ImgHeight / Resolution) + 1)


        picImage.Image = bmp


        AutoZoom = True
        Call tsbZoom_Click(tsbZoom, EventArgs.Empty)


        picImage.Visible = False
        pb.Maximum = GCode.Count + 1
        pb.Value = 0


        NewX = 0
        NewY = 0
        OldS = 0

        Using MyGraph As Graphics = Graphics.FromImage(bmp)
            ' The area's corner is the bitmap's bottom left, so that an origin keeps the code on it.
            MyGraph.TranslateTransform(-Limit.Area.X / Resolution, Limit.Area.Y / Resolution)
            pb.Value = 0

            For Each Item As String In GCode
                ' The trailing space ensures every number ends before the string does, so each
                ' digit scan below reaches a stopping character.
                Item = Item & " "

                Dim Start As Integer
                Dim Index As Integer

                ' InStr is 1-based, so Start is the 0-based index of the S itself. For "G1 S100 ",
                ' Start is 3, the scan stops at the space at 7, and Substring(4, 3) gives "100".
                Start = InStr(Item, " S", CompareMethod.Binary)

                If Start > 0 Then
                    For Index = Start + 1 To Item.Length
                        ' Only digits are taken, so S12.5 reads as 12.
                        If Index >= Item.Length OrElse IsNumeric(Item.Substring(Index, 1)) = False Then Exit For
                    Next

                    NewS = Val(Item.Substring(Start + 1, Index - Start - 1))
                End If

                ' S 0 uses a transparent pen, so the head still moves but leaves no visible line.
                If NewS = 0 Then
                    Pen.Color = Color.Transparent
                    B.Color = Color.Transparent
                Else
                    Pen.Color = Color.Blue
                    B.Color = Color.Blue
                End If

                ' The first two characters of the trimmed line are looked up in "G0G1", so G0, G1
                ' and anything starting with them, such as G01 or G10, count as moves. A line
                ' shorter than two characters after trimming makes Substring throw.
                If InStr("G0G1", Item.ToUpper.Trim.Substring(0, 2), CompareMethod.Binary) > 0 Then

                    ' InStr's 1-based result is the 0-based index just past the X. For "G1 X12.5
                    ' Y-3 ", Start is 4 and the scan stops at the space at 8, giving "12.5".
                    Start = InStr(Item.ToUpper, "X", CompareMethod.Binary)

                    If Start > 0 Then
                        ' Digits, "." and a minus sign are collected. A line without X keeps the
                        ' previous X.
                        For Index = Start To Item.Length - 1
                            If IsNumeric(Item.Substring(Index, 1)) OrElse Item.Substring(Index, 1) = "." OrElse Item.Substring(Index, 1) = "-" Then
                                ' Keep going !
                            Else
                                Exit For ' Stop !
                            End If
                        Next Index


                        NewX = CSng(Val(Item.Substring(Start, Index - Start)))
                    End If

                    ' Same scan for Y: in the example above, Start is 10 and "-3" is read.
                    Start = InStr(Item.ToUpper, "Y", CompareMethod.Binary)

                    If Start > 0 Then
                        For Index = Start To Item.Length - 1
                            If IsNumeric(Item.Substring(Index, 1)) OrElse Item.Substring(Index, 1) = "." OrElse Item.Substring(Index, 1) = "-" Then
                                ' Keep going !
                            Else
                                Exit For ' Stop !
                            End If
                        Next Index


                        NewY = CSng(Val(Item.Substring(Start, Index - Start)))
                    End If
                End If

                ' A line that changes nothing, such as a comment, draws nothing. Because the pen
                ' colour comes from the new S, each segment shows in the colour of the S set on
                ' its own line.
                If (NewX <> OldX) OrElse (NewY <> OldY) OrElse (NewS <> OldS) Then

                    MyGraph.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                    ' Bitmap rows grow downward, so Y is flipped and Y 0 lands on the bottom row.
                    ' Coordinates are divided by Resolution, the same factor used for the bitmap
                    ' size.
                    MyGraph.DrawLine(Pen, OldX / Resolution, bmp.Height - 1 - (OldY / Resolution), NewX / Resolution, bmp.Height - 1 - (NewY / Resolution))

                    OldX = NewX
                    OldY = NewY
                    OldS = NewS
                End If

                pb.Value += 1
            Next
        End Using

        picImage.Refresh()
        picImage.Visible = True
        Pen.Dispose()
        B.Dispose()
        Return Limit
    End Function
    ''' <summary>
    ''' Puts OriginX and OriginY, shifted to the chosen base, in the text boxes, and the unshifted
    ''' values in brackets in the labels. OBase -1 means the current OriginBase, which ShiftOrigin
    ''' resolves.
    ''' </summary>
    Private Sub SetOrigin(Optional ByVal OBase As Integer = -1)
        Dim p As Point
        p.X = OriginX
        p.Y = OriginY

        txtOriginX.Text = ShiftOrigin(OBase, p).X.ToString
        txtOriginY.Text = ShiftOrigin(OBase, p).Y.ToString

        lblOriginX0.Text = "(" & OriginX.ToString & ")"
        lblOriginY0.Text = "(" & OriginY.ToString & ")"

    End Sub

    ''' <summary>
    ''' Moves a point to one of a 3 × 3 grid of anchors over ImgWidth × ImgHeight. Across each row X
    ''' steps by 0, half and full width, and down the rows Y steps the same way by height.
    ''' Base2Shift False subtracts instead, undoing the shift. With ImgWidth 100 and ImgHeight 60,
    ''' base 5 moves (10, 10) to (60, 40). A base outside 1 to 9 returns (0, 0).
    ''' </summary>
    Private Function ShiftOrigin(ByVal Base As Integer, ByVal Input As Drawing.Point, Optional ByVal Base2Shift As Boolean = True) As Point
        Dim ShiftType As Integer
        Dim Out As Point

        ' ShiftType is 1 or -1 and multiplies every offset below.
        ShiftType = CInt(IIf(Base2Shift, 1, -1))
        If Base < 0 Then Base = OriginBase



        Select Case Base
            Case 1
                Out.X = Input.X
                Out.Y = Input.Y
            Case 2
                ' Point holds Integers, so a fractional half is rounded on assignment: ImgWidth
                ' 101 with X 10 gives 60.5, which is stored as 60.
                Out.X = Input.X + ImgWidth / 2 * ShiftType
                Out.Y = Input.Y
            Case 3
                Out.X = Input.X + ImgWidth * ShiftType
                Out.Y = Input.Y
            Case 4
                Out.X = Input.X
                Out.Y = Input.Y + (ImgHeight / 2 * ShiftType)
            Case 5
                Out.X = Input.X + (ImgWidth / 2 * ShiftType)
                Out.Y = Input.Y + (ImgHeight / 2 * ShiftType)
            Case 6
                Out.X = Input.X + ImgWidth * ShiftType
                Out.Y = Input.Y + (ImgHeight / 2 * ShiftType)
            Case 7
                Out.X = Input.X
                Out.Y = Input.Y + ImgHeight * ShiftType
            Case 8
                Out.X = Input.X + (ImgWidth / 2 * ShiftType)
                Out.Y = Input.Y + ImgHeight * ShiftType
            Case 9
                Out.X = Input.X + (ImgWidth * ShiftType)
                Out.Y = Input.Y + ImgHeight * ShiftType

        End Select

        Return Out

    End Function

    ''' <summary>
    ''' Val reads the leading number and gives 0 for text that does not start with one, so an empty
    ''' box sets that size to 0.
    ''' </summary>
    Private Sub DimRefresh()
        ImgWidth = Val(txtWidth.Text)
        ImgHeight = Val(txtHeight.Text)
    End Sub

    ''' <summary>
    ''' Shrinks raster G-code in three passes. The first keeps, within start h/end h and start v/end
    ''' v sections, only points where direction or S changes, plus the end of each run. The second
    ''' trims section lines further by S, and the third drops lines equal to the one before. Lines
    ''' outside sections are copied through every pass.
    ''' </summary>
    Private Function Dot2Line(ByVal GCode As List(Of String)) As List(Of String)
        Dim Out As New List(Of String)
        Dim Found As Boolean = False
        Dim LastDirection As Direction = Direction.None
        Dim CurDirection As Direction

        Dim Buffer As List(Of String)

        Dim GC As GCPoint


        Dim CurrentS As Integer
        Dim CurrentX As Single = 0
        Dim CurrentY As Single = 0
        Dim LastS As Integer = 0
        ' The head's place is not known before the first point, so that its move is kept.
        Dim LastX As Single = -1
        Dim LastY As Single = -1
        Dim LastS_str As String = ""

        Dim HBuffering As Boolean = False
        Dim VBuffering As Boolean = False

        pb.Value = 0
        pb.ForeColor = Color.Green

        pb.Maximum = GCode.Count + 1

        F_Main.Info("Converting DOT to line...")


        For Each Item As String In GCode

            If (Item.ToLower.Contains("(<raster> mode)")) Then
                Item = "(<Raster> Mode Optimized)"
            End If

            ' LastX, LastY and LastDirection are not reset at a section start, so a section's
            ' first point is compared with the previous section's last point.
            If Item.ToLower.Contains("start h") Then
                HBuffering = True
                ' Section markers gain a trailing vbCr here and again in the second pass, so
                ' they leave with two.
                Item += vbCr
            End If

            If Item.ToLower.Contains("end h") Then
                HBuffering = False
                Item += vbCr
            End If

            If Item.ToLower.Contains("start v") Then
                VBuffering = True
                Item += vbCr
            End If

            If Item.ToLower.Contains("end v") Then
                VBuffering = False
                Item += vbCr
            End If

            ' A section's end writes the end of the run it holds.
            If Not (HBuffering OrElse VBuffering) AndAlso LastS_str <> "" Then
                Out.Add(LastS_str)
                LastS_str = ""
            End If

            If HBuffering OrElse VBuffering Then
                If (Item.Contains("G0") OrElse Item.Contains("G00") OrElse _
                    Item.Contains("G1") OrElse Item.Contains("G01")) Then

                    GC = gcExtract(Item)
                    CurrentX = GC.X
                    CurrentY = GC.Y
                    CurrentS = GC.S

                    ' The signs of the X and Y steps from the last point pick one of eight
                    ' directions. Repeating the same point gives None, and that line is not
                    ' written at all.
                    If LastY = CurrentY And LastX < CurrentX Then
                        CurDirection = Direction.SxDx

                    ElseIf LastY = CurrentY And LastX > CurrentX Then
                        CurDirection = Direction.DxSx

                    ElseIf LastY < CurrentY And LastX = CurrentX Then
                        CurDirection = Direction.LoHi
                    ElseIf LastY > CurrentY And LastX = CurrentX Then
                        CurDirection = Direction.HiLo
                    ElseIf LastY < CurrentY And LastX < CurrentX Then
                        CurDirection = Direction.SxLoDxHi
                    ElseIf LastY < CurrentY And LastX > CurrentX Then
                        CurDirection = Direction.DxLoSxHi
                    ElseIf LastY > CurrentY And LastX < CurrentX Then
                        CurDirection = Direction.SxHiDxLo
                    ElseIf LastY > CurrentY And LastX > CurrentX Then
                        CurDirection = Direction.DxHiSxLo
                    Else
                        CurDirection = Direction.None
                    End If


                    If CurDirection <> Direction.None Then
                        ' A new direction or S starts a run. The held point, which ends the old
                        ' run, is written first, then this line. Points (0,0), (1,0), (2,0), (3,0)
                        ' at S10 followed by (4,0) at S0 leave (0,0), (1,0), (3,0) and (4,0). The
                        ' held point can repeat a line just written, and the third pass removes
                        ' that repeat.
                        Found = (LastDirection <> CurDirection) Or (LastS <> CurrentS)

                        If Found Then
                            If LastS_str.Trim.Length > 0 Then
                                Out.Add(LastS_str)
                                LastS_str = ""
                            End If

                            If LastS_str <> Item Then Out.Add(Item)
                        End If

                        LastS = CurrentS
                        LastX = CurrentX
                        LastY = CurrentY
                        LastDirection = CurDirection
                        ' Every moving point becomes the held one, so LastS_str is always the
                        ' latest point of the current run.
                        LastS_str = Item

                    End If


                Else
                    ' Other lines inside a section, such as comments, pass through unchanged and
                    ' in place.
                    Out.Add(Item)


                End If

            Else
                Out.Add(Item)
            End If
            pb.Value += 1
        Next

        Buffer = New List(Of String)()
        LastS_str = ""
        ' LastS starts at -2 so that the first comparison differs from any nonnegative S.
        LastS = -2
        For Each Item As String In Out
            If (Item.ToLower.Contains("start v")) Then
                VBuffering = True
                Item += vbCr
            End If

            If (Item.ToLower.Contains("end v")) Then
                VBuffering = False
                Item += vbCr
            End If

            If (Item.ToLower.Contains("start h")) Then
                HBuffering = True
                Item += vbCr
            End If

            If (Item.ToLower.Contains("end h")) Then
                HBuffering = False
                Item += vbCr
            End If

            ' The last point of a section stays, whatever its S.
            If Item.ToLower.Contains("end h") Or Item.ToLower.Contains("end v") Then Buffer.Add(LastS_str)


            If (HBuffering) Then
                GC = gcExtract(Item)
                CurrentS = GC.S

                ' When Y is 0 or more, LastS is reset to -2, so unless S is -2 the line is
                ' written, preceded by the line before it. A line with negative Y is written only
                ' when its S differs from the last one written.
                If GC.Y >= 0 Then LastS = -2


                If LastS <> CurrentS Or GC.Y > 0 Then
                    If LastS <> CurrentS Then Buffer.Add(LastS_str)
                    Buffer.Add(Item)
                    LastS = CurrentS
                End If

            ElseIf (VBuffering) Then
                GC = gcExtract(Item)
                CurrentS = GC.S

                If GC.Y >= 0 Then LastS = -2
                ' Same as the horizontal branch, except the second test looks at X instead of Y.
                If LastS <> CurrentS Or GC.X > 0 Then
                    If LastS <> CurrentS Then Buffer.Add(LastS_str)
                    Buffer.Add(Item)
                    LastS = CurrentS
                End If
            Else
                Buffer.Add(Item)
            End If
            ' LastS_str holds the line just seen, written or not, so it can be written ahead of an
            ' S change or a section end.
            LastS_str = Item
        Next


        ' Removes only back-to-back repeats, such as a held point written twice by the first pass:
        ' A, A, B, A becomes A, B, A.
        Out.Clear()
        LastS_str = ""
        For Each sItem As String In Buffer
            If LastS_str <> sItem Then
                Out.Add(sItem)
                LastS_str = sItem
            End If
        Next

        pb.ForeColor = Color.Green
        pb.Value = 0

        F_Main.Info("Converted ... " & CStr(Out.Count) & "Lines...")

        Return Out
    End Function

    ''' <summary>
    ''' Adds the line unless it equals the last one added, held in LastAdded; Duplicate forces it
    ''' in. One Replace pass halves runs of spaces, so three or four spaces become two.
    ''' </summary>
    Private Sub CodeAdd(ByRef GCode As List(Of String), ByRef Item As String, Optional ByVal Duplicate As Boolean = False)
        Dim itm As String = Strip(Item).Replace("  ", " ")

        ' LastAdded starts as Nothing, which VB compares as equal to an empty string, so an empty
        ' stripped first line is skipped unless Duplicate is set.
        If Duplicate Or itm <> LastAdded Then
            GCode.Add(itm)
            LastAdded = itm
        End If

    End Sub


End Class
