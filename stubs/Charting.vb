''' <summary>
''' STAND-IN for the chart control of System.Windows.Forms.DataVisualization, which Mono holds only
''' as methods that throw and no registry serves: the members the options dialog calls, and a plain
''' drawing of each series as lines between its points on its chart area's axes.
''' </summary>
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum

    Public Enum SeriesChartType
        Line
        Spline
    End Enum

    Public Enum ChartValueType
        Auto
        Int32
        [Double]
    End Enum

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property Interval As Double
    End Class

    Public Class Axis
        Public Property Crossing As Double
        Public Property Enabled As AxisEnabled
        Public Property Interval As Double
        Public Property MajorGrid As New Grid
        Public Property MinorGrid As New Grid
        Public Property MajorTickMark As New Grid
        ''' <summary>
        ''' This stub defaults Maximum to 100 and Minimum to 0, whereas the library's Axis defaults
        ''' both to NaN and scales them to the data; OnPaint here never autoscales.
        ''' </summary>
        Public Property Maximum As Double = 100
        Public Property Minimum As Double
        Public Property Title As String = ""
    End Class

    Public Class ChartArea
        Public Property Name As String = ""
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property AxisX2 As New Axis
        Public Property AxisY2 As New Axis
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()

        Public Sub New(X As Double, Y As Double)
            XValue = X
            YValues = {Y}
        End Sub
    End Class

    Public Class Series
        Public Property Name As String = ""
        Public Property ChartArea As String = ""
        Public Property ChartType As SeriesChartType
        Public Property Legend As String = ""
        Public Property XValueType As ChartValueType
        Public Property YValueType As ChartValueType
        Public ReadOnly Property Points As New List(Of DataPoint)
    End Class

    Public Class SeriesCollection
        Inherits Global.System.Collections.ObjectModel.Collection(Of Series)

        Default Public Overloads ReadOnly Property Item(Name As String) As Series
            Get
                For Each S As Series In Me
                    If S.Name = Name Then Return S
                Next
                Throw New InvalidOperationException("No series " & Name)
            End Get
        End Property
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Series As New SeriesCollection

        Public Sub New()
            DoubleBuffered = True
            BackColor = Drawing.Color.White
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ''' <summary>
        ''' Unlike the library, this draws only a frame, the two axis titles and straight lines for
        ''' each series with two or more points, ignoring ChartType, grids, intervals and legends.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Const M As Integer = 30
            Dim W As Integer = Width - 2 * M, H As Integer = Height - 2 * M
            If W <= 0 OrElse H <= 0 Then Return
            For Each S As Series In Series
                Dim A As ChartArea = Nothing
                For Each C As ChartArea In ChartAreas
                    If C.Name = S.ChartArea Then A = C
                Next
                If A Is Nothing OrElse S.Points.Count < 2 Then Continue For
                e.Graphics.DrawRectangle(Drawing.Pens.Gray, M, M, W, H)
                e.Graphics.DrawString(A.AxisX.Title, Font, Drawing.Brushes.Black, M, Height - M + 4)
                e.Graphics.DrawString(A.AxisY.Title, Font, Drawing.Brushes.Black, 2, 2)
                Dim Pts(S.Points.Count - 1) As Drawing.PointF
                For I As Integer = 0 To S.Points.Count - 1
                    Pts(I).X = CSng(M + W * (S.Points(I).XValue - A.AxisX.Minimum) / (A.AxisX.Maximum - A.AxisX.Minimum))
                    Pts(I).Y = CSng(M + H - H * (S.Points(I).YValues(0) - A.AxisY.Minimum) / (A.AxisY.Maximum - A.AxisY.Minimum))
                Next
                e.Graphics.DrawLines(Drawing.Pens.Blue, Pts)
            Next
        End Sub
    End Class

End Namespace
