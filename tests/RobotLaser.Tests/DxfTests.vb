''' <summary>
''' Checks the DXF reader and the changes made to a loaded drawing. Drawing writes a small file of
''' group-code and value lines, and SetUp loads it before each test. The tests then read the DXF_Lib
''' arrays and extents straight after a load, rotation or flip. Coordinates are held as whole
''' numbers at 10000 per drawing unit, so the line's end (10, 5) is held as (100000, 50000). Two
''' tests load files of their own, one with only an ellipse and one empty, and the last calls
''' Bulge2IJ directly.
''' </summary>
<TestFixture>
Public Class DxfTests
    Inherits ProgramFixture

    ''' <summary>
    ''' Two layers: on Cut a line, an arc and a closed polyline with one bulge; on Mark a circle, an
    ''' ellipse and a text; and a block definition that is not drawn.
    ''' </summary>
    Public Shared Function Drawing() As String
        ' Each DXF item takes two lines, a group code and then its value. Code 0 starts an entity,
        ' 8 names its layer, 10/20 and 11/21 are points, 40 is a radius or ratio, 50/51 are angles
        ' in degrees, 42 is a bulge, and 70 set to 1 closes a polyline. The block's line from
        ' (100, 100) to (200, 200) lies outside the extents checked below.
        Dim Pairs() As String = {
            "0", "SECTION", "2", "BLOCKS", "0", "BLOCK", "2", "B1", "0", "LINE", "8", "0", "10", "100", "20", "100", "11", "200", "21", "200", "0", "ENDBLK", "0", "ENDSEC",
            "0", "SECTION", "2", "ENTITIES",
            "0", "LINE", "8", "Cut", "10", "0", "20", "0", "11", "10", "21", "5",
            "0", "ARC", "8", "Cut", "10", "5", "20", "5", "40", "2", "50", "0", "51", "90",
            "0", "CIRCLE", "8", "Mark", "10", "20", "20", "10", "40", "3",
            "0", "ELLIPSE", "8", "Mark", "10", "10", "20", "20", "11", "4", "21", "0", "40", "0.5", "41", "0", "42", "6.283185307179586",
            "0", "LWPOLYLINE", "8", "Cut", "90", "3", "70", "1", "10", "0", "20", "30", "42", "1", "10", "4", "20", "30", "10", "4", "20", "34",
            "0", "TEXT", "8", "Mark", "10", "1", "20", "1", "1", "hello",
            "0", "ENDSEC", "0", "EOF"}
        Dim Path As String = IO.Path.Combine(Program.Dir, "drawing.dxf")
        IO.File.WriteAllLines(Path, Pairs)
        Return Path
    End Function

    <SetUp>
    Public Sub Open()
        F.LoadFile(Drawing())
        Pump()
    End Sub

    <Test>
    Public Sub LoadReadsEntitiesLayersAndExtentsAndDrawsInLayerColours()
        ' The polyline's three vertices are counted in their own array.
        Assert.That({DXF_Lib.ArrTot_Lines, DXF_Lib.ArrTot_Arcs, DXF_Lib.ArrTot_Circles, DXF_Lib.ArrTot_Ellipses, DXF_Lib.ArrTot_Polylines, DXF_Lib.ArrTot_Vertexes, DXF_Lib.ArrTot_Texts}, Iz.EqualTo({1, 1, 1, 1, 1, 3, 1}))
        Assert.That(DXF_Lib.BlockFound, Iz.True)
        Assert.That(DXF_Lib.ArrTot_Layers, Iz.EqualTo(2))
        Assert.That(DXF_Lib.LayerArray(DXF_Lib.CircleArray(0).Layer).Name, Iz.EqualTo("Mark"))
        Assert.That(DXF_Lib.PolylineArray(0).closed, Iz.True)
        Assert.That(DXF_Lib.VertexArray(0).B, Iz.EqualTo(1))
        ' The arc's end angle is written as 90 degrees in the file and held in radians.
        Assert.That(DXF_Lib.ArcArray(0).A2, Iz.EqualTo(Math.PI / 2).Within(0.0001))
        ' MaxX comes from the circle's 20 + 3 and MaxY from the polyline vertex at 34. MinX and
        ' MinY come from the line's start at the origin. All are times 10000.
        Assert.That({DXF_Lib.MinX, DXF_Lib.MaxX, DXF_Lib.MinY, DXF_Lib.MaxY}, Iz.EqualTo({0, 230000, 0, 340000}))
        ' The width box shows the drawing's width in units, here 23.
        Assert.That(Field(F, "txtWidth").Text, Iz.EqualTo("23"))
        Assert.That(F.tsbGenerate.Enabled And F.tsbDXF.Checked, Iz.True)
        Assert.That(F.tsbEdge.Enabled, Iz.False, "Edge is a picture mode")
        Dim Colours As New HashSet(Of Integer)
        Dim B As Bitmap = CType(F.picImage.Image, Bitmap)
        For Y As Integer = 0 To B.Height - 1
            For X As Integer = 0 To B.Width - 1
                ' Alpha is forced to 255 so that colours are compared on red, green and blue only.
                Colours.Add(Color.FromArgb(255, B.GetPixel(X, Y)).ToArgb)
            Next
        Next
        Assert.That(Colours, Has.Member(Color.Red.ToArgb))
        Assert.That(Colours, Has.Member(Color.Black.ToArgb))
        ' The line on the drawing's lowest Y is drawn on the bottom row.
        Assert.That(B.GetPixel(1, B.Height - 1).A, Iz.GreaterThan(0))
    End Sub

    <Test>
    Public Sub RotateLeftTurnsTheDrawingItsExtentsAndTheSizeSet()
        ' Setting width 46 and running the box's Leave handler doubles the size, so the height
        ' goes from 34 to 68. The quarter turn then swaps the two values.
        Field(F, "txtWidth").Text = "46"
        Run(F, "txtWidth_Leave", Field(F, "txtWidth"), EventArgs.Empty)
        Click(F.tsbRotLeft)
        ' (10, 5) turned a quarter counter-clockwise is (-5, 10).
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(-50000))
        Assert.That(DXF_Lib.LineArray(0).Y1, Iz.EqualTo(100000))
        ' The extents turn with the drawing: X now runs from -34 to 0 and Y from 0 to 23, each
        ' times 10000.
        Assert.That({DXF_Lib.MinX, DXF_Lib.MaxX, DXF_Lib.MinY, DXF_Lib.MaxY}, Iz.EqualTo({-340000, 0, 0, 230000}))
        ' The arc's start angle moves from 0 to a quarter turn.
        Assert.That(DXF_Lib.ArcArray(0).A1, Iz.EqualTo(Math.PI / 2).Within(0.0001))
        Assert.That({Field(F, "txtWidth").Text, Field(F, "txtHeight").Text}, Iz.EqualTo({"68", "46"}))
        Click(F.tsbGenerate)
        ' The generated code's draw area takes the swapped size.
        Assert.That(FindDrawArea(CType(Field(F, "GCode"), List(Of String))).Area.Size, Iz.EqualTo(New SizeF(68, 46)))
        Click(F.tsbRotRight)
        ' Turning right undoes the left turn, so X1 returns to 10 units.
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(100000))
    End Sub

    <Test>
    Public Sub FlipMirrorsPointsAndBulges()
        Click(F.tsbFlipHor)
        ' A horizontal flip negates X, turning 10 units into -10. It also reverses the bulge's
        ' sign, because a mirrored arc runs the other way.
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(-100000))
        Assert.That(DXF_Lib.VertexArray(0).B, Iz.EqualTo(-1))
        Assert.That({DXF_Lib.MinX, DXF_Lib.MaxX}, Iz.EqualTo({-230000, 0}))
        ' The arc from 0 to 90 degrees, mirrored, runs from 90 to 180.
        Assert.That({DXF_Lib.ArcArray(0).A1, DXF_Lib.ArcArray(0).A2}, Iz.EqualTo({Math.PI / 2, Math.PI}).Within(0.0001))
        Click(F.tsbFlipHor)
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(100000))
        ' Reload restores the drawing as it was loaded, with no change listed.
        Click(F.tsbReload)
        Assert.That(F.tslModInfo.Text, Does.Contain("None"))
        ' A drawing loaded after a flip starts unflipped, and its first flip flips it.
        Click(F.tsbFlipHor)
        F.LoadFile(Drawing())
        Assert.That(F.tslModInfo.Text, Does.Contain("None"))
        Click(F.tsbFlipHor)
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(-100000))
        ' From the horizontal mirror straight to the vertical one mirrors both axes: a half turn,
        ' which keeps the bulge's direction.
        Run(F, "ModifyDXF", Field(F, "CurrRot"), [Enum].ToObject(Field(F, "CurrFlip").GetType, 1))
        ' With both axes negated, X1 returns to 10 units.
        Assert.That(DXF_Lib.LineArray(0).X1, Iz.EqualTo(100000))
        Assert.That(DXF_Lib.VertexArray(0).B, Iz.EqualTo(-1))
    End Sub

    <Test>
    Public Sub EllipseHasItsOwnExtentAndStaysWholeWhenFlipped()
        Dim Path As String = IO.Path.Combine(Program.Dir, "ellipse.dxf")
        ' The ellipse is centred on the origin, with its major axis ending at (10, 0) and a ratio
        ' of 0.5, so it is 20 wide and 10 high.
        IO.File.WriteAllLines(Path, {"0", "SECTION", "2", "ENTITIES", "0", "ELLIPSE", "8", "0", "10", "0", "20", "0", "11", "10", "21", "0", "40", "0.5", "0", "ENDSEC", "0", "EOF"})
        F.LoadFile(Path)
        Assert.That({Field(F, "txtWidth").Text, Field(F, "txtHeight").Text}, Iz.EqualTo({"20", "10"}))
        For Each Flip As ToolStripButton In {F.tsbFlipHor, F.tsbFlipVert}
            Click(Flip)
            Click(F.tsbGenerate)
            ' After each flip, horizontal and then vertical, the generated code's area must stay
            ' 20 by 10.
            Assert.That(FindDrawArea(CType(Field(F, "GCode"), List(Of String))).Area.Size, Iz.EqualTo(New SizeF(20, 10)))
        Next
    End Sub

    <Test>
    Public Sub EmptyDrawingLeavesTheProgramRunning()
        Dim Path As String = IO.Path.Combine(Program.Dir, "empty.dxf")
        ' Loading an empty file and then generating must leave the main form open.
        IO.File.WriteAllText(Path, "")
        F.LoadFile(Path)
        Click(F.tsbGenerate)
        Assert.That(ApplConst.F_Main.Visible And F.tsbViewGCode.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub BulgeOfOneIsAHalfCircleAroundTheChordMiddle()
        Dim CX, CY, R As Long, A1, A2 As Single
        ' This is a half circle on the chord from (0, 0) to (40000, 0) with bulge 1. Its centre is
        ' the chord's middle and its radius is half the 40000 length. The start point lies at
        ' angle π from the centre and the end point at 0.
        DXF_Lib.Bulge2IJ(0, 0, 40000, 0, 1, CX, CY, R, A1, A2)
        Assert.That({CX, CY, R}, Iz.EqualTo({20000, 0, 20000}))
        Assert.That(A1, Iz.EqualTo(Math.PI).Within(0.0001))
        Assert.That(A2, Iz.EqualTo(0).Within(0.0001))
        ' A negative bulge runs clockwise: the same arc on the other side, drawn from the end.
        DXF_Lib.Bulge2IJ(0, 0, 40000, 0, -1, CX, CY, R, A1, A2)
        Assert.That(A1, Iz.EqualTo(0).Within(0.0001))
        Assert.That(A2, Iz.EqualTo(Math.PI).Within(0.0001))
        ' A quarter circle (bulge tan 22.5°) has its centre off the chord.
        DXF_Lib.Bulge2IJ(0, 0, 10000, 10000, Math.Tan(Math.PI / 8), CX, CY, R, A1, A2)
        ' A bulge is the tangent of a quarter of the arc's angle, so tan 22.5° gives a 90° arc.
        ' The chord of 14142 then gives a radius of 14142 / (2 sin 45°) = 10000, centred at (0,
        ' 10000), which is that far from both ends.
        Assert.That({CX, CY, R}, Iz.EqualTo({0, 10000, 10000}))
    End Sub

End Class
