' Works out pressure-calibration results for the form and shows them, plots them and prints them.
' UpdateSummary reads the data points from calData and turns each error into percent of full
' scale. CalculateCalibrationParameters then sets the shared fields averageOffset, XA, XB, offset,
' spanError and pConf, along with the three RMS values. ApplyCorrection uses those fields for the
' chosen correctionType to fill pErr and pCorr. PlotConformance and PrintReport read pErr and
' pCorr afterward, so the two calculation steps must run first. CalculateAdjustedPAPM and
' CalculateAdjustedC1T1 turn the same offset and span into new device coefficients.
Partial Public Class frmMain

    ''' <summary>
    ''' Least-squares straight line indicated = XA + XB * applied over the first n points, stored in
    ''' the shared XA and XB. For example, points (0,1), (1,3) and (2,5) give sums 3, 9, 13 and 5
    ''' and a denominator of 3*5-3*3=6. That yields XA=(45-39)/6=1 and XB=(39-27)/6=2.
    ''' </summary>
    Sub LinearFit(ByVal appliedPressure() As Double, ByVal indicatedPressure() As Double, ByVal n As Integer)
        Dim i As Integer
        Dim x1, y1, xy, xx As Double

        ' Cleared first so that a degenerate data set leaves XA=0 and XB=0, which the caller
        ' reports as bad data.
        XA = 0
        XB = 0
        x1 = 0
        y1 = 0
        xy = 0
        xx = 0
        For i = 0 To n - 1
            x1 = x1 + appliedPressure(i)
            y1 = y1 + indicatedPressure(i)
            xy = xy + appliedPressure(i) * indicatedPressure(i)
            xx = xx + appliedPressure(i) * appliedPressure(i)
        Next i
        ' A zero denominator happens when every applied pressure is the same, so no slope can be
        ' found.
        If (n * xx - x1 * x1) = 0 Then
            Exit Sub
        End If
        XA = (xx * y1 - x1 * xy) / (n * xx - x1 * x1)
        XB = (n * xy - x1 * y1) / (n * xx - x1 * x1)
    End Sub

    ' Calculations based on measured data only (no correction)

    Private Function CalculateCalibrationParameters(ByVal appliedPressure() As Double, ByVal indicatedPressure() As Double, _
                                            ByVal pressureError() As Double, ByVal N As Integer, ByVal fullScalePressure As Double, _
                                            ByRef RMSerr As Double, ByRef RMSoff As Double, ByRef RMSconf As Double) As Boolean
        Dim i As Integer
        Dim sum As Double

        Dim variance As Double

        sum = 0
        averageOffset = 0
        ' pressureError is already in percent of full scale, so averageOffset and every RMS value
        ' here are percentages as well.
        For i = 1 To N
            sum = sum + pressureError(i - 1) * pressureError(i - 1)
            averageOffset = averageOffset + pressureError(i - 1)
        Next
        averageOffset = averageOffset / N

        ' variance
        variance = (sum / N - averageOffset * averageOffset)
        ' Rounding can make the variance a tiny negative number when all errors are equal.
        ' Treating it as zero keeps Sqrt from being handed a negative value.
        If Math.Abs(variance) < 0.0000000001 Then
            RMSoff = 0
        Else
            ' RMSoff is the standard deviation of the errors: the RMS error left after the average
            ' offset is taken out. For example, errors 0.1 and 0.3 give sum 0.10 and average 0.2.
            ' Then RMSerr=sqrt(0.05)=0.2236 and RMSoff=sqrt(0.05-0.04)=0.1.
            RMSoff = Math.Sqrt(sum / N - averageOffset * averageOffset)   ' rmsoff
        End If
        RMSerr = Math.Sqrt(sum / (N))                                   ' rmserr

        ' The number of points decides the fit. Three or more points use least squares, two points
        ' fix a line through both, and one point gives an offset only, with unit slope.
        Select Case N
            Case Is > 2     ' find the best fit
                LinearFit(appliedPressure, indicatedPressure, N)
                ' LinearFit leaves XB at zero when its denominator is zero, so this test also
                ' catches points that all share one applied pressure.
                If XB = 0 Then
                    MsgBox("Bad data for fit.  Please check.")
                    Return False
                End If
            Case 2
                XB = (indicatedPressure(1) - indicatedPressure(0)) / (appliedPressure(1) - appliedPressure(0))
                XA = (indicatedPressure(0) - XB * appliedPressure(0))
                ' Warns when the two indicated readings are less than 70 percent of full scale
                ' apart, though the line is still used.
                If Math.Abs(indicatedPressure(1) - indicatedPressure(0)) < (0.7 * fullScalePressure) Then
                    MsgBox("Caution! Pressure points too close for span adjust.")
                End If
            Case 1          ' set XA to offset error
                XA = indicatedPressure(0) - appliedPressure(0)
                XB = 1
        End Select

        ' offset is the intercept in percent of full scale. spanError is the slope's departure
        ' from 1, so XB=1.002 gives spanError=-0.2, which the summary and report show negated as
        ' 0.2.
        offset = XA / fullScalePressure * 100
        spanError = (1 - XB) * 100

        RMSconf = 0
        ' pConf is sized to every stored point because ApplyCorrection later indexes it once per
        ' point.
        ReDim Preserve pConf(calData.DataPointCount - 1)
        For i = 0 To N - 1
            ' Residual of each point from the fitted line, in percent of full scale. RMSconf is
            ' the RMS of these residuals.
            pConf(i) = (indicatedPressure(i) - (XA + XB * appliedPressure(i))) / fullScalePressure * 100
            RMSconf = RMSconf + pConf(i) * pConf(i)
        Next
        RMSconf = Math.Sqrt(RMSconf / (N))
        Return True
    End Function

    Private Sub UpdateSummary()
        Dim appliedPressure(), indicatedPressure(), pressErr() As Double
        Dim n As Integer
        Dim fs As Double

        ' The full scale value is needed to turn each pressure error into a percentage, so nothing
        ' is calculated when it does not parse.
        If Not Double.TryParse(txtFullScalePressure.Text, fs) Then
            MsgBox("Illegal full scale pressure value")
            Exit Sub
        End If
        ReDim appliedPressure(calData.DataPointCount - 1)
        ReDim indicatedPressure(calData.DataPointCount - 1)
        ReDim pressErr(calData.DataPointCount - 1)
        ' GetDataPoint is 1-based while the local arrays are 0-based, hence the n - 1 indexing.
        For n = 1 To calData.DataPointCount     ' pressure error is in % full scale
            calData.GetDataPoint(n, appliedPressure(n - 1), indicatedPressure(n - 1))
            pressErr(n - 1) = (indicatedPressure(n - 1) - appliedPressure(n - 1)) / fs * 100
        Next
        CalculateCalibrationParameters(appliedPressure, indicatedPressure, pressErr, calData.DataPointCount, fs, RMSError, RMSOffset, RMSConformance)
        lblRMSError.Text = FormatNumber(RMSError, 4, TriState.True, TriState.False, False)
        lblAverageOffset1.Text = FormatNumber(averageOffset, 4, TriState.True, TriState.False, False)
        lblResidualRMSError.Text = FormatNumber(RMSOffset, 4, TriState.True, TriState.False, False)
        lblAverageOffset2.Text = FormatNumber(offset, 4, TriState.True, TriState.False, False)
        lblSpanError.Text = FormatNumber(-spanError, 4, TriState.True, TriState.False, False)
        lblRMSConformance.Text = FormatNumber(RMSConformance, 4, TriState.True, TriState.False, False)
    End Sub

    Private Sub ApplyCorrection()
        Dim ap, ip As Double
        Dim n As Integer
        Dim max, min, span As Double


        ' Stores the parsed value in the shared fullScale, which CalculateAdjustedPAPM and
        ' CalculateAdjustedC1T1 also read.
        If Not Double.TryParse(txtFullScalePressure.Text, fullScale) Then
            MsgBox("Illegal full scale pressure value")
            Exit Sub
        End If

        ReDim pErr(calData.DataPointCount - 1)
        ReDim pCorr(calData.DataPointCount - 1)

        ' Fills pErr (residual error in percent of full scale) and pCorr (corrected pressure) for
        ' the selected correction. It relies on averageOffset, pConf, XA and XB from
        ' CalculateCalibrationParameters and also reads pRaw.
        If correctionType = CORRECTION_TYPE_OFFSET Then
            ' calibrate condition - remove average offset error
            For n = 0 To calData.DataPointCount - 1
                calData.GetDataPoint(n + 1, ap, ip)
                pErr(n) = pRaw(n) - averageOffset
                ' averageOffset is a percentage, so multiplying by fullScale/100 turns it back
                ' into pressure units. For example, 0.5 percent at full scale 200 removes 1.0 from
                ' each reading.
                pCorr(n) = ip - averageOffset * fullScale / 100          ' remove offset correction
            Next n
        End If

        If correctionType = CORRECTION_TYPE_OFFSET_AND_SPAN And calData.DataPointCount > 1 Then
            For n = 0 To calData.DataPointCount - 1
                calData.GetDataPoint(n + 1, ap, ip)
                ' remove XA and XB conformance correction based on fit
                pErr(n) = pConf(n)
                ' Inverts the fitted line indicated = XA + XB * applied, so a reading on the line
                ' maps back to its applied pressure.
                pCorr(n) = (ip - XA) / XB       ' remove XA + XB*applied
            Next n
        End If

        
        If correctionType = CORRECTION_TYPE_NO_CORRECTION Then
            For n = 0 To calData.DataPointCount - 1
                calData.GetDataPoint(n + 1, ap, ip)
                pErr(n) = pRaw(n)
                pCorr(n) = ip
            Next n
        End If

        If correctionType = CORRECTION_TYPE_OFFSET_AND_SPAN And calData.DataPointCount > 1 Then
            ' min and max start at zero, so the span is always measured from zero even when no
            ' applied pressure is zero. For example, applied pressures 10 to 60 at full scale 100
            ' give span 60 and ratio 0.6, which triggers the prompt.
            min = 0
            max = 0
            For n = 1 To calData.DataPointCount
                calData.GetDataPoint(n, ap, ip)
                If ap < min Then
                    min = ap
                End If
                If ap > max Then
                    max = ap
                End If
            Next n
            span = max - min
            If (span / fullScale) < 0.8 Then        ' 80% rule
                ' caution about sloped line
                If MsgBox("Caution: measured pressure values cover less than 80 percent from 0 to full scale pressure. Adjust span anyway?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    ' Declining the span adjustment returns to the data page, with Next enabled
                    ' and Previous disabled.
                    ChangePage(PAGE_DATA, True, False)
                End If
            End If
        End If
    End Sub

    Private Sub LoadTestData(ByVal filename As String)
        calData.LoadDataFromTestFile(filename)

        ' Loading a file replaces the full scale text, so later calculations use the file's value.
        txtFullScalePressure.Text = calData.FullScalePressure.ToString    ' full scale pressure value
        ' Shows the index of the next point to enter, one past the last stored point.
        txtDataPoint.Text = (calData.DataPointCount + 1).ToString
        UpdateCalDataList()     ' update data list display
        If calData.DataPointCount > 0 Then
            btnNext.Enabled = True      ' enable the next button since there are points
        End If
    End Sub

    Private Function PlotConformance() As Boolean
        Dim ap, p As Double
        Dim n As Integer

        ' Plots pErr, which ApplyCorrection fills, so the plot reflects the correction chosen when
        ' ApplyCorrection last ran.
        If calData.DataPointCount < 1 Then
            MsgBox("No data points available to plot.")
            Return False
        End If

        plot.ClearPlot()
        plot.PlotTitle = "Conformance vs. Applied Pressure"
        plot.XLabel = "Applied Pressure"
        plot.YLabel = "Conformance (% f.s.)"
        plot.XTracking = True
        plot.YTracking = False
        ' The conformance axis is fixed at -0.02 to +0.02 percent of full scale in steps of 0.01.
        ' It does not scale to the data, so larger residuals fall outside it.
        plot.YAxisSpan = 0.04
        plot.YAxisInterval = 0.01
        plot.YAxisMin = -0.02
        For n = 1 To calData.DataPointCount
            calData.GetDataPoint(n, ap, p)      ' get the data points
            plot.AddDataPoint(ap, pErr(n - 1))
        Next

        ' Swaps the conformance panel for the plot panel without calling ChangePage, so
        ' currentPage is not changed here.
        pnlConformance.Visible = False
        pnlPlot.Visible = True
        Return True
    End Function

    Private Sub btnSaveDataToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveDataToFile.Click
        calData.SaveDataToFile()        ' save to file
    End Sub

    ''' <summary>
    ''' PA is corrected by the offset in pressure units divided by oldPM. For example, averageOffset
    ''' 0.5 at full scale 100 with oldPM 2 lowers PA by 0.25. With offset and span, PM is also
    ''' divided by the fitted slope XB.
    ''' </summary>
    Private Sub CalculateAdjustedPAPM(ByVal oldPA As Double, ByVal oldPM As Double)
        ' adjustedPA and adjustedPM are class parameters
        Select Case correctionType
            Case CORRECTION_TYPE_OFFSET
                adjustedPA = oldPA - averageOffset * fullScale / 100 / oldPM
                adjustedPM = oldPM
            Case CORRECTION_TYPE_OFFSET_AND_SPAN
                adjustedPA = oldPA - XA / oldPM
                adjustedPM = oldPM / XB
            Case Else
                adjustedPA = oldPA
                adjustedPM = oldPM
        End Select
        ' Disabled here and re-enabled by the calculate handler once the new values are shown, so
        ' a report is printed only after a completed calculation.
        btnPrintPAPMReport.Enabled = False
    End Sub

    Private Sub CalculateAdjustedC1T1(ByVal oldC1 As Double, ByVal oldT1 As Double, ByVal D1 As Double)
        Dim deltaT As Double

        ' adjustedT1 and adjustedC1 are class parameters
        Select Case correctionType
            Case CORRECTION_TYPE_OFFSET
                dPoff = -(averageOffset * fullScale / 100)
                ' deltaT is 0.2 carrying the sign of oldC1. For example, oldC1=-5 gives
                ' deltaT=-0.2.
                deltaT = 0.2 * Math.Abs(oldC1) / oldC1
                adjustedT1 = oldT1 - dPoff * oldT1 / (2 * oldC1)
                adjustedC1 = oldC1 + dPoff * (1 + 2 * D1 - 2 * D1 * deltaT) / (1 - D1 * deltaT)
            Case CORRECTION_TYPE_OFFSET_AND_SPAN
                ' The same offset adjustment as the offset-only case, using the fitted intercept
                ' XA in pressure units. The result is then scaled by the inverse of the slope.
                dPoff = -XA
                deltaT = 0.2 * Math.Abs(oldC1) / oldC1
                adjustedT1 = oldT1 - dPoff * oldT1 / (2 * oldC1)
                adjustedC1 = oldC1 + dPoff * (1 + 2 * D1 - 2 * D1 * deltaT) / (1 - D1 * deltaT)
                dPspan = 1 / XB
                adjustedC1 = adjustedC1 * dPspan
            Case Else
                adjustedC1 = oldC1
                adjustedT1 = oldT1
        End Select
        btnPrintC1T1Report.Enabled = False
    End Sub

    Private Sub btnCalculatePAPM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculatePAPM.Click
        ' oldPA and oldPM are form fields, not locals, so the parsed values stay available after
        ' this handler ends.
        If Not Double.TryParse(txtOldPA.Text, oldPA) Then
            MsgBox("Bad PA value.")
            Exit Sub
        End If
        If Not Double.TryParse(txtOldPM.Text, oldPM) Then
            MsgBox("Bad PM value.")
            Exit Sub
        End If

        ' This call disables the print button, so the enabling further down must come after it.
        CalculateAdjustedPAPM(oldPA, oldPM)

        Select Case correctionType
            Case CORRECTION_TYPE_NO_CORRECTION      ' no calibration
                txtNewPA.Text = "N/A"
                txtNewPM.Text = "N/A"
            Case CORRECTION_TYPE_OFFSET      ' offset only
                txtNewPA.Text = FormatNumberNDigits(adjustedPA, 7)
                txtNewPM.Text = "N/A"
            Case CORRECTION_TYPE_OFFSET_AND_SPAN      ' offset and span
                txtNewPA.Text = FormatNumberNDigits(adjustedPA, 7)
                txtNewPM.Text = FormatNumberNDigits(adjustedPM, 7)
        End Select
        If deviceType = DeviceTypeEnum.Intelligent Then      ' DQ
            btnWritePAAndPMToDevice.Enabled = True      ' able to write to device
        End If
        btnPrintPAPMReport.Enabled = True
        If deviceType = DeviceTypeEnum.Intelligent Then      ' DQ
            btnSaveDatabaseTextFilePAPM.Enabled = True      ' dqlog file for DQ
        End If
    End Sub

    Private Sub btnCalculateNewC1T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalculateNewC1T1.Click
        Dim d1Value, c1Value As Double
        If Not Double.TryParse(txtOldC1.Text, c1Value) Then
            MsgBox("Bad C1 value.")
            Exit Sub
        End If
        Dim t1Value As Double
        If Not Double.TryParse(txtOldT1.Text, t1Value) Then
            MsgBox("Bad T1 value.")
            Exit Sub
        End If
        If Not Double.TryParse(txtD1.Text, d1Value) Then
            MsgBox("Bad D1 value.")
            Exit Sub
        End If

        ' dPoff and dPspan are set by this call as form fields, and the correction display below
        ' reads them.
        CalculateAdjustedC1T1(c1Value, t1Value, d1Value)
        txtNewC1.Text = FormatNumberNDigits(adjustedC1, 7)
        txtNewT1.Text = FormatNumberNDigits(adjustedT1, 7)
        Select Case correctionType
            Case CORRECTION_TYPE_NO_CORRECTION
                txtOffsetCorrection.Text = "N/A"
                txtSpanCorrection.Text = "N/A"
            Case CORRECTION_TYPE_OFFSET
                txtOffsetCorrection.Text = FormatNumberNDigits(dPoff, 7)
                txtSpanCorrection.Text = "N/A"
            Case CORRECTION_TYPE_OFFSET_AND_SPAN
                txtOffsetCorrection.Text = FormatNumberNDigits(dPoff, 7)
                txtSpanCorrection.Text = FormatNumberNDigits(dPspan, 7)
        End Select
        If deviceType = DeviceTypeEnum.Intelligent Then
            btnWriteC1T1ToDevice.Enabled = True     ' able to write to device
        End If
        btnPrintC1T1Report.Enabled = True
        btnSaveDatabaseTextFileC1T1.Enabled = True
    End Sub

    Private Sub ChangePage(ByVal newPage As Integer, ByVal nextButtonEnabled As Boolean, ByVal previousButtonEnabled As Boolean)
        ' deactivate CURRENT page
        Select Case currentPage
            Case PAGE_CALIBRATION_TYPE
                pnlCalibrationType.Visible = False
            Case PAGE_DATA
                pnlData.Visible = False
            Case PAGE_SUMMARY
                pnlSummary.Visible = False
            Case PAGE_CONFORMANCE
                pnlConformance.Visible = False
            Case PAGE_CALCULATE_PA_PM
                pnlCalculateNewPAPM.Visible = False
            Case PAGE_CALCULATE_C1_T1
                pnlCalculateNewC1T1.Visible = False
        End Select

        ' initialize next page
        Select Case newPage
            Case PAGE_CALIBRATION_TYPE
                pnlCalibrationType.Visible = True
                ' The title bar is reset to include the application's version each time the first
                ' page is entered.
                Me.Text = "SydeLix          T8365-001 v. " + Application.ProductVersion
            Case PAGE_DATA
                pnlData.Visible = True
            Case PAGE_SUMMARY
                pnlSummary.Visible = True
            Case PAGE_CONFORMANCE
                pnlConformance.Visible = True
            Case PAGE_CALCULATE_PA_PM
                pnlCalculateNewPAPM.Visible = True
            Case PAGE_CALCULATE_C1_T1
                pnlCalculateNewC1T1.Visible = True
            Case Else
                MsgBox("Illegal new page.")
        End Select

        ' An unknown page number still becomes currentPage after the message, and the buttons are
        ' still set.
        currentPage = newPage
        btnNext.Enabled = nextButtonEnabled
        btnPrevious.Enabled = previousButtonEnabled
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim num As Double = -0.3456789
        Dim fmt As String

        fmt = FormatNumber7Digits(num, 1000)
    End Sub

    ''' <summary>
    ''' Negative numbers get one space less, so their minus sign takes that column and the digits
    ''' line up with positive numbers in the report.
    ''' </summary>
    Private Function SpaceString(ByVal num As Double) As String
        If num < 0 Then
            Return Space(2)
        End If
        Return Space(3)
    End Function

    Private Sub PrintReport(ByVal sn As String, ByVal units As String, ByVal oldPA As String, ByVal oldPM As String, _
                            ByVal newPA As Double, ByVal newPM As Double)
        Dim i As Integer
        Dim p, ip As Double
        Dim report As String = String.Empty
        Dim s As String
        Dim fsp As String
        Dim fs As Double
        Dim printer As TextPrint
        Dim pd As PrintDialog

        fsp = txtFullScalePressure.Text
        ' The report repeats the full scale text as entered, while the number chooses how many
        ' decimals the pressure columns get.
        fs = CDbl(txtFullScalePressure.Text)

        pd = New PrintDialog()
        pd.AllowPrintToFile = False
        ' Nothing is built or printed unless the user confirms the print dialog. The dialog is
        ' disposed either way.
        Dim result As DialogResult = pd.ShowDialog()
        If (result = Windows.Forms.DialogResult.OK) Then
            ' Pads after the serial number so the date starts at the same column for serial
            ' numbers up to 30 characters long.
            s = Space(30 - sn.Length)
            report += "Prinozo, Inc. Recalibration Program" + LineEnd(2)
            report += "SN: " + sn + s + "Date: " + Now.Date + LineEnd(1)
            report += "Full scale pressure: " + fsp + Space(13 - fsp.Length) + "Pressure units: " + units + LineEnd(2)
            report += "Data as found: " + LineEnd(2)

            report += "           Applied         Indicated      Difference" + LineEnd(1)
            report += "           Pressure        Pressure         % f.s." + LineEnd(2)
            For i = 1 To calData.DataPointCount
                calData.GetDataPoint(i, p, ip)
                ' Ranges are tested in order, so above 20000 is caught before above 2000. For
                ' example, full scale 500 falls to the above-200 case and prints three decimals,
                ' while 10 prints five. The difference column always has four decimals.
                Select Case (fs)
                    Case Is <= 20
                        report += String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", i, _
                                                p, ip, pRaw(i - 1)) + LineEnd(1)
                    Case Is > 20000
                        report += String.Format("{0,3:##}{1,16:######0.0}{2,16:######0.0}{3,16:######0.0000}", i, p, ip, pRaw(i - 1)) + LineEnd(1)
                    Case Is > 2000
                        report += String.Format("{0,3:##}{1,16:######0.00}{2,16:######0.00}{3,16:######0.0000}", i, p, ip, pRaw(i - 1)) + LineEnd(1)
                    Case Is > 200
                        report += String.Format("{0,3:##}{1,16:######0.000}{2,16:######0.000}{3,16:######0.0000}", i, p, ip, pRaw(i - 1)) + LineEnd(1)
                    Case Is > 20
                        report += String.Format("{0,3:##}{1,16:######0.0000}{2,16:######0.0000}{3,16:######0.0000}", i, p, ip, pRaw(i - 1)) + LineEnd(1)
                    Case Else
                End Select

            Next
            report += LineEnd(1)
            ' Offset-only results are reported as averageOffset. Offset and span results are
            ' reported as the fitted offset and the negated spanError.
            Select Case correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report += "Offset Error:  " + Chr(9) + "N/A" + LineEnd(1)
                    report += "Span Error:    " + Chr(9) + "N/A" + LineEnd(2)
                    report += "Data as left (after no adjustment): " + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET
                    report += "Offset Error:  " + Chr(9) + FormatNumber(averageOffset, 4, TriState.True, TriState.False, False) + " percent of full scale" + LineEnd(1)
                    report += "Span Error:    " + Chr(9) + "N/A" + LineEnd(2)
                    report += "Data as left (after offset adjustment): " + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report += "Offset Error:  " + SpaceString(offset) + FormatNumber(offset, 4, TriState.True, TriState.False, False) + _
                        " percent of full scale" + LineEnd(1)
                    report += "Span Error:    " + SpaceString(-spanError) + FormatNumber(-spanError, 4, TriState.True, TriState.False, False) + _
                        " percent of full scale" + LineEnd(2)
                    report += "Data as left (after offset and span adjustment): " + LineEnd(2)
            End Select
            ' The as-left table prints pCorr and pErr from ApplyCorrection beside the same applied
            ' pressures.
            report += "           Applied         Corrected        Residual" + LineEnd(1)
            report += "           Pressure        Pressure       Error % f.s." + LineEnd(2)
            For i = 1 To calData.DataPointCount
                calData.GetDataPoint(i, p, ip)
                Select Case (fs)
                    Case Is <= 20
                        report += String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", i, _
                                                p, pCorr(i - 1), pErr(i - 1)) + LineEnd(1)
                    Case Is > 20000
                        report += String.Format("{0,3:##}{1,16:######0.0}{2,16:######0.0}{3,16:######0.0000}", i, p, pCorr(i - 1), pErr(i - 1)) + LineEnd(1)
                    Case Is > 2000
                        report += String.Format("{0,3:##}{1,16:######0.00}{2,16:######0.00}{3,16:######0.0000}", i, p, pCorr(i - 1), pErr(i - 1)) + LineEnd(1)
                    Case Is > 200
                        report += String.Format("{0,3:##}{1,16:######0.000}{2,16:######0.000}{3,16:######0.0000}", i, p, pCorr(i - 1), pErr(i - 1)) + LineEnd(1)
                    Case Is > 20
                        report += String.Format("{0,3:##}{1,16:######0.0000}{2,16:######0.0000}{3,16:######0.0000}", i, p, pCorr(i - 1), pErr(i - 1)) + LineEnd(1)
                    Case Else
                End Select
            Next
            report += LineEnd(1)
            ' The RMS value chosen matches the correction: raw RMS error, RMS after removing the
            ' average offset, or RMS residual from the fitted line.
            Select Case correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report += "RMS conformance:  " + FormatNumber(RMSError, 4, TriState.True, TriState.False, False) + " percent of full scale"
                Case CORRECTION_TYPE_OFFSET
                    report += "RMS conformance:  " + FormatNumber(RMSOffset, 4, TriState.True, TriState.False, False) + " percent of full scale"
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report += "RMS conformance:  " + FormatNumber(RMSConformance, 4, TriState.True, TriState.False, False) + " percent of full scale"
            End Select

            report += LineEnd(2)

            report += "Calculate new PA and PM parameters" + LineEnd(2)
            report += "Old PA: " + SpaceString(oldPA) + FormatNumberNDigits(oldPA, 7) + LineEnd(1)
            report += "Old PM: " + SpaceString(oldPM) + FormatNumberNDigits(oldPM, 7) + LineEnd(2)
            Select Case correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report += "Adjustment: No correction" + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET
                    report += "Adjustment: Offset" + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report += "Adjustment: Offset and span" + LineEnd(2)
            End Select
            report += "New PA: " + SpaceString(newPA) + FormatNumberNDigits(newPA, 7) + LineEnd(1)
            report += "New PM: " + SpaceString(newPM) + FormatNumberNDigits(newPM, 7) + LineEnd(2)
            Select Case correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report += "Calibration correction:  None" + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET
                    report += "Calibration correction:  Install new PA" + LineEnd(2)
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report += "Calibration correction:  Install new PA and PM" + LineEnd(2)
            End Select
            printer = New TextPrint(report)
            ' A monospaced font keeps the space-padded columns aligned on paper.
            printer.Font = New Font("Courier New", 10)
            printer.PrinterSettings = pd.PrinterSettings
            printer.Print()
            printer.Dispose()
        End If

        pd.Dispose()
    End Sub

End Class
