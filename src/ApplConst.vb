''' <summary>
''' The program's shared state and its configuration, read from and written to one plain
''' "Key=Value" file in the folder that My.Resources.SettingsPath names.
''' </summary>
Public Module ApplConst

    ''' <summary>
    ''' The single value 0, so ActivePrg, which nothing in this module assigns, holds CONTROL from
    ''' the start.
    ''' </summary>
    Public Enum ProgCode
        CONTROL = 0
    End Enum

    ''' <summary>
    ''' Saved and read as its number under the GreyMode key, with Grey256 as the default.
    ''' </summary>
    Public Enum GreyType
        Grey256 = 0
        ColorMap8 = 1
    End Enum

    ''' <summary>
    ''' Like the other enums here, UpdateCfg saves it as CInt of the value and ReadCfg reads it back
    ''' through GetN, so the file stores the number, e.g. CANNY_Edge as 2, not the name.
    ''' </summary>
    Public Enum TraceType
        D2T_NQE = 0
        JARVIS_March = 1
        CANNY_Edge = 2
        NC2CL_NQE = 3
    End Enum

    ''' <summary>
    ''' The default is Horizontal, stored as 2 under PatternMode.
    ''' </summary>
    Public Enum PatternType
        [Single] = 0
        Sinusoidal = 1
        Horizontal = 2
    End Enum

    ''' <summary>
    ''' Stored under VectSorted; XY (0) is the default.
    ''' </summary>
    Public Enum SortType
        XY = 0
        X = 1
        Y = 2
        No = 3
    End Enum

    ''' <summary>
    ''' Filled by Appl_Sub.FindDrawArea, which always gives Power two entries.
    ''' </summary>
    Public Structure GCodeLimit
        ''' <summary>Draw area in mm.</summary>
        Dim Area As RectangleF
        ''' <summary>Power(0) the lowest and Power(1) the highest S found.</summary>
        Dim Power() As Integer
    End Structure

    Public Structure PowerCurveType
        Dim Name As String
        Dim Map() As Integer
    End Structure

    ''' <summary>
    ''' When this is Nothing, Grbl.Connect does not tell the main window about the connection.
    ''' </summary>
    Public F_Main As frmMain
    Public ActivePrg As ProgCode
    Public SoftVer As String = ""

    Public originalImage As Bitmap
    Public LoadedImage As Bitmap
    Public adjustedImage As Bitmap
    Public AutoZoom As Boolean

    ' Configuration
    Public Culture As String
    Public GreyMode As GreyType
    Public ImgWidth As Single
    Public ImgHeight As Single
    Public Resolution As Single
    Public OriginX As Integer
    Public OriginY As Integer
    Public OriginBase As Integer
    Public TraceMode As TraceType
    Public PatternMode As PatternType
    Public DotMode As Boolean
    Public WhiteBorder As Boolean
    ''' <summary>
    ''' Eight levels, filled from the CMap key split at ";" and written back joined with ";", e.g.
    ''' the default 100;85;71;57;42;28;14;0.
    ''' </summary>
    Public CMap(7) As Integer
    Public MaxSpeed As Integer
    ''' <summary>
    ''' Each ReadCfg replaces these lists instead of filling them, so a reference taken to an old
    ''' list does not see later configuration.
    ''' </summary>
    Public Header As New List(Of String)
    Public Footer As New List(Of String)
    Public Profiles As New List(Of String)
    Public Curves As New List(Of String)
    Public PowerCurve As PowerCurveType
    ''' <summary>
    ''' True means GRBL; ReadCfg can make it False only when the licence check grants Option1, and
    ''' Grbl.Connect resets it from the controller's welcome line.
    ''' </summary>
    Public FirmwareGRBL As Boolean
    Public Arduino As Integer
    Public Firmware As String
    Public FirmwareID As String
    Public FirmwareVersion As String
    Public OptimizedBorder As Integer
    ''' <summary>
    ''' Nine entries, 0 to 8, from the LookupTable key; the default runs from 255 down to 0 in steps
    ''' of 32.
    ''' </summary>
    Public LookupTable(8) As Integer
    Public ColorMap As String
    Public OrtoScan As Boolean
    Public VectResol As Single
    Public VectSorted As SortType
    Public FullResG As Boolean
    Public FullResPix As Integer
    Public ContourOnly As Boolean
    Public VectThreshold As Integer
    Public Histeresis As Single
    Public ArcResol As Single
    Public ArcApprox As Boolean

    ''' <summary>
    ''' Raw file contents with case-insensitive keys; each key keeps every value it meets, in file
    ''' order, because list settings such as Header are written as repeated Key=Value lines.
    ''' </summary>
    Private Cfg As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

    ''' <summary>The configuration file, inside the folder that My.Resources.SettingsPath names.</summary>
    Public Function CfgFile() As String
        ' SettingsPath is split at "\" and its levels are rejoined with Path.Combine, so the
        ' platform's own separator joins them, then the file name is appended.
        Return IO.Path.Combine(IO.Path.Combine(My.Resources.SettingsPath.Split("\"c)), "RobotLaser.cfg")
    End Function

    Private Function GetS(Key As String, Def As String) As String
        ' For a repeated key only the first value counts.
        If Cfg.ContainsKey(Key) Then Return Cfg(Key)(0)
        Return Def
    End Function

    Private Function GetL(Key As String, ParamArray Def() As String) As List(Of String)
        ' A key missing from the file gives the defaults; a key present only as an empty line,
        ' which is how PutList writes an empty list, gives an empty list instead of the defaults.
        If Not Cfg.ContainsKey(Key) Then Return New List(Of String)(Def)
        Dim L As New List(Of String)
        For Each Item As String In Cfg(Key)
            If Item <> "" Then L.Add(Item)
        Next
        Return L
    End Function

    Private Function GetN(Key As String, Def As Double) As Double
        ' The default is formatted with the invariant culture, so Val, which reads a period as the
        ' decimal mark in any culture, parses it back; Val stops at the first character it cannot
        ' use, so "12mm" gives 12 and plain text gives 0.
        Return Val(GetS(Key, Def.ToString(Globalization.CultureInfo.InvariantCulture)))
    End Function

    Private Function GetB(Key As String, Def As Boolean) As Boolean
        ' Only text equal to True.ToString ("True") reads as True; an absent key returns Def's own
        ' text and so gives Def.
        Return GetS(Key, Def.ToString) = True.ToString
    End Function

    ''' <summary>
    ''' Reads the configuration file; with Defaults, or when there is no file, every value takes
    ''' its default.
    ''' </summary>
    Public Sub ReadCfg(Defaults As Boolean)
        ' Clearing first means Defaults = True, or a missing file, leaves every Get call on its
        ' default.
        Cfg.Clear()
        If Not Defaults AndAlso IO.File.Exists(CfgFile()) Then
            For Each Line As String In IO.File.ReadAllLines(CfgFile())
                Dim Eq As Integer = Line.IndexOf("="c)
                ' Eq > 0 skips lines with no "=" and lines that start with one; the key is trimmed
                ' but the value keeps its spacing, e.g. "Header= G21" stores " G21".
                If Eq > 0 Then
                    Dim Key As String = Line.Substring(0, Eq).Trim
                    If Not Cfg.ContainsKey(Key) Then Cfg(Key) = New List(Of String)
                    Cfg(Key).Add(Line.Substring(Eq + 1))
                End If
            Next
        End If
        Culture = GetS("Culture", "")
        ' The Double from GetN is converted with rounding for enum and Integer targets, so 2.6 in
        ' the file becomes 3.
        GreyMode = CInt(GetN("GreyMode", GreyType.Grey256))
        ImgWidth = GetN("ImgWidth", 100)
        ImgHeight = GetN("ImgHeight", 100)
        Resolution = GetN("Resolution", 0.1)
        OriginX = GetN("OriginX", 0)
        OriginY = GetN("OriginY", 0)
        OriginBase = GetN("OriginBase", 1)
        TraceMode = CInt(GetN("TraceMode", TraceType.D2T_NQE))
        PatternMode = CInt(GetN("PatternMode", PatternType.Horizontal))
        DotMode = GetB("DotMode", False)
        WhiteBorder = GetB("WhiteBorder", False)
        ' The default lists eight values, one for each CMap entry, and each one is read with Val.
        Dim A() As String = GetS("CMap", "100;85;71;57;42;28;14;0").Split(";"c)
        For I As Integer = 0 To 7
            CMap(I) = Val(A(I))
        Next
        MaxSpeed = GetN("MaxSpeed", 3000)
        Header = GetL("Header", "G21", "G90", "M4 S0")
        Footer = GetL("Footer", "M5", "G0 X0 Y0")
        Profiles = GetL("Profiles", "Wood : 800 : 1000 : 1 : 0 : 0 : 0", "Cardboard : 400 : 2500 : 1 : 0 : 0 : 0")
        Curves = GetL("Curves")
        ' Marlin is for a registered licence only: without it the program stays on GRBL.
        FirmwareGRBL = GetB("FirmwareGRBL", True) OrElse (AppDesc.Functionality And AppDesc.FunctionalityType.Option1) = 0
        Arduino = GetN("Arduino", 3)
        Firmware = GetS("Firmware", "")
        FirmwareID = GetS("FirmwareID", "")
        FirmwareVersion = GetS("FirmwareVersion", "")
        OptimizedBorder = GetN("OptimizedBorder", 5)
        A = GetS("LookupTable", "255;224;192;160;128;96;64;32;0").Split(";"c)
        For I As Integer = 0 To 8
            LookupTable(I) = Val(A(I))
        Next
        ' This has to come after the CMap loop, because its default is the CMap just read, joined
        ' with ";".
        ColorMap = GetS("ColorMap", String.Join(";", CMap))
        OrtoScan = GetB("OrtoScan", False)
        VectResol = GetN("VectResol", 0.1)
        VectSorted = CInt(GetN("VectSorted", SortType.XY))
        FullResG = GetB("FullResG", False)
        FullResPix = GetN("FullResPix", 2)
        ContourOnly = GetB("ContourOnly", False)
        VectThreshold = GetN("VectThreshold", 127)
        Histeresis = GetN("Histeresis", 8)
        ArcResol = GetN("ArcResol", 0.5)
        ArcApprox = GetB("ArcApprox", True)
        ' These values go straight into fields of Grbl, Source.Marlin and SerPort, and UpdateCfg
        ' reads them back from there.
        Grbl.GrblDynamicPower = GetB("GrblDynamicPower", True)
        Source.Marlin.LaserMode = GetB("LaserMode", True)
        Source.Marlin.M106Std = GetB("M106Std", True)
        Source.Marlin.Z0 = GetN("Z0", 0)
        Source.Marlin.Z255 = GetN("Z255", 0)
        Source.Marlin.ZFocus = GetN("ZFocus", 0)
        SerPort.SerialPortCfg = GetS("SerialPortCfg", "COM1,115200,None,8,One,None")
        SerPort.SerTimeOut = CSng(GetN("SerTimeOut", 2))
    End Sub

    ''' <summary>Writes the configuration back to its file.</summary>
    Public Sub UpdateCfg()
        ' Keys are written in a fixed order, one Key=Value line each; ReadCfg looks them up by
        ' name, so it does not depend on that order.
        Dim Out As New List(Of String)
        Put(Out, "Culture", Culture)
        Put(Out, "GreyMode", CInt(GreyMode))
        Put(Out, "ImgWidth", ImgWidth)
        Put(Out, "ImgHeight", ImgHeight)
        Put(Out, "Resolution", Resolution)
        Put(Out, "OriginX", OriginX)
        Put(Out, "OriginY", OriginY)
        Put(Out, "OriginBase", OriginBase)
        Put(Out, "TraceMode", CInt(TraceMode))
        Put(Out, "PatternMode", CInt(PatternMode))
        Put(Out, "DotMode", DotMode)
        Put(Out, "WhiteBorder", WhiteBorder)
        Put(Out, "CMap", String.Join(";", CMap))
        Put(Out, "MaxSpeed", MaxSpeed)
        PutList(Out, "Header", Header)
        PutList(Out, "Footer", Footer)
        PutList(Out, "Profiles", Profiles)
        PutList(Out, "Curves", Curves)
        Put(Out, "FirmwareGRBL", FirmwareGRBL)
        Put(Out, "Arduino", Arduino)
        Put(Out, "Firmware", Firmware)
        Put(Out, "FirmwareID", FirmwareID)
        Put(Out, "FirmwareVersion", FirmwareVersion)
        Put(Out, "OptimizedBorder", OptimizedBorder)
        Put(Out, "LookupTable", String.Join(";", LookupTable))
        Put(Out, "ColorMap", ColorMap)
        Put(Out, "OrtoScan", OrtoScan)
        Put(Out, "VectResol", VectResol)
        Put(Out, "VectSorted", CInt(VectSorted))
        Put(Out, "FullResG", FullResG)
        Put(Out, "FullResPix", FullResPix)
        Put(Out, "ContourOnly", ContourOnly)
        Put(Out, "VectThreshold", VectThreshold)
        Put(Out, "Histeresis", Histeresis)
        Put(Out, "ArcResol", ArcResol)
        Put(Out, "ArcApprox", ArcApprox)
        Put(Out, "GrblDynamicPower", Grbl.GrblDynamicPower)
        Put(Out, "LaserMode", Source.Marlin.LaserMode)
        Put(Out, "M106Std", Source.Marlin.M106Std)
        Put(Out, "Z0", Source.Marlin.Z0)
        Put(Out, "Z255", Source.Marlin.Z255)
        Put(Out, "ZFocus", Source.Marlin.ZFocus)
        Put(Out, "SerialPortCfg", SerPort.SerialPortCfg)
        Put(Out, "SerTimeOut", SerPort.SerTimeOut)
        ' CreateDirectory builds every missing level of the folder and does nothing when the
        ' folder exists; WriteAllLines then replaces the whole file.
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(IO.Path.GetFullPath(CfgFile())))
        IO.File.WriteAllLines(CfgFile(), Out)
    End Sub

    Private Sub Put(Out As List(Of String), Key As String, Value As Object)
        ' Invariant formatting writes 0.1 as "0.1" in any culture, which Val reads back, and
        ' writes Booleans as "True" or "False", which GetB compares against.
        Out.Add(Key & "=" & Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>A list is written one line an item; an empty list as one empty line, so that it stays empty.</summary>
    Private Sub PutList(Out As List(Of String), Key As String, L As List(Of String))
        If L.Count = 0 Then Put(Out, Key, "")
        For Each Item As String In L
            ' Items are trimmed on the way out, since ReadCfg keeps the spaces after "=".
            Put(Out, Key, Item.Trim)
        Next
    End Sub

    ''' <summary>Creates each folder level of Path, whose levels are split by Separator.</summary>
    Public Sub CreatePath(Path As String, Separator As String)
        Dim Current As String = ""
        ' RemoveEmptyEntries drops the empty levels that doubled or trailing separators leave;
        ' each level is combined onto the path built so far and created if absent.
        For Each Level As String In Path.Split(New String() {Separator}, StringSplitOptions.RemoveEmptyEntries)
            Current = IO.Path.Combine(Current, Level)
            If Not IO.Directory.Exists(Current) Then IO.Directory.CreateDirectory(Current)
        Next
    End Sub

End Module
