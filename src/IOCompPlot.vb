Imports Iocomp.Instrumentation.Plotting

''' <summary>
''' Tracking styles of a plot axis. With tsData an axis that tracks keeps its range fitted to the
''' data points.
''' </summary>
Public Class PlotControl
    Public Enum TrackingStyleEnum
        tsData
    End Enum
End Class

''' <summary>
''' Singleton wrapper around the plot control on frmMain: its first channel, first label and first
''' X and Y axes. frmMain binds the control through ControlObject in its Load handler.
''' </summary>
Public Class IOCompPlot

    Private Shared singleInstance As IOCompPlot

    Private Sub New()
        ' singleton so need to hide initialisation of the object
    End Sub

    Public Shared ReadOnly Property Instance() As IOCompPlot
        Get
            If (singleInstance Is Nothing) Then
                singleInstance = New IOCompPlot()
            End If
            Return singleInstance
        End Get
    End Property

    Public Property ControlObject() As Plot

    Public Property XTrackingStyle() As PlotControl.TrackingStyleEnum

    Public Sub ClearPlot()
        ControlObject.Channels(0).Clear()
        ControlObject.Invalidate()
    End Sub

    Public Sub AddDataPoint(ByVal x As Double, ByVal y As Double)
        ControlObject.Channels(0).AddXY(x, y)
        ControlObject.Invalidate()
    End Sub

    Public WriteOnly Property PlotTitle() As String
        Set(ByVal value As String)
            ControlObject.Labels(0).Text = value
        End Set
    End Property

    Public WriteOnly Property XLabel() As String
        Set(ByVal value As String)
            ControlObject.XAxes(0).Title.Text = value
        End Set
    End Property

    Public WriteOnly Property YLabel() As String
        Set(ByVal value As String)
            ControlObject.YAxes(0).Title.Text = value
        End Set
    End Property

    Public WriteOnly Property XTracking() As Boolean
        Set(ByVal value As Boolean)
            ControlObject.XAxes(0).Tracking = value
        End Set
    End Property

    Public WriteOnly Property YTracking() As Boolean
        Set(ByVal value As Boolean)
            ControlObject.YAxes(0).Tracking = value
        End Set
    End Property

    Public WriteOnly Property YAxisMin() As Double
        Set(ByVal value As Double)
            ControlObject.YAxes(0).Min = value
        End Set
    End Property

    Public WriteOnly Property YAxisSpan() As Double
        Set(ByVal value As Double)
            ControlObject.YAxes(0).Span = value
        End Set
    End Property

    Public WriteOnly Property YAxisInterval() As Double
        Set(ByVal value As Double)
            ControlObject.YAxes(0).Interval = value
        End Set
    End Property

End Class
