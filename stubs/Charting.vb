' Stand-in for the chart control of System.Windows.Forms.DataVisualization, which Mono leaves
' unimplemented and no registry serves for net48: only the members the form and its Designer
' call, drawn plainly. Text X values stand evenly spaced by their order and label the X axis.
Imports System.ComponentModel

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    <Flags()> Public Enum AreaAlignmentOrientations
        Vertical = 1
        Horizontal = 2
    End Enum

    Public Enum Docking
        Bottom
    End Enum

    Public Enum SeriesChartType
        FastLine
    End Enum

    Public Enum ScrollBarButtonStyles
        All
    End Enum

    Public Enum IntervalAutoMode
        FixedCount
    End Enum

    Public Class ChartNamedElement
        Public Property Name As String
    End Class

    ''' <summary>A list whose elements are also found by name, as Chart1.Series("SPEED").</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits List(Of T)

        ''' <summary>
        ''' A name that no element has gives Nothing here, through List.Find, unlike the library's
        ''' collection, which throws an ArgumentException.
        ''' </summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                Return Find(Function(element) element.Name = name)
            End Get
        End Property
    End Class

    ''' <summary>A rectangle in percent of its parent; Auto leaves the whole parent.</summary>
    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single

        Friend Function Within(ByVal parent As RectangleF) As RectangleF
            If Auto Then Return parent
            Return New RectangleF(parent.X + parent.Width * X / 100, parent.Y + parent.Height * Y / 100,
                                  parent.Width * Width / 100, parent.Height * Height / 100)
        End Function
    End Class

    Public Class Grid
        Public Property Enabled As Boolean
    End Class

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScrollBar
        Public Property ButtonStyle As ScrollBarButtonStyles
    End Class

    Public Class Cursor
        Public Property IsUserEnabled As Boolean
        Public Property IsUserSelectionEnabled As Boolean
    End Class

    Public Class Axis
        ''' <summary>NaN leaves the limit to the points.</summary>
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalAutoMode As IntervalAutoMode
        Public ReadOnly Property MajorGrid As New Grid With {.Enabled = True}
        Public ReadOnly Property MinorGrid As New Grid
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property ScrollBar As New AxisScrollBar
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property Visible As Boolean = True
        Public Property AlignmentOrientation As AreaAlignmentOrientations
        Public Property AlignWithChartArea As String
        Public Property BackColor As Color
        Public Property BackSecondaryColor As Color
        Public ReadOnly Property Position As New ElementPosition
        Public ReadOnly Property InnerPlotPosition As New ElementPosition
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property CursorX As New Cursor
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property Alignment As StringAlignment
        Public Property BackColor As Color
        Public Property Docking As Docking
        Public ReadOnly Property Position As New ElementPosition
    End Class

    Public Class DataPoint
        Public Property AxisLabel As String
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        ''' <summary>
        ''' This stub keeps only the text of the X value, as the label, and takes one Y value, while
        ''' the library's AddXY returns the new point's index, accepts several Y values and keeps
        ''' numeric X values as numbers.
        ''' </summary>
        Public Sub AddXY(ByVal xValue As Object, ByVal yValue As Object)
            Add(New DataPoint With {.AxisLabel = CStr(xValue), .YValues = {CDbl(yValue)}})
        End Sub

        ''' <summary>Replaces the points with one per row of the source, from the two named fields.</summary>
        Public Sub DataBind(ByVal dataSource As IEnumerable, ByVal xField As String, ByVal yFields As String, ByVal otherFields As String)
            ' Here otherFields is ignored and yFields is read as one field name, each row by late
            ' binding, while the library's DataBind takes a comma-separated list of Y fields and
            ' binds point properties from otherFields.
            Clear()
            For Each row As Object In dataSource
                AddXY(row(xField), row(yFields))
            Next
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        Public Property BorderWidth As Integer = 1
        Public Property Legend As String
        Public Property ToolTip As String
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private Shared ReadOnly Palette As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10)}

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As New ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)

        ' The form changes areas, axes and points without telling the chart, so it is redrawn
        ' a few times a second.
        Private WithEvents Refresher As New Timer With {.Interval = 250, .Enabled = True}

        Public Sub New()
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Sub Refresher_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Refresher.Tick
            Invalidate()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Refresher.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim legendText As New List(Of Series)
            For Each area As ChartArea In ChartAreas
                If Not area.Visible Then Continue For
                Dim drawn As List(Of Series) = Series.FindAll(Function(s) s.ChartArea = area.Name)
                DrawArea(e.Graphics, area, drawn)
                legendText.AddRange(drawn)
            Next
            ' Legend objects, with their docking and alignment, are not read here; every drawn
            ' series goes into one row along the bottom edge, while the library lays out each
            ' Legend element.
            Dim x As Single = Width / 3
            For Each s As Series In legendText
                Using p As New Pen(SeriesColor(s), s.BorderWidth)
                    e.Graphics.DrawLine(p, x, Height - 8, x + 20, Height - 8)
                End Using
                e.Graphics.DrawString(s.Name, Font, Brushes.Black, x + 24, Height - 15)
                x += 30 + e.Graphics.MeasureString(s.Name, Font).Width
            Next
        End Sub

        Private Function SeriesColor(ByVal s As Series) As Color
            Return Palette(Series.IndexOf(s) Mod Palette.Length)
        End Function

        Private Sub DrawArea(ByVal g As Graphics, ByVal area As ChartArea, ByVal drawn As List(Of Series))
            Dim plot As RectangleF = area.InnerPlotPosition.Within(area.Position.Within(New RectangleF(0, 0, Width, Height)))
            Dim values As New List(Of Double)
            Dim count As Integer = 0
            For Each s As Series In drawn
                values.AddRange(From p In s.Points Where Not Double.IsNaN(p.YValues(0)) AndAlso Not Double.IsInfinity(p.YValues(0)) Select p.YValues(0))
                count = Math.Max(count, s.Points.Count)
            Next
            ' Without set limits the Y range here is exactly the smallest and largest finite
            ' value, while the library by default rounds the range and starts it from zero.
            Dim low As Double = If(Double.IsNaN(area.AxisY.Minimum), If(values.Count > 0, values.Min(), 0), area.AxisY.Minimum)
            Dim high As Double = If(Double.IsNaN(area.AxisY.Maximum), If(values.Count > 0, values.Max(), 1), area.AxisY.Maximum)
            If high <= low Then high = low + 1
            Dimension(g, area, plot, low, high)

            Dim first As DataPoint = drawn.Where(Function(s) s.Points.Count > 0).Select(Function(s) s.Points(0)).FirstOrDefault()
            Dim last As DataPoint = drawn.Where(Function(s) s.Points.Count > 0).Select(Function(s) s.Points(s.Points.Count - 1)).FirstOrDefault()
            If first IsNot Nothing Then
                g.DrawString(first.AxisLabel, Font, Brushes.Black, plot.Left, plot.Bottom + 2)
                Dim size As SizeF = g.MeasureString(last.AxisLabel, Font)
                g.DrawString(last.AxisLabel, Font, Brushes.Black, plot.Right - size.Width, plot.Bottom + 2)
            End If

            Dim clip As Region = g.Clip
            g.SetClip(plot)
            For Each s As Series In drawn
                If s.Points.Count < 2 Then Continue For
                Dim line(s.Points.Count - 1) As PointF
                For i As Integer = 0 To s.Points.Count - 1
                    Dim y As Double = s.Points(i).YValues(0)
                    If Double.IsNaN(y) Then y = low
                    y = plot.Bottom - (y - low) / (high - low) * plot.Height
                    line(i) = New PointF(plot.Left + plot.Width * i / Math.Max(count - 1, 1),
                                         CSng(Math.Max(plot.Top - 10, Math.Min(plot.Bottom + 10, y))))
                Next
                Using p As New Pen(SeriesColor(s), s.BorderWidth)
                    g.DrawLines(p, line)
                End Using
            Next
            g.Clip = clip
        End Sub

        ''' <summary>The frame, the grids and the Y labels of one area.</summary>
        Private Sub Dimension(ByVal g As Graphics, ByVal area As ChartArea, ByVal plot As RectangleF, ByVal low As Double, ByVal high As Double)
            Dim stepY As Double = area.AxisY.Interval
            If stepY <= 0 OrElse (high - low) / stepY > 50 Then stepY = (high - low) / 5
            Dim stepX As Single = plot.Width / 5
            For i As Integer = 0 To 10
                Dim major As Boolean = i Mod 2 = 0
                Dim x As Single = plot.Left + stepX * i / 2
                If x <= plot.Right AndAlso If(major, area.AxisX.MajorGrid.Enabled, area.AxisX.MinorGrid.Enabled) Then
                    g.DrawLine(If(major, Pens.Gray, Pens.LightGray), x, plot.Top, x, plot.Bottom)
                End If
            Next
            Dim value As Double = low
            Dim half As Integer = 0
            While value <= high + stepY / 1000
                Dim y As Single = CSng(plot.Bottom - (value - low) / (high - low) * plot.Height)
                Dim major As Boolean = half Mod 2 = 0
                If If(major, area.AxisY.MajorGrid.Enabled, area.AxisY.MinorGrid.Enabled) Then
                    g.DrawLine(If(major, Pens.Gray, Pens.LightGray), plot.Left, y, plot.Right, y)
                End If
                If major AndAlso area.AxisY.LabelStyle.Enabled Then
                    Dim label As String = Math.Round(value, 6).ToString()
                    g.DrawString(label, Font, Brushes.Black, plot.Left - g.MeasureString(label, Font).Width, y - Font.Height / 2)
                End If
                value += stepY / 2
                half += 1
            End While
            g.DrawRectangle(Pens.Black, plot.X, plot.Y, plot.Width, plot.Height)
        End Sub

    End Class

End Namespace
