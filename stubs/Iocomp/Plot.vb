' Replaces the commercial Iocomp plotting library, which no registry serves: the chart control,
' drawing its title, both axes with titles and tick labels, and each channel's points joined.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports Iocomp.Classes

Namespace Iocomp.Instrumentation.Plotting

    Public Class Plot
        Inherits Control

        Public ReadOnly Property Channels As New List(Of PlotChannelTraceXY)
        ''' <summary>
        ''' OnPaint reads none of these three lists: it draws no data cursor or legend and places
        ''' the plot area at fixed margins, whereas the Iocomp plot draws its data cursors and
        ''' legends.
        ''' </summary>
        Public ReadOnly Property DataCursors As New List(Of PlotDataCursorXY)
        Public ReadOnly Property DataViews As New List(Of PlotDataView)
        Public ReadOnly Property Labels As New List(Of PlotLabelBasic)
        Public ReadOnly Property Legends As New List(Of PlotLegendBasic)
        Public ReadOnly Property XAxes As New List(Of PlotXAxis)
        Public ReadOnly Property YAxes As New List(Of PlotYAxis)

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Public Sub LoadingBegin()
            SuspendLayout()
        End Sub

        Public Sub LoadingEnd()
            ResumeLayout()
            Invalidate()
        End Sub

        ''' <summary>
        ''' The range an axis shows: its fixed Min, Span and Interval, or, when it tracks, the
        ''' data's range widened to whole steps of 1, 2 or 5 times a power of ten.
        ''' </summary>
        Private Shared Sub AxisRange(ByVal axis As PlotAxis, ByVal values As IEnumerable(Of Single),
                                     ByRef low As Double, ByRef high As Double, ByRef stepSize As Double)
            If Not axis.Tracking OrElse Not values.Any() Then
                low = axis.Min
                high = axis.Min + axis.Span
                stepSize = axis.Interval
                Return
            End If
            low = values.Min()
            high = values.Max()
            If high - low < 0.000000001 Then
                low -= 1
                high += 1
            End If
            Dim rough As Double = (high - low) / 5
            Dim power As Double = Math.Pow(10, Math.Floor(Math.Log10(rough)))
            stepSize = power * If(rough / power <= 1, 1, If(rough / power <= 2, 2, If(rough / power <= 5, 5, 10)))
            low = Math.Floor(low / stepSize) * stepSize
            high = Math.Ceiling(high / stepSize) * stepSize
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If XAxes.Count = 0 OrElse YAxes.Count = 0 Then Return
            Dim g As Graphics = e.Graphics
            Dim points As List(Of PointF) = Channels.SelectMany(Function(c) c.Points).ToList()
            Dim x0, x1, xStep, y0, y1, yStep As Double
            AxisRange(XAxes(0), points.Select(Function(p) p.X), x0, x1, xStep)
            AxisRange(YAxes(0), points.Select(Function(p) p.Y), y0, y1, yStep)
            Dim area As New Rectangle(70, 30, Width - 90, Height - 80)
            Dim toScreen = Function(x As Double, y As Double) New PointF(
                CSng(area.Left + (x - x0) / (x1 - x0) * area.Width), CSng(area.Bottom - (y - y0) / (y1 - y0) * area.Height))

            Using centre As New StringFormat With {.Alignment = StringAlignment.Center}
                If Labels.Count > 0 Then g.DrawString(Labels(0).Text, Font, Brushes.Black, Width / 2.0F, 8, centre)
                g.DrawRectangle(Pens.Black, area)
                Dim k As Integer
                For k = 0 To CInt(Math.Round((x1 - x0) / xStep))
                    Dim p As PointF = toScreen(x0 + k * xStep, y0)
                    g.DrawLine(Pens.Black, p.X, p.Y, p.X, p.Y + 4)
                    g.DrawString((x0 + k * xStep).ToString("G6"), Font, Brushes.Black, p.X, p.Y + 5, centre)
                Next
                For k = 0 To CInt(Math.Round((y1 - y0) / yStep))
                    Dim p As PointF = toScreen(x0, y0 + k * yStep)
                    g.DrawLine(Pens.Black, p.X - 4, p.Y, p.X, p.Y)
                    g.DrawString((y0 + k * yStep).ToString("G6"), Font, Brushes.Black, p.X - 6 - g.MeasureString((y0 + k * yStep).ToString("G6"), Font).Width, p.Y - 7)
                Next
                g.DrawString(XAxes(0).Title.Text, Font, Brushes.Black, area.Left + area.Width / 2.0F, area.Bottom + 24, centre)
                Dim state = g.Save()
                g.TranslateTransform(2, area.Top + area.Height / 2.0F)
                g.RotateTransform(-90)
                g.DrawString(YAxes(0).Title.Text, Font, Brushes.Black, 0, 0, centre)
                g.Restore(state)
            End Using

            g.SetClip(area)
            For Each channel In Channels.Where(Function(c) c.Trace.Visible AndAlso c.Points.Count > 0)
                Dim screen As PointF() = channel.Points.Select(Function(p) toScreen(p.X, p.Y)).ToArray()
                Using pen As New Pen(channel.Color, 2)
                    If screen.Length > 1 Then g.DrawLines(pen, screen)
                    For Each p In screen
                        g.DrawRectangle(pen, p.X - 2, p.Y - 2, 4, 4)
                    Next
                End Using
            Next
        End Sub

    End Class

End Namespace
