' Stand-in for Steema TeeChart, the chart control that frmGraph shows: a small working replacement
' with only the members that frmMain calls. It keeps each series' points and paints them as plain
' lines with a header, axis titles, the first and last date and a legend at the bottom. Settings
' that change nothing in such a drawing (3-D, automatic axes, legend style and check boxes) are
' only kept.

Public Enum LegendStyles
    Series
End Enum

Public Enum LegendAlignments
    Bottom
End Enum

Public Class TChart
    Inherits Control

    Public ReadOnly Property Chart As New Chart
    Public ReadOnly Property Legend As New Legend
    Public ReadOnly Property Axes As New Axes

    Public Sub New()
        DoubleBuffered = True
        BackColor = Color.White
    End Sub

    Public ReadOnly Property Series(index As Integer) As Styles.FastLine
        Get
            Return Chart.Series(index)
        End Get
    End Property

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim plot As New Rectangle(60, 30, Width - 90, Height - 100)
        Dim centre As New StringFormat With {.Alignment = StringAlignment.Center}
        g.DrawString(Chart.Header.Text, Font, Brushes.Black, Width / 2.0F, 8, centre)
        g.DrawString(Axes.Left.Title.Caption, Font, Brushes.Black, 4, 12)
        g.DrawString(Axes.Bottom.Title.Caption, Font, Brushes.Black, plot.Left + plot.Width / 2.0F, plot.Bottom + 4, centre)
        g.DrawRectangle(Pens.Gray, plot)
        If plot.Width <= 0 OrElse plot.Height <= 0 Then Return

        Dim xs As New List(Of Double), ys As New List(Of Double)
        For Each line As Styles.FastLine In Chart.Series
            xs.AddRange(line.XValues)
            ys.AddRange(line.YValues)
        Next
        If xs.Count > 0 Then
            Dim xMin As Double = xs.Min, xSpan As Double = Math.Max(xs.Max - xMin, 1)
            Dim yMin As Double = ys.Min, ySpan As Double = Math.Max(ys.Max - yMin, 1)
            g.DrawString(yMin.ToString, Font, Brushes.Black, 4, plot.Bottom - 8)
            g.DrawString((yMin + ySpan).ToString, Font, Brushes.Black, 4, plot.Top - 8)
            g.DrawString(Date.FromOADate(xMin).ToString(Axes.Bottom.Labels.DateTimeFormat), Font, Brushes.Black, plot.Left, plot.Bottom + 4)
            g.DrawString(Date.FromOADate(xMin + xSpan).ToString(Axes.Bottom.Labels.DateTimeFormat), Font, Brushes.Black, plot.Right - 30, plot.Bottom + 4)
            For Each line As Styles.FastLine In Chart.Series
                Dim points As New List(Of PointF)
                For i As Integer = 0 To line.XValues.Count - 1
                    points.Add(New PointF(CSng(plot.Left + (line.XValues(i) - xMin) / xSpan * plot.Width),
                                          CSng(plot.Bottom - (line.YValues(i) - yMin) / ySpan * plot.Height)))
                Next
                Using pen As New Pen(line.Color, line.LinePen.Width)
                    If points.Count > 1 Then g.DrawLines(pen, points.ToArray)
                End Using
            Next
        End If

        Dim x As Single = plot.Left
        For Each line As Styles.FastLine In Chart.Series
            Using pen As New Pen(line.Color, 2)
                g.DrawLine(pen, x, Height - 32, x + 20, Height - 32)
            End Using
            g.DrawString(line.Title, Font, Brushes.Black, x + 24, Height - 39)
            x += 34 + g.MeasureString(line.Title, Font).Width
        Next
    End Sub
End Class

Public Class Chart
    Public ReadOnly Property Series As New List(Of Styles.FastLine)
    Public ReadOnly Property Aspect As New Aspect
    Public ReadOnly Property Header As New Drawing.TextShape
End Class

Public Class Aspect
    Public Property View3D As Boolean
End Class

Public Class Legend
    Public Property LegendStyle As LegendStyles
    Public Property Alignment As LegendAlignments
    Public Property CheckBoxes As Boolean
End Class

Public Class Axes
    Public ReadOnly Property Left As New Axis
    Public ReadOnly Property Bottom As New Axis
End Class

Public Class Axis
    Public Property Automatic As Boolean
    Public ReadOnly Property Title As New AxisTitle
    Public ReadOnly Property Labels As New AxisLabels
End Class

Public Class AxisTitle
    Public Property Caption As String = ""
End Class

Public Class AxisLabels
    Public Property DateTimeFormat As String = "d"
End Class

Namespace Drawing
    Public Class TextShape
        Public Property Text As String = ""
    End Class

    Public Class ChartPen
        Public Property Width As Integer = 1
    End Class
End Namespace

Namespace Styles
    Public Enum TreatNullsStyle
        DoNotPaint
    End Enum

    ''' <summary>
    ''' A line series. Creating one adds it to the chart's series; Add keeps a point, the date as
    ''' its OLE Automation value.
    ''' </summary>
    Public Class FastLine
        Public Property Title As String = ""
        Public Property Color As Color
        ''' <summary>
        ''' TreatNulls and ColorEach are only stored: this stub has no null points and draws each
        ''' series in one colour. TeeChart leaves gaps at null points under DoNotPaint and gives
        ''' each point its own colour when ColorEach is set.
        ''' </summary>
        Public Property TreatNulls As TreatNullsStyle
        Public Property ColorEach As Boolean
        Public ReadOnly Property LinePen As New Drawing.ChartPen
        Public ReadOnly Property XValues As New List(Of Double)
        Public ReadOnly Property YValues As New List(Of Double)

        Public Sub New(chart As Chart)
            chart.Series.Add(Me)
        End Sub

        Public Sub Add(x As Date, y As Double)
            XValues.Add(x.ToOADate)
            YValues.Add(y)
        End Sub
    End Class
End Namespace
