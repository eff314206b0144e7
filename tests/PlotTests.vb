Imports System.Drawing

''' <summary>
''' Each test enters the straight-line data through the operator steps and opens a plot on the main
''' window. It then checks the chart's title, axes and points, presses OK and checks which page is
''' shown again. The "UI" collection puts these tests on the one shared UI thread alongside the
''' report tests, so they do not run in parallel.
''' </summary>
<Collection("UI")>
Public Class PlotTests

    ''' <summary>The chart as drawn: the number of pixels in the channel's red.</summary>
    Private Shared Function RedPixels(ByVal main As SydeLix.frmMain) As Integer
        ' Draws the whole plot control into a bitmap of its own size and counts the pixels whose
        ' ARGB exactly equals Color.Red, so blended or antialiased shades are not counted.
        Using picture As New Bitmap(main.Plot1.Width, main.Plot1.Height)
            main.Plot1.DrawToBitmap(picture, New Rectangle(0, 0, picture.Width, picture.Height))
            Dim count As Integer
            For x As Integer = 0 To picture.Width - 1
                For y As Integer = 0 To picture.Height - 1
                    If picture.GetPixel(x, y).ToArgb() = Color.Red.ToArgb() Then count += 1
                Next
            Next
            Return count
        End Using
    End Function

    <Fact>
    Public Sub PlotShowsErrorAgainstAppliedPressureAndOKReturns()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   main.btnDataPlot.PerformClick()
                   Assert.True(main.pnlPlot.Visible)
                   Assert.Equal("Pressure Error vs. Applied Pressure", main.Plot1.Labels(0).Text)
                   Assert.Equal("Applied Pressure", main.Plot1.XAxes(0).Title.Text)
                   Assert.Equal("Pressure Error (% f.s.)", main.Plot1.YAxes(0).Title.Text)
                   Assert.True(main.Plot1.YAxes(0).Tracking)
                   ' EnterLine gives applied 0, 50 and 100 with indicated 0.02, 50.05 and 100.08
                   ' at full scale 100, so each error, indicated minus applied as % of 100, is
                   ' 0.02, 0.05 or 0.08.
                   Assert.Equal({New PointF(0, 0.02F), New PointF(50, 0.05F), New PointF(100, 0.08F)}, main.Plot1.Channels(0).Points)
                   ' More than 100 pure red pixels is taken as proof that the channel's line was
                   ' drawn, not only its data set.
                   Assert.True(RedPixels(main) > 100)
                   main.btnPlotOK.PerformClick()
                   Assert.True(main.pnlData.Visible And main.btnNext.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub PlotConformanceUsesTheFixedAxisAndOKReturns()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   ' From the data page to the summary, then the offset adjustment, then its
                   ' conformance plot.
                   main.btnNext.PerformClick()
                   main.btnOffsetAdjustment.PerformClick()
                   main.btnPlotConformance.PerformClick()
                   Assert.True(main.pnlPlot.Visible)
                   Assert.Equal("Conformance vs. Applied Pressure", main.Plot1.Labels(0).Text)
                   Dim axis = main.Plot1.YAxes(0)
                   ' The tracking flag is mapped to 1 or 0 so that it can be compared in one array
                   ' with the axis values: not tracking, from -0.02 over a span of 0.04 with a
                   ' grid every 0.01.
                   Assert.Equal({0.0, -0.02, 0.04, 0.01}, {If(axis.Tracking, 1.0, 0.0), axis.Min, axis.Span, axis.Interval})
                   ' Rounding to 4 places absorbs single-precision noise; the expected values are
                   ' the errors 0.02, 0.05 and 0.08 each shifted by -0.05.
                   Assert.Equal({-0.03, 0, 0.03}, main.Plot1.Channels(0).Points.Select(Function(p) Math.Round(p.Y, 4)))
                   main.btnPlotOK.PerformClick()
                   Assert.True(main.pnlConformance.Visible)
               End Sub)
    End Sub

End Class
