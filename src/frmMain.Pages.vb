' Drives the calibration wizard on the main form: a chosen device and calibration type lead to a
' data-entry page, then a summary, a conformance page and finally a page that computes new
' coefficients. Each step is shown by switching panels through ChangePage, and btnNext and
' btnPrevious pick the next or earlier page from currentPage. Calibration points live in the
' shared calData store, and each list or plot is rebuilt from it. Values parsed or chosen here
' (fullScale, deviceType, calibrationType, correctionType) are class-wide state that later pages
' and the correction step read.
Option Explicit On

Partial Public Class frmMain

    ''' <summary>
    ''' Starts False and is not changed by any handler shown here.
    ''' </summary>
    Private deviceFound As Boolean = False
    ''' <summary>
    ''' Overwritten with PAGE_CALIBRATION_TYPE in frmMain_Load, so this initial value only holds
    ''' until the form loads.
    ''' </summary>
    Private currentPage As Integer = PAGE_DATA
    ''' <summary>
    ''' Shared single instance, so points added here are the same ones frmEdit and the calculation
    ''' pages see.
    ''' </summary>
    Private calData As RecalDataClass = RecalDataClass.Instance
    ''' <summary>
    ''' Shared plot wrapper; it draws on nothing until frmMain_Load binds it to the Plot1 control.
    ''' </summary>
    Private plot As IOCompPlot = IOCompPlot.Instance
    ''' <summary>
    ''' A new serial object is created for each form instance.
    ''' </summary>
    Private comport As DQSerialIO = New DQSerialIO

    ''' <summary>
    ''' Main Form Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()

        ' Fixing the thread culture before the designer runs makes Double.TryParse and
        ' FormatNumber on this UI thread always use "." as the decimal separator, whatever the
        ' machine's regional settings are.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")

        'This call is required by the Windows Form Designer. 
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Main Form Closing Event Handler
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Forces a full garbage collection before the application shuts down.
        GC.Collect()
        ' Mono's Application.Exit raises FormClosing again, with this reason; exiting once is enough.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' Main Form Load Event Handler
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Make first page visible.
        pnlCalibrationType.Visible = True
        ' Only the calibration-type panel stays visible, which matches currentPage being set to
        ' PAGE_CALIBRATION_TYPE below.
        pnlCalculateNewC1T1.Visible = False
        pnlCalculateNewPAPM.Visible = False
        pnlConformance.Visible = False
        pnlData.Visible = False
        pnlPlot.Visible = False
        pnlSummary.Visible = False

        ' Counts running processes that share this executable's name; more than one means another
        ' copy is already open.
        If System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MsgBox("Cannot run multiple instances of Recal.  Terminating...")
            ' Application.Exit does not return early from this handler, so the setup lines below
            ' still run before the exit takes effect.
            Application.Exit()
        End If

        'Set text in Form Title Bar.
        Me.Text = "SydeLix    T8365-001 v. " & System.Windows.Forms.Application.ProductVersion

        ' Repaints now so the panel changes and the new title show before the rest of the setup
        ' finishes.
        Refresh()

        currentPage = PAGE_CALIBRATION_TYPE

        InitializeDataList()
        ' The header spacing matches the 3-character point column and the three 16-character
        ' columns that UpdateCalDataList writes.
        lblDataListHeader.Text = "Point      P Applied      P Indicated      Error (% f.s.)" & vbNewLine
        txtDataPoint.Text = "1"

        ' Binds the shared plot wrapper to this form's control; btnDataPlot relies on this before
        ' it draws anything.
        plot.ControlObject = Plot1

    End Sub

    ''' <summary>
    ''' Initialize control and variables used to store and display calibration data.
    ''' </summary>
    Private Sub InitializeDataList()
        ' Clears only the displayed text; the points in calData are untouched.
        txtDataList.Clear()
    End Sub

    ''' <summary>
    ''' Update data display and perform error calculations.
    ''' </summary>
    Private Function UpdateCalDataList() As Boolean
        ' Rebuilds the data list from calData and refills pRaw with each point's error in percent
        ' of full scale; returns False without touching the list when the full-scale text is
        ' invalid.
        Dim indicated As Double
        Dim applied As Double
        Dim k As Integer       'loop control
        Dim success As Boolean

        ' The parsed value goes into the shared fullScale, so later steps use whatever full scale
        ' was shown at the last refresh.
        success = Double.TryParse(txtFullScalePressure.Text, fullScale)
        ' Or is not short-circuit, but both tests are harmless: a failed TryParse leaves fullScale
        ' at 0, so the second test also rejects it.
        If Not success Or fullScale <= 0.0 Then
            MsgBox("Illegal full scale pressure value")
            Return False
        End If

        'Clear the data list textbox.
        Me.txtDataList.Clear()

        'Update raw % f.s. values.
        ReDim pRaw(0 To calData.DataPointCount - 1)
        ' calData points are numbered from 1, while pRaw is indexed from 0, hence k - 1.
        For k = 1 To calData.DataPointCount
            calData.GetDataPoint(k, applied, indicated)
            ' Error as percent of full scale, for example applied 100, indicated 100.5 and full
            ' scale 200 give (0.5 / 200) * 100 = 0.25.
            pRaw(k - 1) = ((indicated - applied) / fullScale) * 100.0
            ' Cases are tested top to bottom, so the larger thresholds must come before the
            ' smaller ones; full scale 500 skips the first three cases and matches "> 200", giving
            ' three decimals. Since fullScale is already known to be positive, "<= 20" and "> 20"
            ' together cover every value.
            Select Case fullScale
                ' Small ranges get five decimals for applied and indicated values; each step up in
                ' range drops one decimal, while the error column always keeps four.
                Case Is <= 20
                    txtDataList.AppendText( _
                        String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", k, applied, indicated, pRaw(k - 1)) & _
                        vbNewLine)
                Case Is > 20000
                    txtDataList.AppendText( _
                            String.Format("{0,3:##}{1,16:######0.0}{2,16:######0.0}{3,16:######0.0000}", k, applied, indicated, pRaw(k - 1)) & _
                            vbNewLine)
                Case Is > 2000
                    txtDataList.AppendText( _
                            String.Format("{0,3:##}{1,16:######0.00}{2,16:######0.00}{3,16:######0.0000}", k, applied, indicated, pRaw(k - 1)) & _
                            vbNewLine)
                Case Is > 200
                    txtDataList.AppendText( _
                            String.Format("{0,3:##}{1,16:######0.000}{2,16:######0.000}{3,16:######0.0000}", k, applied, indicated, pRaw(k - 1)) & _
                            vbNewLine)
                Case Is > 20
                    txtDataList.AppendText( _
                            String.Format("{0,3:##}{1,16:######0.0000}{2,16:######0.0000}{3,16:######0.0000}", k, applied, indicated, pRaw(k - 1)) & _
                            vbNewLine)
            End Select
        Next
        ' Shows the number the next added point will get.
        txtDataPoint.Text = CStr(calData.DataPointCount + 1)

        Return True
    End Function

    ''' <summary>
    ''' Update pressure conformance data display.
    ''' </summary>
    Private Function UpdateConformanceList() As Boolean
        ' Fills the conformance labels and list from correctionType and the corrected values; it
        ' only appends, so callers clear txtConformanceList first.
        Dim indicated As Double
        Dim applied As Double
        Dim k As Integer        'loop control

        'Update offset and span error data.
        Select Case correctionType
            ' With no correction there is no offset or span to report, so the unit labels are
            ' blanked as well.
            Case CORRECTION_TYPE_NO_CORRECTION  'Calibration uncorrected.

                lblConformanceOffset.Text = "None"
                lblConformanceOffsetLabel.Text = ""
                lblConformanceSpan.Text = "None"
                lblConformanceSpanLabel.Text = ""

            Case CORRECTION_TYPE_OFFSET  'Offset correction.
                ' Four decimals, leading zero kept, negatives shown with a minus sign rather than
                ' parentheses, and no digit grouping.
                lblConformanceOffset.Text = FormatNumber(averageOffset, 4, TriState.True, TriState.False, TriState.False)
                lblConformanceOffsetLabel.Text = "percent of full scale"
                lblConformanceSpan.Text = "None"
                lblConformanceSpanLabel.Text = ""

            Case CORRECTION_TYPE_OFFSET_AND_SPAN  'Offset and span adjustment.
                ' Offset-and-span mode reports offset rather than averageOffset, the value the
                ' offset-only mode uses.
                lblConformanceOffset.Text = FormatNumber(offset, 4, TriState.True, TriState.False, TriState.False)
                lblConformanceOffsetLabel.Text = "percent of full scale"
                lblConformanceSpan.Text = FormatNumber(spanError, 4, TriState.True, TriState.False, TriState.False)
                lblConformanceSpanLabel.Text = "percent of full scale"

            ' Returns before any rows are written, so the list stays as the caller cleared it.
            Case Else
                MsgBox("Unknown correction type.")
                Return False
        End Select

        lblConformanceListHeader.Text = "Point      P Applied      P Corrected   Conformance (% f.s.)" & vbNewLine

        'Update raw % f.s. values.
        For k = 1 To calData.DataPointCount
            calData.GetDataPoint(k, applied, indicated)
            ' pCorr and pErr must already hold one entry per point; ApplyCorrection is called just
            ' before this in each adjustment handler.
            txtConformanceList.AppendText( _
                String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", k, applied, pCorr(k - 1), pErr(k - 1)) & _
                 vbNewLine)

        Next

        Return True
    End Function

    ''' <summary>
    ''' Event Handler for btnAddDataPoint.
    ''' </summary>
    Private Sub btnAddDataPoint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDataPoint.Click

        ' Checks the typed values and the full scale before storing a point, so bad input never
        ' reaches calData.
        Dim success As Boolean
        Dim indicated As Double
        Dim applied As Double

        success = Double.TryParse(txtApplied.Text, applied)
        If Not success Then
            MsgBox("Illegal applied pressure value")
            Exit Sub
        End If

        success = Double.TryParse(txtIndicated.Text, indicated)
        If Not success Then
            MsgBox("Illegal indicated pressure value")
            Exit Sub
        End If

        success = Double.TryParse(txtFullScalePressure.Text, fullScale)
        If Not success Or fullScale <= 0.0 Then
            MsgBox("Illegal full scale pressure value")
            Exit Sub
        End If

        ' The parsing above only validates; AddDataPoint is given the original text, not the
        ' parsed numbers.
        If calData.AddDataPoint(txtApplied.Text, txtIndicated.Text) Then
            UpdateCalDataList()
            txtDataPoint.Text = CStr(calData.DataPointCount + 1)
            txtApplied.Clear()
            txtIndicated.Clear()
            ' Having at least one point unlocks moving on, editing, clearing and plotting.
            btnNext.Enabled = True
            txtApplied.Focus()
            btnEdit.Enabled = True
            btnClear.Enabled = True
            btnDataPlot.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Event Handler for btnLoadDataFromFile.
    ''' </summary>
    Private Sub btnLoadDataFromFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoadDataFromFile.Click

        If calData.LoadDataFromFile() = True Then
            ' The full scale read from the file is written to the textbox first, because
            ' UpdateCalDataList parses it from there.
            txtFullScalePressure.Text = calData.FullScalePressure.ToString
            txtDataPoint.Text = CStr(calData.DataPointCount + 1)
            Call UpdateCalDataList()
            ' Buttons are only enabled when the file yielded points; otherwise they keep their
            ' current state.
            If calData.DataPointCount > 0 Then
                btnNext.Enabled = True
                btnEdit.Enabled = True
                btnClear.Enabled = True
                btnDataPlot.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event Handler for btnEdit.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        frmEdit.StartPosition = FormStartPosition.CenterParent
        ' Modal: the refresh below runs only after the edit form closes, so it sees any changes
        ' made there.
        frmEdit.ShowDialog()

        Call UpdateCalDataList()
        ' If editing removed every point, the actions that need data are disabled again.
        If calData.DataPointCount = 0 Then
            btnEdit.Enabled = False
            btnClear.Enabled = False
            btnDataPlot.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Event Handler for btnClear.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ' Empties the shared store as well as the display; btnNext stays enabled, but its
        ' data-page check rejects a count of zero.
        calData.ClearData()
        InitializeDataList()
        txtDataPoint.Text = "1"
        btnEdit.Enabled = False
        btnClear.Enabled = False
        btnDataPlot.Enabled = False
    End Sub

    ''' <summary>
    ''' Event Handler for btnDataPlot.
    ''' </summary>
    Private Sub btnDataPlot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDataPlot.Click
        Dim indicated As Double
        Dim applied As Double
        Dim k As Integer        'loop control
        Dim success As Boolean

        ' Checked first, so an empty store shows its own message rather than a full-scale error.
        If calData.DataPointCount < 1 Then
            MsgBox("No data points available to plot.")
            Exit Sub
        End If

        success = Double.TryParse(txtFullScalePressure.Text, fullScale)
        If Not success Or fullScale <= 0.0 Then
            MsgBox("Illegal full scale pressure value")
            Exit Sub
        End If

        'Configure plot for existing data.
        plot.ClearPlot()
        plot.PlotTitle = "Pressure Error vs. Applied Pressure"
        plot.XLabel = "Applied Pressure"
        plot.YLabel = "Pressure Error (% f.s.)"
        plot.XTracking = True
        plot.YTracking = True
        ' Tracking snaps to data points on the X axis.
        plot.XTrackingStyle = PlotControl.TrackingStyleEnum.tsData

        For k = 1 To calData.DataPointCount
            calData.GetDataPoint(k, applied, indicated)
            ' Same percent-of-full-scale error that UpdateCalDataList stores in pRaw, plotted
            ' against the applied pressure.
            Dim yValue As Double = ((indicated - applied) / fullScale) * 100.0
            plot.AddDataPoint(applied, yValue)
        Next

        ' currentPage is left unchanged, so btnPlotOK can tell which panel to restore.
        pnlData.Visible = False
        pnlPlot.Visible = True
        btnPrevious.Enabled = False
        ' Navigation is locked while the plot is shown so the page cannot change underneath it;
        ' btnPlotOK turns it back on.
        btnNext.Enabled = False

    End Sub

    ''' <summary>
    ''' Event Handler for btnPlotOK.
    ''' </summary>
    Private Sub btnPlotOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlotOK.Click

        pnlPlot.Visible = False
        ' Only the data and conformance pages are restored; for any other currentPage just the
        ' plot panel is hidden.
        If (currentPage = PAGE_DATA) Then
            pnlData.Visible = True
        ElseIf (currentPage = PAGE_CONFORMANCE) Then
            pnlConformance.Visible = True
        End If
        btnPrevious.Enabled = True
        btnNext.Enabled = True

    End Sub

    ''' <summary>
    ''' Event Handler for btnTransducerC1T1
    ''' </summary>
    Private Sub btnTransducerC1T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTransducerC1T1.Click

        ' deviceType and calibrationType set here decide, on the conformance page, which
        ' calculation page btnNext opens and whether device read buttons are enabled.
        deviceType = DeviceTypeEnum.Transducer       'Transducer board.
        calibrationType = CalibrationTypeEnum.C1T1
        lblStatus.Text = "Transducer:  Adjust C1/T1"

        ChangePage(PAGE_DATA, True, True)

        ' Navigation buttons are hidden on the calibration-type page and shown once a type is
        ' chosen; btnPrevious hides them again when returning.
        btnNext.Visible = True
        btnPrevious.Visible = True

    End Sub

    ''' <summary>
    ''' Event Handler for btnIntelligentPAPM
    ''' </summary>
    Private Sub btnIntelligentPAPM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntelligentPAPM.Click

        deviceType = DeviceTypeEnum.Intelligent      'Intelligent device.
        calibrationType = CalibrationTypeEnum.PAPM   'PA/PM calibration.
        lblStatus.Text = "Intelligent:  Adjust PA/PM"

        ChangePage(PAGE_DATA, True, True)

        btnNext.Visible = True
        btnPrevious.Visible = True

    End Sub

    ''' <summary>
    ''' Event Handler for btnIntelligentC1T1
    ''' </summary>
    Private Sub btnIntelligentC1T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntelligentC1T1.Click

        deviceType = DeviceTypeEnum.Intelligent      'Intelligent device.
        calibrationType = CalibrationTypeEnum.C1T1   'C1/T1 calibration.
        lblStatus.Text = "Intelligent:  Adjust C1/T1"

        ChangePage(PAGE_DATA, True, True)

        btnNext.Visible = True
        btnPrevious.Visible = True

    End Sub

    ''' <summary>
    ''' Event Handler for btnNext.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click

        Select Case currentPage
                'Data page
            Case PAGE_DATA
                ' Each check stops the move with a message, so the summary is only reached with
                ' units, a full scale and at least one point.
                If txtPressureUnit.Text = "" Then
                    MsgBox("Bad pressure units value")
                    Exit Sub
                End If

                If txtFullScalePressure.Text = "" Then
                    MsgBox("Bad full scale pressure value")
                    Exit Sub
                End If

                If calData.DataPointCount = 0 Then
                    MsgBox("No calibration data entered")
                    Exit Sub
                End If

                ' The page is switched before UpdateSummary fills it.
                ChangePage(PAGE_SUMMARY, False, True)
                UpdateSummary()

                ' Offset-and-span adjustment is only offered when there are at least two points.
                If calData.DataPointCount = 1 Then
                    btnOffsetSpanAdjustment.Enabled = False
                Else
                    btnOffsetSpanAdjustment.Enabled = True
                End If

            ' The summary page moves on through the three adjustment buttons, not through btnNext.
            Case PAGE_SUMMARY
                'Already handled with corresponding click events.

            Case PAGE_CONFORMANCE
                ' The calculation page reached depends on the calibration type chosen at the
                ' start.
                If calibrationType = CalibrationTypeEnum.C1T1 Then

                    ChangePage(PAGE_CALCULATE_C1_T1, False, True)
                    If (deviceType = DeviceTypeEnum.Intelligent) Then
                        btnGetC1T1D1FromDevice.Enabled = True
                        btnWriteC1T1ToDevice.Enabled = True
                    Else
                        btnGetC1T1D1FromDevice.Enabled = False
                        btnWriteC1T1ToDevice.Enabled = False
                    End If

                    btnWriteC1T1ToDevice.Enabled = False
                    btnPrintC1T1Report.Enabled = False
                    btnCalculateNewC1T1.Enabled = False
                    btnSaveDatabaseTextFileC1T1.Enabled = False
                    ' Old, new and correction fields are cleared so nothing from an earlier pass
                    ' stays on the page.
                    txtOldC1.Clear()
                    txtOldT1.Clear()
                    txtD1.Clear()
                    txtOffsetCorrection.Clear()
                    txtSpanCorrection.Clear()
                    txtNewC1.Clear()
                    txtNewT1.Clear()
                    ' The label mirrors the adjustment chosen on the summary page; any other
                    ' correctionType leaves it unchanged.
                    Select Case correctionType
                        Case CORRECTION_TYPE_NO_CORRECTION
                            lblCorrectionTypeC1T1.Text = "No correction"
                        Case CORRECTION_TYPE_OFFSET
                            lblCorrectionTypeC1T1.Text = "Offset"
                        Case CORRECTION_TYPE_OFFSET_AND_SPAN
                            lblCorrectionTypeC1T1.Text = "Offset and span"
                    End Select

                ElseIf calibrationType = CalibrationTypeEnum.PAPM Then

                    ChangePage(PAGE_CALCULATE_PA_PM, False, True)

                    If (deviceType = DeviceTypeEnum.Intelligent) Then
                        btnGetPAAndPMFromDevice.Enabled = True
                    Else
                        btnGetPAAndPMFromDevice.Enabled = False
                    End If

                    btnWritePAAndPMToDevice.Enabled = False
                    btnPrintPAPMReport.Enabled = False
                    btnCalculatePAPM.Enabled = False
                    btnSaveDatabaseTextFilePAPM.Enabled = False
                    txtOldPA.Clear()
                    txtOldPM.Clear()
                    txtNewPA.Clear()
                    txtNewPM.Clear()
                    Select Case correctionType
                        Case CORRECTION_TYPE_NO_CORRECTION
                            lblCorrectionTypePAPM.Text = "No correction"
                        Case CORRECTION_TYPE_OFFSET
                            lblCorrectionTypePAPM.Text = "Offset"
                        Case CORRECTION_TYPE_OFFSET_AND_SPAN
                            lblCorrectionTypePAPM.Text = "Offset and span"
                    End Select

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Event Handler for btnPrevious.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click

        Select Case currentPage

            Case PAGE_DATA 'Entering data points
                ' Going back to the first page hides navigation again, mirroring the
                ' device-selection handlers that showed it.
                ChangePage(PAGE_CALIBRATION_TYPE, False, False)

                btnNext.Visible = False
                btnPrevious.Visible = False

                'Graph, summary, or conformance page.
            Case PAGE_SUMMARY
                ChangePage(PAGE_DATA, True, True)

                'Calculate New C1/T1 or PA/PM page.
            Case PAGE_CONFORMANCE
                ChangePage(PAGE_SUMMARY, False, True)
                ' The summary is refilled on the way back so it matches the current data.
                UpdateSummary()

            Case PAGE_CALCULATE_PA_PM, PAGE_CALCULATE_C1_T1
                ' The conformance list is not rebuilt here, so it still shows the rows from the
                ' last adjustment.
                ChangePage(PAGE_CONFORMANCE, True, True)

        End Select

    End Sub

    ''' <summary>
    ''' Event Handler for btnNoAdjustment.
    ''' </summary>
    Private Sub btnNoAdjustment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNoAdjustment.Click

        ' Each adjustment handler follows the same order: show the page, clear the list because
        ' UpdateConformanceList only appends, set correctionType, compute the correction, then
        ' list it.
        ChangePage(PAGE_CONFORMANCE, True, True)
        txtConformanceList.Clear()

        ' Must be set before UpdateConformanceList, which chooses its labels from it and reports
        ' an unknown type otherwise.
        correctionType = CORRECTION_TYPE_NO_CORRECTION
        ApplyCorrection()
        UpdateConformanceList()

    End Sub

    ''' <summary>
    ''' Event Handler for btnOffsetAdjustment.
    ''' </summary>
    Private Sub btnOffsetAdjustment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOffsetAdjustment.Click

        ChangePage(PAGE_CONFORMANCE, True, True)
        txtConformanceList.Clear()

        ' Offset-only correction; the list then reports averageOffset.
        correctionType = CORRECTION_TYPE_OFFSET
        ApplyCorrection()
        UpdateConformanceList()

    End Sub

    ''' <summary>
    ''' Event Handler for btnOffsetSpanAdjustment.
    ''' </summary>
    Private Sub btnOffsetSpanAdjustment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOffsetSpanAdjustment.Click

        ChangePage(PAGE_CONFORMANCE, True, True)
        txtConformanceList.Clear()

        ' Only reachable with two or more points, since btnNext disables this button for a single
        ' point.
        correctionType = CORRECTION_TYPE_OFFSET_AND_SPAN
        ApplyCorrection()
        UpdateConformanceList()

    End Sub

    ''' <summary>
    ''' Opens the C1/T1 calculation page with cleared fields and enables the device read, write and
    ''' save buttons only for intelligent devices.
    ''' </summary>
    Private Sub btnCalculateNewC1AndT1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ChangePage(PAGE_CALCULATE_C1_T1, False, True)

        ' Any correction type other than offset, including no correction, produces the "Offset and
        ' span" text.
        If (correctionType = CORRECTION_TYPE_OFFSET) Then
            lblCorrectionTypePAPM.Text = "Offset"
        Else
            lblCorrectionTypePAPM.Text = "Offset and span"
        End If

        btnPrintC1T1Report.Enabled = False
        ' Only the two shown device types are handled; any other value leaves the buttons as they
        ' were.
        Select Case deviceType
            Case DeviceTypeEnum.Intelligent
                btnGetC1T1D1FromDevice.Enabled = True
                btnWriteC1T1ToDevice.Enabled = True
                btnSaveDatabaseTextFileC1T1.Enabled = True
            Case DeviceTypeEnum.Transducer
                btnGetC1T1D1FromDevice.Enabled = False
                btnWriteC1T1ToDevice.Enabled = False
                btnSaveDatabaseTextFileC1T1.Enabled = False
        End Select

        ' Clears every old, derived and new coefficient field so values from an earlier
        ' calculation cannot be reused.
        txtOldC1.Clear()
        txtOldT1.Clear()
        txtD1.Clear()
        txtOffsetCorrection.Clear()
        txtSpanCorrection.Clear()
        txtNewC1.Clear()
        txtNewT1.Clear()

    End Sub

    ''' <summary>
    ''' Opens the PA/PM calculation page, sets the correction label and clears the old and new PA/PM
    ''' fields.
    ''' </summary>
    Private Sub btnCalculateNewPAAndPM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ChangePage(PAGE_CALCULATE_PA_PM, False, True)

        ' As in the C1/T1 handler, anything other than offset is labelled "Offset and span".
        If (correctionType = CORRECTION_TYPE_OFFSET) Then
            lblCorrectionTypePAPM.Text = "Offset"
        Else
            lblCorrectionTypePAPM.Text = "Offset and span"
        End If

        txtOldPA.Clear()
        txtOldPM.Clear()
        txtNewPA.Clear()
        txtNewPM.Clear()
    End Sub

    ''' <summary>
    ''' Event Handler for btnPlotConformance
    ''' </summary>
    Private Sub btnPlotConformance_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Navigation is hidden before plotting so the page cannot change while the conformance
        ' plot is shown.
        btnPrevious.Visible = False
        btnNext.Visible = False

        PlotConformance()

    End Sub

End Class
