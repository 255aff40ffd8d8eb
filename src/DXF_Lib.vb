''' <summary>
''' The entities of a DXF drawing and its reader. Coordinates and radii are held as whole numbers,
''' in drawing units times 10000; angles in radians.
''' </summary>
Public Module DXF_Lib

    ''' <summary>
    ''' Scale between drawing units and the stored Long values: 12.345 becomes 123450, so four
    ''' decimals survive CLng.
    ''' </summary>
    Public Const Units As Double = 10000

    Public Structure DXFPoint
        Dim x As Long
        Dim y As Long
        Dim Layer As Integer
    End Structure

    ''' <summary>
    ''' Start X0, Y0 and end X1, Y1, scaled by Units; Layer indexes LayerArray.
    ''' </summary>
    Public Structure DXFLine
        Dim X0 As Long
        Dim Y0 As Long
        Dim X1 As Long
        Dim Y1 As Long
        Dim Layer As Integer
    End Structure

    ''' <summary>An arc or a circle: centre x, y, radius R, from A1 to A2 counter-clockwise.</summary>
    Public Structure DXFArc
        ''' <summary>
        ''' x, y and R are scaled by Units; a circle is stored with A1 taken from code 50 (0 if
        ''' absent) and A2 = 2π.
        ''' </summary>
        Dim x As Long
        Dim y As Long
        Dim R As Long
        Dim A1 As Single
        Dim A2 As Single
        Dim Layer As Integer
    End Structure

    ''' <summary>Centre xC, yC; end of the major half axis xM, yM from the centre; R minor/major ratio.</summary>
    Public Structure DXFEllipse
        ''' <summary>
        ''' The centre and the axis end are scaled by Units; R and the parameters A1 and A2
        ''' (radians) are not.
        ''' </summary>
        Dim xC As Long
        Dim yC As Long
        Dim xM As Long
        Dim yM As Long
        Dim R As Single
        Dim A1 As Single
        Dim A2 As Single
        Dim Layer As Integer
    End Structure

    ''' <summary>
    ''' Vertex1 to Vertex2, both inclusive, index VertexArray; Vertex2 = Vertex1 - 1 marks a
    ''' polyline with no vertices.
    ''' </summary>
    Public Structure DXFPolyline
        Dim Vertex1 As Long
        Dim Vertex2 As Long
        Dim closed As Boolean
        Dim Layer As Integer
    End Structure

    ''' <summary>A polyline vertex; B is the bulge of the segment that starts here.</summary>
    Public Structure DXFVertex
        Dim x As Long
        Dim y As Long
        Dim B As Single
        Dim Layer As Integer
    End Structure

    Public Structure DXFLayer
        Dim Name As String
        Dim Color As Color
        Dim Power As Integer
        Dim Enabled As Boolean
        Dim Goutput As Boolean
    End Structure

    Public DXFInit As Boolean
    Public LineArray() As DXFLine
    Public EllipseArray() As DXFEllipse
    Public ArcArray() As DXFArc
    Public CircleArray() As DXFArc
    Public PointArray() As DXFPoint
    Public PolylineArray() As DXFPolyline
    Public VertexArray() As DXFVertex
    Public PathNodeArray() As DXFPoint
    Public PathLineArray() As DXFLine
    Public LayerArray() As DXFLayer

    ''' <summary>
    ''' Bounding box of everything read, in Units-scaled whole numbers; Extent seeds it from the
    ''' first point it sees while FirstCoordinate is True, so that flag has to be set before
    ''' PopulateArray.
    ''' </summary>
    Public MinX, MaxX, MinY, MaxY As Long
    Public Scaling As Single = 1
    ''' <summary>Drawing mm per mm of output.</summary>
    Public DXF_Scale As Double = 1
    ''' <summary>
    ''' Number of entries in use; the arrays are usually larger because Grow doubles them.
    ''' </summary>
    Public ArrTot_Arcs, ArrTot_Ellipses, ArrTot_Circles, ArrTot_Lines, ArrTot_Points As Long
    Public ArrTot_Vertexes, ArrTot_Polylines, ArrTot_Texts, ArrTot_Layers As Long
    Public BlockFound As Boolean
    Public FirstCoordinate As Boolean
    ''' <summary>The layer names found, each followed by ";".</summary>
    Public Layers As String = ""

    Public Function Deg2Rad(Deg As Double) As Double
        Return Deg * Math.PI / 180
    End Function

    Public Function Rad2Deg(Rad As Double) As Double
        Return Rad * 180 / Math.PI
    End Function

    ''' <summary>Angle in degrees of the point x1, y1 seen from x2, y2.</summary>
    Public Function Angle(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        ' Atan2 gives -180 to 180 degrees, e.g. the point (0, 1) seen from (0, 0) is at 90.
        Return Rad2Deg(Math.Atan2(y1 - y2, x1 - x2))
    End Function

    Public Function Distance(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Double
        Return Math.Sqrt((x2 - x1) ^ 2 + (y2 - y1) ^ 2)
    End Function

    ''' <summary>
    ''' The arc of bulge B from x1, y1 to x2, y2: centre offset CX, CY from x1, y1, radius R, and the
    ''' angles A1 to A2 (radians) that it sweeps counter-clockwise.
    ''' </summary>
    Public Sub Bulge2IJ(x1 As Double, y1 As Double, x2 As Double, y2 As Double, B As Double,
                        ByRef CX As Long, ByRef CY As Long, ByRef R As Long, ByRef A1 As Single, ByRef A2 As Single)
        ' Worked example: B = 1 from (0, 0) to (2, 0) gives Chord 2, D = 0, centre (1, 0), so CX =
        ' 1, CY = 0 and R = 1; S = π and E = 0 describe the arc counter-clockwise from π through
        ' (1, -1) to 0.
        Dim Chord As Double = Distance(x1, y1, x2, y2)
        ' D is the signed distance from the chord midpoint to the centre; the next two lines move
        ' along the chord's left-hand normal, so the sign of D picks the side of the chord.
        Dim D As Double = Chord / 2 * (1 - B * B) / (2 * B)
        Dim Xc As Double = (x1 + x2) / 2 - D * (y2 - y1) / Chord
        Dim Yc As Double = (y1 + y2) / 2 + D * (x2 - x1) / Chord
        ' Offsets and radius are rounded to whole numbers, so inputs already scaled by Units keep
        ' four decimals.
        CX = CLng(Xc - x1)
        CY = CLng(Yc - y1)
        R = CLng(Distance(Xc, Yc, x1, y1))
        Dim S As Double = Math.Atan2(y1 - Yc, x1 - Xc)
        Dim E As Double = Math.Atan2(y2 - Yc, x2 - Xc)
        ' A negative bulge runs clockwise from start to end, so swapping the angles describes the
        ' same arc counter-clockwise from end to start.
        If B < 0 Then
            Dim T As Double = S
            S = E
            E = T
        End If
        ' Both angles end up in 0 to 2π, so A2 can be below A1 when the arc crosses angle 0, as in
        ' the example above.
        If S < 0 Then S += 2 * Math.PI
        If E < 0 Then E += 2 * Math.PI
        A1 = S
        A2 = E
    End Sub

    Private Sub Extent(x As Double, y As Double)
        ' The first call sets the box to that point and later calls widen it; values are rounded
        ' to Long.
        If FirstCoordinate Then
            MinX = x
            MaxX = x
            MinY = y
            MaxY = y
            FirstCoordinate = False
        End If
        MinX = Math.Min(MinX, CLng(x))
        MaxX = Math.Max(MaxX, CLng(x))
        MinY = Math.Min(MinY, CLng(y))
        MaxY = Math.Max(MaxY, CLng(y))
    End Sub

    Private Function LayerIndex(Name As String) As Integer
        ' Names are matched exactly, in order, and a name already seen returns its old index.
        For I As Integer = 0 To ArrTot_Layers - 1
            If LayerArray(I).Name = Name Then Return I
        Next
        ' UBound needs LayerArray to be allocated before the first call. When the array is full it
        ' grows by one, and the new entry copies the fields of entry Count Mod 32, e.g. the layer
        ' at index 40 copies entry 8, with Enabled and Goutput then set True.
        If ArrTot_Layers > UBound(LayerArray) Then
            ReDim Preserve LayerArray(CInt(ArrTot_Layers))
            LayerArray(ArrTot_Layers) = LayerArray(ArrTot_Layers Mod 32)
            LayerArray(ArrTot_Layers).Enabled = True
            LayerArray(ArrTot_Layers).Goutput = True
        End If
        LayerArray(ArrTot_Layers).Name = Name
        Layers &= Name & ";"
        ArrTot_Layers += 1
        Return ArrTot_Layers - 1
    End Function

    Private Sub Grow(Of T)(ByRef Arr() As T, Count As Long)
        ' Count is the index about to be written: a Nothing array gets slots 0 to 10, and an index
        ' past the end doubles the array, e.g. index 11 gives slots 0 to 22.
        If Arr Is Nothing Then ReDim Arr(10)
        If Count > UBound(Arr) Then ReDim Preserve Arr(CInt(Count * 2))
    End Sub

    ''' <summary>
    ''' Reads the ENTITIES section of a DXF file, a list of group code and value pairs, into the
    ''' arrays, counting texts and skipping block definitions.
    ''' </summary>
    Public Sub PopulateArray(FileName As String)
        Dim Lines() As String = IO.File.ReadAllLines(FileName)
        Dim Codes As New List(Of Integer)
        Dim Values As New List(Of String)
        ' Lines are taken as code/value pairs; an odd last line is dropped, and a code that is not
        ' a number makes CInt throw.
        For I As Integer = 0 To Lines.Length - 2 Step 2
            Codes.Add(CInt(Lines(I).Trim))
            Values.Add(Lines(I + 1).Trim)
        Next
        Dim Section As String = ""
        Dim InPolyline As Boolean = False
        Dim P As Integer = 0
        Do While P < Codes.Count
            ' Only a code 0 starts a record; any other pair outside a record is skipped.
            If Codes(P) <> 0 Then
                P += 1
                Continue Do
            End If
            Dim Kind As String = Values(P).ToUpper
            ' The group pairs of this entity run up to the next code 0.
            Dim Q As Integer = P + 1
            Do While Q < Codes.Count AndAlso Codes(Q) <> 0
                Q += 1
            Loop
            ' The section name is the value right after the SECTION record's code 0; only ENTITIES
            ' records are read, so entities inside BLOCKS are skipped and leave only BlockFound
            ' set.
            If Kind = "SECTION" AndAlso P + 1 < Codes.Count Then
                Section = Values(P + 1).ToUpper
                If Section = "BLOCKS" Then BlockFound = True
            ElseIf Kind = "ENDSEC" Then
                Section = ""
            ElseIf Section = "ENTITIES" Then
                ' InPolyline is passed by reference so that a POLYLINE record's state reaches the
                ' VERTEX records after it, up to SEQEND.
                ReadEntity(Kind, Codes, Values, P + 1, Q, InPolyline)
            End If
            P = Q
        Loop
    End Sub

    Private Function Num(Values As List(Of String), I As Integer) As Double
        ' Val reads a period as the decimal mark in any culture and gives 0 for text that is not a
        ' number.
        Return Val(Values(I))
    End Function

    ''' <summary>The value of a group code, 0 where the entity has none.</summary>
    Private Function Value(G As Dictionary(Of Integer, Double), Code As Integer) As Double
        ' A missing code reads as 0, e.g. an ARC without code 50 starts at angle 0.
        If G.ContainsKey(Code) Then Return G(Code)
        Return 0
    End Function

    Private Sub ReadEntity(Kind As String, Codes As List(Of Integer), Values As List(Of String), First As Integer, Last As Integer, ByRef InPolyline As Boolean)
        Dim G As New Dictionary(Of Integer, Double)
        Dim Layer As Integer = 0
        Dim LayerName As String = "0"
        ' Code 8 gives the layer name, "0" if absent; for every other code the first occurrence
        ' wins, which is why the repeated vertex codes of an LWPOLYLINE are read again from the
        ' raw pairs below.
        For I As Integer = First To Last - 1
            If Codes(I) = 8 Then
                LayerName = Values(I)
            ElseIf Not G.ContainsKey(Codes(I)) Then
                G(Codes(I)) = Num(Values, I)
            End If
        Next
        ' SEQEND only closes a vertex sequence, so it does not register a layer.
        If Kind <> "SEQEND" Then Layer = LayerIndex(LayerName)
        Select Case Kind
            Case "POINT"
                Grow(PointArray, ArrTot_Points)
                PointArray(ArrTot_Points).x = CLng(Value(G, 10) * Units)
                PointArray(ArrTot_Points).y = CLng(Value(G, 20) * Units)
                PointArray(ArrTot_Points).Layer = Layer
                Extent(Value(G, 10) * Units, Value(G, 20) * Units)
                ArrTot_Points += 1
            Case "LINE"
                Grow(LineArray, ArrTot_Lines)
                LineArray(ArrTot_Lines).X0 = CLng(Value(G, 10) * Units)
                LineArray(ArrTot_Lines).Y0 = CLng(Value(G, 20) * Units)
                LineArray(ArrTot_Lines).X1 = CLng(Value(G, 11) * Units)
                LineArray(ArrTot_Lines).Y1 = CLng(Value(G, 21) * Units)
                LineArray(ArrTot_Lines).Layer = Layer
                Extent(Value(G, 10) * Units, Value(G, 20) * Units)
                Extent(Value(G, 11) * Units, Value(G, 21) * Units)
                ArrTot_Lines += 1
            Case "CIRCLE", "ARC"
                Dim A As DXFArc
                A.x = CLng(Value(G, 10) * Units)
                A.y = CLng(Value(G, 20) * Units)
                A.R = CLng(Value(G, 40) * Units)
                A.A1 = Deg2Rad(Value(G, 50))
                ' Degrees in the file become radians; a circle gets 360 as its end so that it
                ' sweeps fully from a start of 0.
                A.A2 = Deg2Rad(If(Kind = "ARC", Value(G, 51), 360))
                A.Layer = Layer
                ' The extent covers the full circle's square even for an arc, e.g. centre (10000,
                ' 0) with R 5000 adds (5000, -5000) and (15000, 5000).
                Extent(A.x - A.R, A.y - A.R)
                Extent(A.x + A.R, A.y + A.R)
                If Kind = "ARC" Then
                    Grow(ArcArray, ArrTot_Arcs)
                    ArcArray(ArrTot_Arcs) = A
                    ArrTot_Arcs += 1
                Else
                    Grow(CircleArray, ArrTot_Circles)
                    CircleArray(ArrTot_Circles) = A
                    ArrTot_Circles += 1
                End If
            Case "ELLIPSE"
                Grow(EllipseArray, ArrTot_Ellipses)
                Dim E As DXFEllipse
                E.xC = CLng(Value(G, 10) * Units)
                E.yC = CLng(Value(G, 20) * Units)
                E.xM = CLng(Value(G, 11) * Units)
                E.yM = CLng(Value(G, 21) * Units)
                ' R is a ratio and A1, A2 are already radians, so none of them is scaled; without
                ' code 42 the end defaults to 2π instead of Value's 0, which gives a whole
                ' ellipse.
                E.R = Value(G, 40)
                E.A1 = Value(G, 41)
                E.A2 = If(G.ContainsKey(42), Value(G, 42), 2 * Math.PI)
                E.Layer = Layer
                ' The whole ellipse's own extent: x = xM cos t - R yM sin t reaches Sqrt(xM^2 + (R yM)^2).
                Dim HalfX As Double = Math.Sqrt(CDbl(E.xM) ^ 2 + (E.R * E.yM) ^ 2), HalfY As Double = Math.Sqrt(CDbl(E.yM) ^ 2 + (E.R * E.xM) ^ 2)
                Extent(E.xC - HalfX, E.yC - HalfY)
                Extent(E.xC + HalfX, E.yC + HalfY)
                EllipseArray(ArrTot_Ellipses) = E
                ArrTot_Ellipses += 1
            Case "LWPOLYLINE"
                ' Bit 1 of code 70 marks the polyline as closed, e.g. 1 or 129.
                StartPolyline(Layer, (CInt(Value(G, 70)) And 1) <> 0)
                For I As Integer = First To Last - 1
                    Select Case Codes(I)
                        ' Each code 10 opens a vertex with y 0 and no bulge; the 20 and 42 that
                        ' follow fill in that newest vertex.
                        Case 10
                            AddVertex(Num(Values, I), 0, 0, Layer)
                        Case 20
                            VertexArray(ArrTot_Vertexes - 1).y = CLng(Num(Values, I) * Units)
                            ' The extent waits for the y and uses the stored values, which are
                            ' already scaled.
                            Extent(VertexArray(ArrTot_Vertexes - 1).x, VertexArray(ArrTot_Vertexes - 1).y)
                        Case 42
                            VertexArray(ArrTot_Vertexes - 1).B = Num(Values, I)
                    End Select
                Next
                ' Vertex2 closes the range at the last vertex added.
                PolylineArray(ArrTot_Polylines - 1).Vertex2 = ArrTot_Vertexes - 1
            Case "POLYLINE"
                StartPolyline(Layer, (CInt(Value(G, 70)) And 1) <> 0)
                ' The VERTEX records that follow are attached to this polyline.
                InPolyline = True
            Case "VERTEX"
                If InPolyline Then
                    AddVertex(Value(G, 10), Value(G, 20), Value(G, 42), Layer)
                    Extent(Value(G, 10) * Units, Value(G, 20) * Units)
                    ' Each vertex extends the open polyline's range; a VERTEX read while
                    ' InPolyline is False is ignored.
                    PolylineArray(ArrTot_Polylines - 1).Vertex2 = ArrTot_Vertexes - 1
                End If
            Case "SEQEND"
                InPolyline = False
            Case "TEXT", "MTEXT"
                ' Texts are only counted.
                ArrTot_Texts += 1
        End Select
    End Sub

    Private Sub StartPolyline(Layer As Integer, Closed As Boolean)
        Grow(PolylineArray, ArrTot_Polylines)
        ' The range starts empty, with Vertex2 one below Vertex1, until vertices are added.
        PolylineArray(ArrTot_Polylines).Vertex1 = ArrTot_Vertexes
        PolylineArray(ArrTot_Polylines).Vertex2 = ArrTot_Vertexes - 1
        PolylineArray(ArrTot_Polylines).closed = Closed
        PolylineArray(ArrTot_Polylines).Layer = Layer
        ArrTot_Polylines += 1
    End Sub

    Private Sub AddVertex(x As Double, y As Double, B As Double, Layer As Integer)
        Grow(VertexArray, ArrTot_Vertexes)
        ' Callers pass drawing units, and the values are scaled by Units here.
        VertexArray(ArrTot_Vertexes).x = CLng(x * Units)
        VertexArray(ArrTot_Vertexes).y = CLng(y * Units)
        VertexArray(ArrTot_Vertexes).B = B
        VertexArray(ArrTot_Vertexes).Layer = Layer
        ArrTot_Vertexes += 1
    End Sub

End Module
