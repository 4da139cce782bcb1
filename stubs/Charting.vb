' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build throws
' NotImplementedException (Chart.BeginInit, DataPointCollection.AddXY, Chart.SaveImage). A plain
' chart that holds what Form1 gives it, draws each series as a line and redraws when what it holds
' changes; only the members that Form1 calls are here.
Imports System.Drawing
Imports System.Drawing.Imaging

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
    End Enum

    Public Enum MarkerStyle
        None
        Circle
    End Enum

    Public Class Axis
        Public Property Title As String
        Public Property IsMarginVisible As Boolean
    End Class

    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public ReadOnly Property AxisX As New Axis()
        Public ReadOnly Property AxisY As New Axis()
        Public ReadOnly Property CursorX As New Cursor()
        Public ReadOnly Property CursorY As New Cursor()

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class Legend
        Public Property Name As String
    End Class

    ''' <summary>A collection that tells its chart when what it holds changes, so that the chart redraws.</summary>
    Public Class ChartCollection(Of T)
        Inherits Global.System.Collections.ObjectModel.Collection(Of T)
        Friend Changed As Action

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Changed?.Invoke()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed?.Invoke()
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits ChartCollection(Of DataPoint)

        Public Function AddXY(xValue As Object, yValue As Object) As Integer
            Dim x As Double = If(TypeOf xValue Is Date, CDate(xValue).ToOADate(), CDbl(xValue))
            Add(New DataPoint With {.XValue = x, .YValues = {CDbl(yValue)}})
            Return Count - 1
        End Function
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartType As SeriesChartType
        Public Property LegendText As String
        Public Property MarkerSize As Integer
        Public Property MarkerStyle As MarkerStyle
        Public Property ChartArea As String
        Public Property Legend As String
        Public ReadOnly Property Points As New DataPointCollection()

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartCollection(Of Series)

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Points.Changed = Changed
            MyBase.InsertItem(index, item)
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    Public Class TitleCollection
        Inherits ChartCollection(Of String)
    End Class

    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Public ReadOnly Property ChartAreas As New Global.System.Collections.ObjectModel.Collection(Of ChartArea)()
        Public ReadOnly Property Series As New SeriesCollection()
        Public ReadOnly Property Titles As New TitleCollection()
        Public ReadOnly Property Legends As New Global.System.Collections.ObjectModel.Collection(Of Legend)()

        Public Sub New()
            Series.Changed = AddressOf Invalidate
            Titles.Changed = AddressOf Invalidate
        End Sub

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The file holds only this control's own drawing, so it lacks whatever the library's image
        ''' would show beyond what OnPaint draws.
        ''' </summary>
        Public Sub SaveImage(imageFileName As String, format As ImageFormat)
            Using image As New Bitmap(Width, Height)
                DrawToBitmap(image, New Rectangle(0, 0, Width, Height))
                image.Save(imageFileName, format)
            End Using
        End Sub

        ''' <summary>
        ''' Unlike the library's chart, this draws no axes, axis titles, legend or markers. It skips
        ''' any series with fewer than two points and scales each series to its own minimum and
        ''' maximum, not to a shared axis.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(Color.White)
            If Titles.Count > 0 Then e.Graphics.DrawString(Titles(0), Font, Brushes.Black, 4, 4)
            For Each s As Series In Series
                If s.Points.Count < 2 Then Continue For
                Dim minX = s.Points.Min(Function(p) p.XValue), maxX = s.Points.Max(Function(p) p.XValue)
                Dim minY = s.Points.Min(Function(p) p.YValues(0)), maxY = s.Points.Max(Function(p) p.YValues(0))
                Dim line = s.Points.Select(Function(p) New PointF(
                    CSng(20 + (Width - 40) * If(maxX = minX, 0.5, (p.XValue - minX) / (maxX - minX))),
                    CSng(Height - 20 - (Height - 40) * If(maxY = minY, 0.5, (p.YValues(0) - minY) / (maxY - minY))))).ToArray()
                e.Graphics.DrawLines(Pens.Blue, line)
            Next
        End Sub
    End Class

End Namespace
