' Stand-in for System.Windows.Forms.DataVisualization.Charting (the chart control), for Race under Mono,
' whose own assembly is empty shells. Only the types and members FormMain uses. It keeps what is put in
' (areas, legends, series and their points) and paints each series as lines or dots, scaled to the
' axis Minimum/Maximum where set, else to the points' range, with the legend texts at the right.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Point
        Line
    End Enum

    Public Enum DateTimeIntervalType
        Auto
        Number
        Hours
    End Enum

    Public Enum IntervalAutoMode
        VariableCount
    End Enum

    Public Enum ChartDashStyle
        Dot
    End Enum

    Public Enum TickMarkStyle
        InsideArea
    End Enum

    Public Enum ChartColorPalette
        EarthTones
    End Enum

    Public Enum ChartValueType
        DateTime
    End Enum

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Legends As New ChartNamedElementCollection(Of Legend)
        Public ReadOnly Property Series As New SeriesCollection
        ''' <summary>
        ''' Palette is kept but never read; series colours come from the fixed Colors list by index,
        ''' whereas the real chart colours series from its Palette.
        ''' </summary>
        Public Property Palette As ChartColorPalette

        Private Shared ReadOnly Colors As Color() = {Color.SteelBlue, Color.Orange, Color.ForestGreen, Color.Crimson,
            Color.MediumPurple, Color.SaddleBrown, Color.HotPink, Color.Gray, Color.Olive, Color.DarkCyan}

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
            AddHandler DataPointCollection.Changed, AddressOf Invalidate
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim plot As New Rectangle(40, 10, Math.Max(1, Width * 4 \ 5 - 50), Math.Max(1, Height - 30))
            g.DrawRectangle(Pens.Black, plot)
            Dim pts = Series.SelectMany(Function(s) s.Points).Where(Function(p) Not Double.IsNaN(p.YValues(0))).ToList()
            If pts.Count = 0 Then Return
            ' Only the first area's AxisY is used. AxisX limits, grids, tick marks and label
            ' formats are ignored here, while the real chart honours them.
            Dim axisY As Axis = If(ChartAreas.Count > 0, ChartAreas(0).AxisY, New Axis())
            Dim x0 As Double = pts.Min(Function(p) p.XValue), x1 As Double = pts.Max(Function(p) p.XValue)
            Dim y0 As Double = If(Double.IsNaN(axisY.Minimum), pts.Min(Function(p) p.YValues(0)), axisY.Minimum)
            Dim y1 As Double = If(Double.IsNaN(axisY.Maximum), pts.Max(Function(p) p.YValues(0)), axisY.Maximum)
            If x1 = x0 Then x1 = x0 + 1
            If y1 = y0 Then y1 = y0 + 1
            g.DrawString(y0.ToString("0.##"), Font, Brushes.Black, 0, If(axisY.IsReversed, plot.Top, plot.Bottom - Font.Height))
            g.DrawString(y1.ToString("0.##"), Font, Brushes.Black, 0, If(axisY.IsReversed, plot.Bottom - Font.Height, plot.Top))
            g.SetClip(plot)
            ' Every series is drawn in one plot whatever its ChartArea says, whereas the real
            ' chart draws each series in the area it names.
            For i As Integer = 0 To Series.Count - 1
                Dim s As Series = Series(i)
                Using pen As New Pen(Colors(i Mod Colors.Length), Math.Max(1, s.BorderWidth))
                    Dim last As PointF? = Nothing
                    For Each p As DataPoint In s.Points
                        If Double.IsNaN(p.YValues(0)) Then Continue For
                        Dim fy As Double = (p.YValues(0) - y0) / (y1 - y0)
                        If Not axisY.IsReversed Then fy = 1 - fy
                        Dim pt As New PointF(CSng(plot.Left + (p.XValue - x0) / (x1 - x0) * plot.Width),
                                             CSng(plot.Top + fy * plot.Height))
                        If s.ChartType = SeriesChartType.Line AndAlso last.HasValue Then
                            g.DrawLine(pen, last.Value, pt)
                        ElseIf s.ChartType = SeriesChartType.Point Then
                            g.FillEllipse(pen.Brush, pt.X - 3, pt.Y - 3, 6, 6)
                        End If
                        last = pt
                    Next
                End Using
            Next
            g.ResetClip()
            ' A legend entry is drawn for every series whatever the Legends collection or the
            ' series' Legend holds, unlike the real chart, which draws legends only from its
            ' Legends collection.
            For i As Integer = 0 To Series.Count - 1
                Using b As New SolidBrush(Colors(i Mod Colors.Length))
                    g.DrawString(If(String.IsNullOrEmpty(Series(i).LegendText), Series(i).Name, Series(i).LegendText),
                                 Font, b, plot.Right + 10, plot.Top + i * (Font.Height + 2))
                End Using
            Next
        End Sub
    End Class

    ' Add(item), index by position or by Name.
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim found As T = Me.FirstOrDefault(Function(x) x.Name = name)
                If found Is Nothing Then Throw New ArgumentException("No chart element named '" & name & "'.")
                Return found
            End Get
        End Property
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            MyBase.InsertItem(index, item)
            DataPointCollection.OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            DataPointCollection.OnChanged()
        End Sub
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisX2 As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public ReadOnly Property Position As New ElementPosition
    End Class

    Public Class Legend
        Inherits ChartNamedElement
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property Height As Single
        Public Property Width As Single
    End Class

    Public Class Axis
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsReversed As Boolean
        Public Property IsStartedFromZero As Boolean = True
        Public Property Crossing As Double = Double.NaN
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property MinorTickMark As New TickMark
    End Class

    Public Class LabelStyle
        Public Property Format As String = ""
    End Class

    Public Class Grid
        Public Property Enabled As Boolean
        Public Property Interval As Double
        Public Property IntervalType As DateTimeIntervalType
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle
    End Class

    Public Class TickMark
        Inherits Grid
        Public Property TickMarkStyle As TickMarkStyle
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property ChartType As SeriesChartType
        Public Property BorderWidth As Integer = 1
        Public Property XValueType As ChartValueType
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        ' Charts repaint when series or points come or go.
        Friend Shared Event Changed()

        Friend Shared Sub OnChanged()
            RaiseEvent Changed()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            OnChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnChanged()
        End Sub

        ' A Date x is kept as an OLE date number; a null y (DBNull) as NaN, which is not drawn.
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim x As Double = If(TypeOf xValue Is Date, CDate(xValue).ToOADate(), Convert.ToDouble(xValue))
            Dim ys As Double() = yValue.Select(Function(y) If(y Is Nothing OrElse TypeOf y Is DBNull, Double.NaN, Convert.ToDouble(y))).ToArray()
            Add(New DataPoint With {.XValue = x, .YValues = ys})
            Return Count - 1
        End Function
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

End Namespace
