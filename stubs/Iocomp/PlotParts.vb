' Replaces the commercial Iocomp plotting library, which no registry serves: the parts of a plot
' that SydeLix's designer code sets up and that IOCompPlot changes.
Imports System.Collections.Generic
Imports System.Drawing

Namespace Iocomp.Classes

    ''' <summary>What every part of a plot has: a name, a title and a place in the docking order.</summary>
    Public Class PlotObject
        Public Property Name As String
        Public Property TitleText As String
        Public Property DockOrder As Integer
        Public Property Visible As Boolean = True
    End Class

    Public Class PlotText
        Public Property Text As String = ""
    End Class

    Public Class PlotPen
        Public Property Color As Color = Color.Black
    End Class

    Public Class PlotFill
        Public ReadOnly Property Pen As New PlotPen
    End Class

    Public Class PlotHint
        Public ReadOnly Property Fill As New PlotFill
    End Class

    Public Class PlotTrace
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>A channel of (x, y) points, drawn joined in its colour.</summary>
    Public Class PlotChannelTraceXY
        Inherits PlotObject
        Public Property Color As Color = Color.Red
        Public ReadOnly Property Trace As New PlotTrace
        Public ReadOnly Property Points As New List(Of PointF)

        Public Sub Clear()
            Points.Clear()
        End Sub

        Public Sub AddXY(ByVal x As Double, ByVal y As Double)
            Points.Add(New PointF(CSng(x), CSng(y)))
        End Sub
    End Class

    Public Class PlotDataCursorXY
        Inherits PlotObject
        Public ReadOnly Property Hint As New PlotHint
    End Class

    Public Class PlotDataView
        Inherits PlotObject
    End Class

    ''' <summary>The plot's title line.</summary>
    Public Class PlotLabelBasic
        Inherits PlotObject
        Public Property Text As String = ""
    End Class

    Public Class PlotLegendBasic
        Inherits PlotObject
    End Class

    ''' <summary>
    ''' An axis either tracks the data (its range fitted to the points) or keeps the fixed range
    ''' Min to Min + Span with a tick every Interval.
    ''' </summary>
    Public Class PlotAxis
        Inherits PlotObject
        Public ReadOnly Property Title As New PlotText
        Public Property Tracking As Boolean = True
        Public Property Min As Double = 0
        Public Property Span As Double = 10
        Public Property Interval As Double = 1
    End Class

    Public Class PlotXAxis
        Inherits PlotAxis
    End Class

    Public Class PlotYAxis
        Inherits PlotAxis
    End Class

End Namespace
