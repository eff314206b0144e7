''' <summary>
''' Drives the main window from the data page through the summary, conformance and calculation
''' pages, and checks the figures and buttons each page shows. Each test starts a fresh main window
''' inside Ui.Run, fills the data page through EnterLine or EnterPoints, and then moves with Next,
''' Previous and the three correction buttons. The Ui arguments after the body answer, in turn, the
''' messages the body raises. The expected numbers follow from the data EnterLine enters. The
''' conformance rows below imply its readings: 0.02, 50.05 and 100.08 at applied 0, 50 and 100.
''' </summary>
<Collection("UI")>
Public Class CalculationTests

    <Fact>
    Public Sub SummaryShowsErrorsOffsetAndSpanOfTheData()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   main.btnNext.PerformClick()
                   Assert.True(main.pnlSummary.Visible)
                   ' The errors 0.02, 0.05 and 0.08 have a mean offset of 0.05 and an RMS of
                   ' sqrt(0.0093 / 3) = 0.0557. Less the mean they are -0.03, 0 and 0.03, with RMS
                   ' 0.0245. A straight line fits them exactly, with intercept 0.02 and a rise of
                   ' 0.06 from 0 to 100, so the conformance left after both corrections is 0.0000.
                   Assert.Equal({"0.0557", "0.0500", "0.0245", "0.0200", "0.0600", "0.0000"},
                                {main.lblRMSError.Text, main.lblAverageOffset1.Text, main.lblResidualRMSError.Text,
                                 main.lblAverageOffset2.Text, main.lblSpanError.Text, main.lblRMSConformance.Text})
                   Assert.True(main.btnOffsetSpanAdjustment.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub OnePointAllowsNoSpanCorrection()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   ' A single point gives an offset of 0.05 but no slope, so the offset-and-span
                   ' correction stays disabled.
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 50, 50.05)
                   main.btnNext.PerformClick()
                   Assert.Equal("0.0500", main.lblAverageOffset2.Text)
                   Assert.False(main.btnOffsetSpanAdjustment.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub EachCorrectionListsItsConformance()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   main.btnNext.PerformClick()
                   main.btnNoAdjustment.PerformClick()
                   ' With no adjustment, both corrections show None and point 3 keeps its raw
                   ' error of 0.08.
                   Assert.Equal({"None", "None"}, {main.lblConformanceOffset.Text, main.lblConformanceSpan.Text})
                   Assert.Equal("  3       100.00000       100.08000          0.0800", Lines(main.txtConformanceList)(2))

                   main.btnPrevious.PerformClick()
                   ' The offset correction subtracts the mean error 0.05 from every reading, which
                   ' leaves -0.03, 0 and 0.03.
                   main.btnOffsetAdjustment.PerformClick()
                   Assert.Equal({"0.0500", "None"}, {main.lblConformanceOffset.Text, main.lblConformanceSpan.Text})
                   Assert.Equal({"  1         0.00000        -0.03000         -0.0300",
                                 "  2        50.00000        50.00000          0.0000",
                                 "  3       100.00000       100.03000          0.0300"}, Lines(main.txtConformanceList))

                   main.btnPrevious.PerformClick()
                   main.btnOffsetSpanAdjustment.PerformClick()
                   ' Both corrections remove the intercept 0.02 and the 0.06 span error, which is
                   ' shown with its sign turned. The fitted line puts point 3 exactly on 100.
                   Assert.Equal({"0.0200", "-0.0600"}, {main.lblConformanceOffset.Text, main.lblConformanceSpan.Text})
                   Assert.Equal("  3       100.00000       100.00000          0.0000", Lines(main.txtConformanceList)(2))
                   Assert.True(main.pnlConformance.Visible)

                   main.btnPrevious.PerformClick()
                   main.btnNoAdjustment.PerformClick()
                   ' Going back to No adjustment rebuilds the list instead of adding to it, so
                   ' there are still three rows.
                   Assert.Equal(3, Lines(main.txtConformanceList).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub SpanCorrectionOverLessThanEightyPercentCautionsAndNoReturnsToData()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   ' These points cover 20 to 60, which is 40 percent of the 100 full scale and
                   ' below the 80 percent the caution names. Answering No keeps the data page
                   ' open.
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 20, 20.02, 40, 40.03, 60, 60.05)
                   main.btnNext.PerformClick()
                   main.btnOffsetSpanAdjustment.PerformClick()
                   Assert.StartsWith("Caution: measured pressure values cover less than 80 percent", Ui.Messages.Single())
                   Assert.True(main.pnlData.Visible)
               End Sub, Ui.Click("No"))
    End Sub

    <Fact>
    Public Sub NewPAAndPMFromTypedOldValues()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   CalculationPage(main, main.btnOffsetAdjustment)
                   Assert.True(main.pnlCalculateNewPAPM.Visible)
                   Assert.Equal("Offset", main.lblCorrectionTypePAPM.Text)
                   main.txtOldPA.Text = "0.5"
                   main.txtOldPM.Text = "1"
                   main.btnCalculatePAPM.PerformClick()
                   ' With the offset correction only, the new PA is 0.5 less the 0.05 mean offset,
                   ' and PM is left as N/A.
                   Assert.Equal({"0.450000", "N/A"}, {main.txtNewPA.Text, main.txtNewPM.Text})

                   ' Two Previous steps lead back to the summary. Offset-and-span then opens the
                   ' conformance page, and Next opens the calculation page again.
                   main.btnPrevious.PerformClick()
                   main.btnPrevious.PerformClick()
                   main.btnOffsetSpanAdjustment.PerformClick()
                   main.btnNext.PerformClick()
                   main.txtOldPA.Text = "0.5"
                   main.txtOldPM.Text = "1"
                   main.btnCalculatePAPM.PerformClick()
                   ' 0.480000 matches 0.5 less the 0.02 intercept. 0.9994004 matches 1 / 1.0006,
                   ' the old PM divided by one plus the 0.0006 slope.
                   Assert.Equal({"0.480000", "0.9994004"}, {main.txtNewPA.Text, main.txtNewPM.Text})
                   Assert.True(main.btnPrintPAPMReport.Enabled And main.btnWritePAAndPMToDevice.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub NewC1AndT1FromTypedOldValues()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnTransducerC1T1)
                   CalculationPage(main, main.btnOffsetAdjustment)
                   Assert.True(main.pnlCalculateNewC1T1.Visible)
                   ' For the transducer type the device cannot be read, so the old values must be
                   ' typed in.
                   Assert.False(main.btnGetC1T1D1FromDevice.Enabled)
                   main.txtOldC1.Text = "100"
                   main.txtOldT1.Text = "30"
                   main.txtD1.Text = "0"
                   main.btnCalculateNewC1T1.PerformClick()
                   ' The new C1 is 100 less the 0.05 offset, and the correction is shown as
                   ' -0.050000. The span is N/A because only the offset is corrected.
                   Assert.Equal({"99.95000", "30.00750", "-0.050000", "N/A"},
                                {main.txtNewC1.Text, main.txtNewT1.Text, main.txtOffsetCorrection.Text, main.txtSpanCorrection.Text})
                   Assert.True(main.btnSaveDatabaseTextFileC1T1.Enabled)
                   ' Writing to the device stays disabled for the transducer type, while the
                   ' database file can be saved.
                   Assert.False(main.btnWriteC1T1ToDevice.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub BadOldValueIsRefused()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentC1T1)
                   CalculationPage(main, main.btnOffsetAdjustment)
                   main.txtOldC1.Text = "100"
                   main.txtOldT1.Text = "x"
                   main.txtD1.Text = "0"
                   ' A T1 that does not parse stops the calculation with one message and leaves
                   ' the result boxes empty.
                   main.btnCalculateNewC1T1.PerformClick()
                   Assert.Equal({"Bad T1 value."}, Ui.Messages)
                   Assert.Equal("", main.txtNewC1.Text)
               End Sub, Ui.Click("OK"))
    End Sub

    <Fact>
    Public Sub PreviousAndNextWalkThePages()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentC1T1)
                   CalculationPage(main, main.btnOffsetSpanAdjustment)
                   Dim pages As New List(Of Panel)
                   ' Starting from the C1/T1 calculation page, each Previous moves back one page,
                   ' and at every step exactly one of the six pages is visible.
                   For Each page In {main.pnlCalculateNewC1T1, main.pnlConformance, main.pnlSummary, main.pnlData, main.pnlCalibrationType}
                       Assert.True(page.Visible)
                       Assert.Equal(1, {main.pnlCalibrationType, main.pnlData, main.pnlSummary, main.pnlConformance,
                                        main.pnlCalculateNewPAPM, main.pnlCalculateNewC1T1}.Count(Function(p) p.Visible))
                       main.btnPrevious.PerformClick()
                   Next
                   ' Next is hidden once the calibration type page is reached.
                   Assert.False(main.btnNext.Visible)
               End Sub)
    End Sub

End Class
