Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim PlotChannelTraceXY1 As Iocomp.Classes.PlotChannelTraceXY = New Iocomp.Classes.PlotChannelTraceXY
        Dim PlotDataCursorXY1 As Iocomp.Classes.PlotDataCursorXY = New Iocomp.Classes.PlotDataCursorXY
        Dim PlotDataView1 As Iocomp.Classes.PlotDataView = New Iocomp.Classes.PlotDataView
        Dim PlotLabelBasic1 As Iocomp.Classes.PlotLabelBasic = New Iocomp.Classes.PlotLabelBasic
        Dim PlotLegendBasic1 As Iocomp.Classes.PlotLegendBasic = New Iocomp.Classes.PlotLegendBasic
        Dim PlotXAxis1 As Iocomp.Classes.PlotXAxis = New Iocomp.Classes.PlotXAxis
        Dim PlotYAxis1 As Iocomp.Classes.PlotYAxis = New Iocomp.Classes.PlotYAxis
        Me.pnlData = New System.Windows.Forms.Panel
        Me.btnSaveDataToFile = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.Label50 = New System.Windows.Forms.Label
        Me.txtPressureUnit = New System.Windows.Forms.TextBox
        Me.btnDataPlot = New System.Windows.Forms.Button
        Me.lblDataListHeader = New System.Windows.Forms.Label
        Me.btnEdit = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtDataPoint = New System.Windows.Forms.TextBox
        Me.btnAddDataPoint = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtIndicated = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtApplied = New System.Windows.Forms.TextBox
        Me.txtDataList = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtFullScalePressure = New System.Windows.Forms.TextBox
        Me.btnLoadDataFromFile = New System.Windows.Forms.Button
        Me.btnTest = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.pnlPlot = New System.Windows.Forms.Panel
        Me.btnPlotOK = New System.Windows.Forms.Button
        Me.Plot1 = New Iocomp.Instrumentation.Plotting.Plot
        Me.pnlSummary = New System.Windows.Forms.Panel
        Me.btnOffsetSpanAdjustment = New System.Windows.Forms.Button
        Me.btnOffsetAdjustment = New System.Windows.Forms.Button
        Me.btnNoAdjustment = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.lblRMSConformance = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.lblSpanError = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblAverageOffset2 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblResidualRMSError = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblAverageOffset1 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblRMSError = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pnlConformance = New System.Windows.Forms.Panel
        Me.btnPlotConformance = New System.Windows.Forms.Button
        Me.lblConformanceSpanLabel = New System.Windows.Forms.Label
        Me.lblConformanceSpan = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblConformanceOffsetLabel = New System.Windows.Forms.Label
        Me.lblConformanceOffset = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.lblConformanceListHeader = New System.Windows.Forms.Label
        Me.txtConformanceList = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.pnlCalculateNewPAPM = New System.Windows.Forms.Panel
        Me.btnSaveDatabaseTextFilePAPM = New System.Windows.Forms.Button
        Me.btnWritePAAndPMToDevice = New System.Windows.Forms.Button
        Me.btnGetPAAndPMFromDevice = New System.Windows.Forms.Button
        Me.btnCalculatePAPM = New System.Windows.Forms.Button
        Me.btnPrintPAPMReport = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.txtNewPM = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.txtNewPA = New System.Windows.Forms.TextBox
        Me.lblCorrectionTypePAPM = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtOldPM = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtOldPA = New System.Windows.Forms.TextBox
        Me.pnlCalculateNewC1T1 = New System.Windows.Forms.Panel
        Me.btnSaveDatabaseTextFileC1T1 = New System.Windows.Forms.Button
        Me.btnWriteC1T1ToDevice = New System.Windows.Forms.Button
        Me.btnGetC1T1D1FromDevice = New System.Windows.Forms.Button
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.txtSpanCorrection = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txtOffsetCorrection = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtD1 = New System.Windows.Forms.TextBox
        Me.btnCalculateNewC1T1 = New System.Windows.Forms.Button
        Me.btnPrintC1T1Report = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.txtNewT1 = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtNewC1 = New System.Windows.Forms.TextBox
        Me.lblCorrectionTypeC1T1 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.lblOldT1 = New System.Windows.Forms.Label
        Me.txtOldT1 = New System.Windows.Forms.TextBox
        Me.lblOldC1 = New System.Windows.Forms.Label
        Me.txtOldC1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnIntelligentPAPM = New System.Windows.Forms.Button
        Me.btnIntelligentC1T1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnTransducerC1T1 = New System.Windows.Forms.Button
        Me.pnlCalibrationType = New System.Windows.Forms.Panel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.pnlData.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.pnlPlot.SuspendLayout()
        Me.pnlSummary.SuspendLayout()
        Me.pnlConformance.SuspendLayout()
        Me.pnlCalculateNewPAPM.SuspendLayout()
        Me.pnlCalculateNewC1T1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.pnlCalibrationType.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlData
        '
        Me.pnlData.Controls.Add(Me.btnSaveDataToFile)
        Me.pnlData.Controls.Add(Me.Label2)
        Me.pnlData.Controls.Add(Me.GroupBox4)
        Me.pnlData.Controls.Add(Me.btnLoadDataFromFile)
        Me.pnlData.Location = New System.Drawing.Point(12, 12)
        Me.pnlData.Name = "pnlData"
        Me.pnlData.Size = New System.Drawing.Size(515, 595)
        Me.pnlData.TabIndex = 2
        Me.pnlData.Visible = False
        '
        'btnSaveDataToFile
        '
        Me.btnSaveDataToFile.Location = New System.Drawing.Point(269, 54)
        Me.btnSaveDataToFile.Name = "btnSaveDataToFile"
        Me.btnSaveDataToFile.Size = New System.Drawing.Size(114, 23)
        Me.btnSaveDataToFile.TabIndex = 16
        Me.btnSaveDataToFile.Text = "Save Data To File"
        Me.btnSaveDataToFile.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 24)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Data"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnClear)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.txtPressureUnit)
        Me.GroupBox4.Controls.Add(Me.btnDataPlot)
        Me.GroupBox4.Controls.Add(Me.lblDataListHeader)
        Me.GroupBox4.Controls.Add(Me.btnEdit)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.txtDataPoint)
        Me.GroupBox4.Controls.Add(Me.btnAddDataPoint)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtIndicated)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.txtApplied)
        Me.GroupBox4.Controls.Add(Me.txtDataList)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txtFullScalePressure)
        Me.GroupBox4.Location = New System.Drawing.Point(20, 103)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(474, 479)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Calibration Data"
        '
        'btnClear
        '
        Me.btnClear.Enabled = False
        Me.btnClear.Location = New System.Drawing.Point(351, 129)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(49, 23)
        Me.btnClear.TabIndex = 20
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(132, 45)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 13)
        Me.Label50.TabIndex = 19
        Me.Label50.Text = "Pressure unit"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPressureUnit
        '
        Me.txtPressureUnit.Location = New System.Drawing.Point(132, 61)
        Me.txtPressureUnit.Name = "txtPressureUnit"
        Me.txtPressureUnit.Size = New System.Drawing.Size(91, 20)
        Me.txtPressureUnit.TabIndex = 18
        Me.txtPressureUnit.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnDataPlot
        '
        Me.btnDataPlot.Enabled = False
        Me.btnDataPlot.Location = New System.Drawing.Point(406, 129)
        Me.btnDataPlot.Name = "btnDataPlot"
        Me.btnDataPlot.Size = New System.Drawing.Size(49, 23)
        Me.btnDataPlot.TabIndex = 17
        Me.btnDataPlot.Text = "Plot"
        Me.btnDataPlot.UseVisualStyleBackColor = True
        '
        'lblDataListHeader
        '
        Me.lblDataListHeader.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataListHeader.Location = New System.Drawing.Point(16, 184)
        Me.lblDataListHeader.Name = "lblDataListHeader"
        Me.lblDataListHeader.Size = New System.Drawing.Size(437, 13)
        Me.lblDataListHeader.TabIndex = 15
        Me.lblDataListHeader.Text = "Header"
        '
        'btnEdit
        '
        Me.btnEdit.Enabled = False
        Me.btnEdit.Location = New System.Drawing.Point(296, 129)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(49, 23)
        Me.btnEdit.TabIndex = 13
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 110)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Data Point"
        '
        'txtDataPoint
        '
        Me.txtDataPoint.Location = New System.Drawing.Point(13, 130)
        Me.txtDataPoint.Name = "txtDataPoint"
        Me.txtDataPoint.ReadOnly = True
        Me.txtDataPoint.Size = New System.Drawing.Size(38, 20)
        Me.txtDataPoint.TabIndex = 11
        Me.txtDataPoint.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnAddDataPoint
        '
        Me.btnAddDataPoint.Location = New System.Drawing.Point(241, 129)
        Me.btnAddDataPoint.Name = "btnAddDataPoint"
        Me.btnAddDataPoint.Size = New System.Drawing.Size(49, 23)
        Me.btnAddDataPoint.TabIndex = 10
        Me.btnAddDataPoint.Text = "Add"
        Me.btnAddDataPoint.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(149, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "P Indicated"
        '
        'txtIndicated
        '
        Me.txtIndicated.Location = New System.Drawing.Point(142, 130)
        Me.txtIndicated.Name = "txtIndicated"
        Me.txtIndicated.Size = New System.Drawing.Size(75, 20)
        Me.txtIndicated.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(70, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "P Applied"
        '
        'txtApplied
        '
        Me.txtApplied.Location = New System.Drawing.Point(59, 130)
        Me.txtApplied.Name = "txtApplied"
        Me.txtApplied.Size = New System.Drawing.Size(75, 20)
        Me.txtApplied.TabIndex = 6
        '
        'txtDataList
        '
        Me.txtDataList.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDataList.Location = New System.Drawing.Point(19, 200)
        Me.txtDataList.Multiline = True
        Me.txtDataList.Name = "txtDataList"
        Me.txtDataList.ReadOnly = True
        Me.txtDataList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDataList.Size = New System.Drawing.Size(435, 230)
        Me.txtDataList.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Full-scale pressure"
        '
        'txtFullScalePressure
        '
        Me.txtFullScalePressure.Location = New System.Drawing.Point(9, 61)
        Me.txtFullScalePressure.Name = "txtFullScalePressure"
        Me.txtFullScalePressure.Size = New System.Drawing.Size(91, 20)
        Me.txtFullScalePressure.TabIndex = 3
        Me.txtFullScalePressure.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnLoadDataFromFile
        '
        Me.btnLoadDataFromFile.Location = New System.Drawing.Point(132, 54)
        Me.btnLoadDataFromFile.Name = "btnLoadDataFromFile"
        Me.btnLoadDataFromFile.Size = New System.Drawing.Size(114, 23)
        Me.btnLoadDataFromFile.TabIndex = 0
        Me.btnLoadDataFromFile.Text = "Load Data From File"
        Me.btnLoadDataFromFile.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(215, 622)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 16
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        Me.btnTest.Visible = False
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Image = CType(resources.GetObject("btnNext.Image"), System.Drawing.Image)
        Me.btnNext.Location = New System.Drawing.Point(487, 613)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(40, 40)
        Me.btnNext.TabIndex = 17
        Me.btnNext.UseVisualStyleBackColor = True
        Me.btnNext.Visible = False
        '
        'btnPrevious
        '
        Me.btnPrevious.Image = CType(resources.GetObject("btnPrevious.Image"), System.Drawing.Image)
        Me.btnPrevious.Location = New System.Drawing.Point(12, 613)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(40, 40)
        Me.btnPrevious.TabIndex = 18
        Me.btnPrevious.UseVisualStyleBackColor = True
        Me.btnPrevious.Visible = False
        '
        'pnlPlot
        '
        Me.pnlPlot.Controls.Add(Me.btnPlotOK)
        Me.pnlPlot.Controls.Add(Me.Plot1)
        Me.pnlPlot.Location = New System.Drawing.Point(12, 12)
        Me.pnlPlot.Name = "pnlPlot"
        Me.pnlPlot.Size = New System.Drawing.Size(515, 595)
        Me.pnlPlot.TabIndex = 19
        Me.pnlPlot.Visible = False
        '
        'btnPlotOK
        '
        Me.btnPlotOK.Location = New System.Drawing.Point(217, 441)
        Me.btnPlotOK.Name = "btnPlotOK"
        Me.btnPlotOK.Size = New System.Drawing.Size(75, 23)
        Me.btnPlotOK.TabIndex = 17
        Me.btnPlotOK.Text = "OK"
        Me.btnPlotOK.UseVisualStyleBackColor = True
        '
        'Plot1
        '
        Me.Plot1.LoadingBegin()
        PlotChannelTraceXY1.Color = System.Drawing.Color.Red
        PlotChannelTraceXY1.Name = "Channel 1"
        PlotChannelTraceXY1.TitleText = "Channel 1"
        PlotChannelTraceXY1.Trace.Visible = True
        Me.Plot1.Channels.Add(PlotChannelTraceXY1)
        PlotDataCursorXY1.Hint.Fill.Pen.Color = System.Drawing.SystemColors.InfoText
        PlotDataCursorXY1.Name = "Data-Cursor 1"
        PlotDataCursorXY1.TitleText = "Data-Cursor 1"
        Me.Plot1.DataCursors.Add(PlotDataCursorXY1)
        PlotDataView1.Name = "Data-View 1"
        PlotDataView1.TitleText = "Data-View 1"
        Me.Plot1.DataViews.Add(PlotDataView1)
        PlotLabelBasic1.DockOrder = 0
        PlotLabelBasic1.Name = "Label 1"
        Me.Plot1.Labels.Add(PlotLabelBasic1)
        PlotLegendBasic1.DockOrder = 0
        PlotLegendBasic1.Name = "Legend 1"
        PlotLegendBasic1.TitleText = "Legend 1"
        PlotLegendBasic1.Visible = False
        Me.Plot1.Legends.Add(PlotLegendBasic1)
        Me.Plot1.Location = New System.Drawing.Point(19, 127)
        Me.Plot1.Name = "Plot1"
        Me.Plot1.Size = New System.Drawing.Size(479, 294)
        Me.Plot1.TabIndex = 0
        PlotXAxis1.DockOrder = 0
        PlotXAxis1.Name = "X-Axis 1"
        PlotXAxis1.Title.Text = "X-Axis 1"
        Me.Plot1.XAxes.Add(PlotXAxis1)
        PlotYAxis1.DockOrder = 0
        PlotYAxis1.Name = "Y-Axis 1"
        PlotYAxis1.Title.Text = "Y-Axis 1"
        Me.Plot1.YAxes.Add(PlotYAxis1)
        Me.Plot1.LoadingEnd()
        '
        'pnlSummary
        '
        Me.pnlSummary.Controls.Add(Me.btnOffsetSpanAdjustment)
        Me.pnlSummary.Controls.Add(Me.btnOffsetAdjustment)
        Me.pnlSummary.Controls.Add(Me.btnNoAdjustment)
        Me.pnlSummary.Controls.Add(Me.Label26)
        Me.pnlSummary.Controls.Add(Me.lblRMSConformance)
        Me.pnlSummary.Controls.Add(Me.Label28)
        Me.pnlSummary.Controls.Add(Me.Label19)
        Me.pnlSummary.Controls.Add(Me.lblSpanError)
        Me.pnlSummary.Controls.Add(Me.Label21)
        Me.pnlSummary.Controls.Add(Me.Label22)
        Me.pnlSummary.Controls.Add(Me.lblAverageOffset2)
        Me.pnlSummary.Controls.Add(Me.Label24)
        Me.pnlSummary.Controls.Add(Me.Label25)
        Me.pnlSummary.Controls.Add(Me.Label16)
        Me.pnlSummary.Controls.Add(Me.lblResidualRMSError)
        Me.pnlSummary.Controls.Add(Me.Label18)
        Me.pnlSummary.Controls.Add(Me.Label13)
        Me.pnlSummary.Controls.Add(Me.lblAverageOffset1)
        Me.pnlSummary.Controls.Add(Me.Label15)
        Me.pnlSummary.Controls.Add(Me.Label12)
        Me.pnlSummary.Controls.Add(Me.Label11)
        Me.pnlSummary.Controls.Add(Me.lblRMSError)
        Me.pnlSummary.Controls.Add(Me.Label9)
        Me.pnlSummary.Controls.Add(Me.Label8)
        Me.pnlSummary.Controls.Add(Me.Label1)
        Me.pnlSummary.Location = New System.Drawing.Point(12, 12)
        Me.pnlSummary.Name = "pnlSummary"
        Me.pnlSummary.Size = New System.Drawing.Size(515, 595)
        Me.pnlSummary.TabIndex = 21
        '
        'btnOffsetSpanAdjustment
        '
        Me.btnOffsetSpanAdjustment.Location = New System.Drawing.Point(350, 486)
        Me.btnOffsetSpanAdjustment.Name = "btnOffsetSpanAdjustment"
        Me.btnOffsetSpanAdjustment.Size = New System.Drawing.Size(152, 23)
        Me.btnOffsetSpanAdjustment.TabIndex = 35
        Me.btnOffsetSpanAdjustment.Text = "Offset and Span Adjustment"
        Me.btnOffsetSpanAdjustment.UseVisualStyleBackColor = True
        '
        'btnOffsetAdjustment
        '
        Me.btnOffsetAdjustment.Location = New System.Drawing.Point(186, 486)
        Me.btnOffsetAdjustment.Name = "btnOffsetAdjustment"
        Me.btnOffsetAdjustment.Size = New System.Drawing.Size(152, 23)
        Me.btnOffsetAdjustment.TabIndex = 34
        Me.btnOffsetAdjustment.Text = "Offset Adjustment"
        Me.btnOffsetAdjustment.UseVisualStyleBackColor = True
        '
        'btnNoAdjustment
        '
        Me.btnNoAdjustment.Location = New System.Drawing.Point(18, 486)
        Me.btnNoAdjustment.Name = "btnNoAdjustment"
        Me.btnNoAdjustment.Size = New System.Drawing.Size(152, 23)
        Me.btnNoAdjustment.TabIndex = 33
        Me.btnNoAdjustment.Text = "No Adjustment"
        Me.btnNoAdjustment.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(283, 408)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(39, 16)
        Me.Label26.TabIndex = 32
        Me.Label26.Text = "% f.s."
        '
        'lblRMSConformance
        '
        Me.lblRMSConformance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRMSConformance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRMSConformance.Location = New System.Drawing.Point(189, 408)
        Me.lblRMSConformance.Name = "lblRMSConformance"
        Me.lblRMSConformance.Size = New System.Drawing.Size(88, 18)
        Me.lblRMSConformance.TabIndex = 31
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(52, 408)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(125, 16)
        Me.Label28.TabIndex = 30
        Me.Label28.Text = "RMS conformance: "
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(283, 375)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(39, 16)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "% f.s."
        '
        'lblSpanError
        '
        Me.lblSpanError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSpanError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpanError.Location = New System.Drawing.Point(189, 375)
        Me.lblSpanError.Name = "lblSpanError"
        Me.lblSpanError.Size = New System.Drawing.Size(88, 18)
        Me.lblSpanError.TabIndex = 28
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(52, 375)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(77, 16)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Span error: "
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(283, 342)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(39, 16)
        Me.Label22.TabIndex = 26
        Me.Label22.Text = "% f.s."
        '
        'lblAverageOffset2
        '
        Me.lblAverageOffset2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAverageOffset2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverageOffset2.Location = New System.Drawing.Point(189, 342)
        Me.lblAverageOffset2.Name = "lblAverageOffset2"
        Me.lblAverageOffset2.Size = New System.Drawing.Size(88, 18)
        Me.lblAverageOffset2.TabIndex = 25
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.Location = New System.Drawing.Point(52, 342)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(101, 16)
        Me.Label24.TabIndex = 24
        Me.Label24.Text = "Average offset: "
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.Location = New System.Drawing.Point(18, 307)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(200, 16)
        Me.Label25.TabIndex = 23
        Me.Label25.Text = "After offset and span adjustment:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.Location = New System.Drawing.Point(283, 252)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(39, 16)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "% f.s."
        '
        'lblResidualRMSError
        '
        Me.lblResidualRMSError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblResidualRMSError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResidualRMSError.Location = New System.Drawing.Point(189, 252)
        Me.lblResidualRMSError.Name = "lblResidualRMSError"
        Me.lblResidualRMSError.Size = New System.Drawing.Size(88, 18)
        Me.lblResidualRMSError.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(52, 252)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(132, 16)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Residual RMS error: "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(283, 219)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(39, 16)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "% f.s."
        '
        'lblAverageOffset1
        '
        Me.lblAverageOffset1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblAverageOffset1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAverageOffset1.Location = New System.Drawing.Point(189, 219)
        Me.lblAverageOffset1.Name = "lblAverageOffset1"
        Me.lblAverageOffset1.Size = New System.Drawing.Size(88, 18)
        Me.lblAverageOffset1.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(52, 219)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(101, 16)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Average offset: "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(18, 184)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(141, 16)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "After offset adjustment:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(220, 128)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(164, 16)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "percent of full scale (% f.s.)"
        '
        'lblRMSError
        '
        Me.lblRMSError.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRMSError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRMSError.Location = New System.Drawing.Point(126, 128)
        Me.lblRMSError.Name = "lblRMSError"
        Me.lblRMSError.Size = New System.Drawing.Size(88, 18)
        Me.lblRMSError.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(45, 128)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(75, 16)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "RMS error: "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(18, 90)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(173, 16)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Data summary (as entered):"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 24)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Summary"
        '
        'pnlConformance
        '
        Me.pnlConformance.Controls.Add(Me.btnPlotConformance)
        Me.pnlConformance.Controls.Add(Me.lblConformanceSpanLabel)
        Me.pnlConformance.Controls.Add(Me.lblConformanceSpan)
        Me.pnlConformance.Controls.Add(Me.Label34)
        Me.pnlConformance.Controls.Add(Me.lblConformanceOffsetLabel)
        Me.pnlConformance.Controls.Add(Me.lblConformanceOffset)
        Me.pnlConformance.Controls.Add(Me.Label37)
        Me.pnlConformance.Controls.Add(Me.Label31)
        Me.pnlConformance.Controls.Add(Me.lblConformanceListHeader)
        Me.pnlConformance.Controls.Add(Me.txtConformanceList)
        Me.pnlConformance.Controls.Add(Me.Label29)
        Me.pnlConformance.Location = New System.Drawing.Point(12, 12)
        Me.pnlConformance.Name = "pnlConformance"
        Me.pnlConformance.Size = New System.Drawing.Size(515, 595)
        Me.pnlConformance.TabIndex = 22
        '
        'btnPlotConformance
        '
        Me.btnPlotConformance.Location = New System.Drawing.Point(168, 480)
        Me.btnPlotConformance.Name = "btnPlotConformance"
        Me.btnPlotConformance.Size = New System.Drawing.Size(170, 35)
        Me.btnPlotConformance.TabIndex = 29
        Me.btnPlotConformance.Text = "Plot Conformance"
        Me.btnPlotConformance.UseVisualStyleBackColor = True
        '
        'lblConformanceSpanLabel
        '
        Me.lblConformanceSpanLabel.AutoSize = True
        Me.lblConformanceSpanLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConformanceSpanLabel.Location = New System.Drawing.Point(200, 120)
        Me.lblConformanceSpanLabel.Name = "lblConformanceSpanLabel"
        Me.lblConformanceSpanLabel.Size = New System.Drawing.Size(122, 16)
        Me.lblConformanceSpanLabel.TabIndex = 28
        Me.lblConformanceSpanLabel.Text = "percent of full scale"
        '
        'lblConformanceSpan
        '
        Me.lblConformanceSpan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConformanceSpan.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConformanceSpan.Location = New System.Drawing.Point(106, 120)
        Me.lblConformanceSpan.Name = "lblConformanceSpan"
        Me.lblConformanceSpan.Size = New System.Drawing.Size(88, 18)
        Me.lblConformanceSpan.TabIndex = 27
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(45, 122)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(46, 16)
        Me.Label34.TabIndex = 26
        Me.Label34.Text = "Span: "
        '
        'lblConformanceOffsetLabel
        '
        Me.lblConformanceOffsetLabel.AutoSize = True
        Me.lblConformanceOffsetLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConformanceOffsetLabel.Location = New System.Drawing.Point(200, 87)
        Me.lblConformanceOffsetLabel.Name = "lblConformanceOffsetLabel"
        Me.lblConformanceOffsetLabel.Size = New System.Drawing.Size(122, 16)
        Me.lblConformanceOffsetLabel.TabIndex = 25
        Me.lblConformanceOffsetLabel.Text = "percent of full scale"
        '
        'lblConformanceOffset
        '
        Me.lblConformanceOffset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblConformanceOffset.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConformanceOffset.Location = New System.Drawing.Point(106, 87)
        Me.lblConformanceOffset.Name = "lblConformanceOffset"
        Me.lblConformanceOffset.Size = New System.Drawing.Size(88, 18)
        Me.lblConformanceOffset.TabIndex = 24
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.Location = New System.Drawing.Point(45, 89)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(48, 16)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "Offset: "
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(17, 55)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(289, 16)
        Me.Label31.TabIndex = 18
        Me.Label31.Text = "Conformance (remaining error) after adjustment:"
        '
        'lblConformanceListHeader
        '
        Me.lblConformanceListHeader.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConformanceListHeader.Location = New System.Drawing.Point(34, 166)
        Me.lblConformanceListHeader.Name = "lblConformanceListHeader"
        Me.lblConformanceListHeader.Size = New System.Drawing.Size(437, 13)
        Me.lblConformanceListHeader.TabIndex = 17
        Me.lblConformanceListHeader.Text = "Header"
        '
        'txtConformanceList
        '
        Me.txtConformanceList.Font = New System.Drawing.Font("Consolas", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConformanceList.Location = New System.Drawing.Point(37, 182)
        Me.txtConformanceList.Multiline = True
        Me.txtConformanceList.Name = "txtConformanceList"
        Me.txtConformanceList.ReadOnly = True
        Me.txtConformanceList.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtConformanceList.Size = New System.Drawing.Size(435, 230)
        Me.txtConformanceList.TabIndex = 16
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.Location = New System.Drawing.Point(16, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(135, 24)
        Me.Label29.TabIndex = 11
        Me.Label29.Text = "Conformance"
        '
        'pnlCalculateNewPAPM
        '
        Me.pnlCalculateNewPAPM.Controls.Add(Me.btnSaveDatabaseTextFilePAPM)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.btnWritePAAndPMToDevice)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.btnGetPAAndPMFromDevice)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.btnCalculatePAPM)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.btnPrintPAPMReport)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label20)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.txtNewPM)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label27)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.txtNewPA)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.lblCorrectionTypePAPM)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label23)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label17)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label14)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.txtOldPM)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.Label10)
        Me.pnlCalculateNewPAPM.Controls.Add(Me.txtOldPA)
        Me.pnlCalculateNewPAPM.Location = New System.Drawing.Point(12, 12)
        Me.pnlCalculateNewPAPM.Name = "pnlCalculateNewPAPM"
        Me.pnlCalculateNewPAPM.Size = New System.Drawing.Size(515, 595)
        Me.pnlCalculateNewPAPM.TabIndex = 36
        Me.pnlCalculateNewPAPM.Visible = False
        '
        'btnSaveDatabaseTextFilePAPM
        '
        Me.btnSaveDatabaseTextFilePAPM.Enabled = False
        Me.btnSaveDatabaseTextFilePAPM.Location = New System.Drawing.Point(164, 541)
        Me.btnSaveDatabaseTextFilePAPM.Name = "btnSaveDatabaseTextFilePAPM"
        Me.btnSaveDatabaseTextFilePAPM.Size = New System.Drawing.Size(180, 35)
        Me.btnSaveDatabaseTextFilePAPM.TabIndex = 35
        Me.btnSaveDatabaseTextFilePAPM.Text = "Save Database Text File"
        Me.btnSaveDatabaseTextFilePAPM.UseVisualStyleBackColor = True
        '
        'btnWritePAAndPMToDevice
        '
        Me.btnWritePAAndPMToDevice.Location = New System.Drawing.Point(164, 432)
        Me.btnWritePAAndPMToDevice.Name = "btnWritePAAndPMToDevice"
        Me.btnWritePAAndPMToDevice.Size = New System.Drawing.Size(180, 35)
        Me.btnWritePAAndPMToDevice.TabIndex = 34
        Me.btnWritePAAndPMToDevice.Text = "Write New PA and PM to Device"
        Me.btnWritePAAndPMToDevice.UseVisualStyleBackColor = True
        '
        'btnGetPAAndPMFromDevice
        '
        Me.btnGetPAAndPMFromDevice.Location = New System.Drawing.Point(164, 324)
        Me.btnGetPAAndPMFromDevice.Name = "btnGetPAAndPMFromDevice"
        Me.btnGetPAAndPMFromDevice.Size = New System.Drawing.Size(180, 35)
        Me.btnGetPAAndPMFromDevice.TabIndex = 33
        Me.btnGetPAAndPMFromDevice.Text = "Get PA and PM From Device"
        Me.btnGetPAAndPMFromDevice.UseVisualStyleBackColor = True
        '
        'btnCalculatePAPM
        '
        Me.btnCalculatePAPM.Location = New System.Drawing.Point(164, 378)
        Me.btnCalculatePAPM.Name = "btnCalculatePAPM"
        Me.btnCalculatePAPM.Size = New System.Drawing.Size(180, 35)
        Me.btnCalculatePAPM.TabIndex = 32
        Me.btnCalculatePAPM.Text = "Calculate New PA and PM"
        Me.btnCalculatePAPM.UseVisualStyleBackColor = True
        '
        'btnPrintPAPMReport
        '
        Me.btnPrintPAPMReport.Enabled = False
        Me.btnPrintPAPMReport.Location = New System.Drawing.Point(164, 486)
        Me.btnPrintPAPMReport.Name = "btnPrintPAPMReport"
        Me.btnPrintPAPMReport.Size = New System.Drawing.Size(180, 35)
        Me.btnPrintPAPMReport.TabIndex = 31
        Me.btnPrintPAPMReport.Text = "Print Report"
        Me.btnPrintPAPMReport.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(45, 275)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 13)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "New PM"
        '
        'txtNewPM
        '
        Me.txtNewPM.Location = New System.Drawing.Point(99, 272)
        Me.txtNewPM.Name = "txtNewPM"
        Me.txtNewPM.ReadOnly = True
        Me.txtNewPM.Size = New System.Drawing.Size(75, 20)
        Me.txtNewPM.TabIndex = 29
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(45, 237)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(46, 13)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "New PA"
        '
        'txtNewPA
        '
        Me.txtNewPA.Location = New System.Drawing.Point(99, 234)
        Me.txtNewPA.Name = "txtNewPA"
        Me.txtNewPA.ReadOnly = True
        Me.txtNewPA.Size = New System.Drawing.Size(75, 20)
        Me.txtNewPA.TabIndex = 27
        '
        'lblCorrectionTypePAPM
        '
        Me.lblCorrectionTypePAPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorrectionTypePAPM.Location = New System.Drawing.Point(161, 84)
        Me.lblCorrectionTypePAPM.Name = "lblCorrectionTypePAPM"
        Me.lblCorrectionTypePAPM.Size = New System.Drawing.Size(333, 18)
        Me.lblCorrectionTypePAPM.TabIndex = 26
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(45, 84)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(107, 16)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Correction type:  "
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(16, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(254, 24)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Calculate New PA and PM"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(45, 182)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "Old PM"
        '
        'txtOldPM
        '
        Me.txtOldPM.Location = New System.Drawing.Point(99, 179)
        Me.txtOldPM.Name = "txtOldPM"
        Me.txtOldPM.Size = New System.Drawing.Size(75, 20)
        Me.txtOldPM.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(45, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Old PA"
        '
        'txtOldPA
        '
        Me.txtOldPA.Location = New System.Drawing.Point(99, 141)
        Me.txtOldPA.Name = "txtOldPA"
        Me.txtOldPA.Size = New System.Drawing.Size(75, 20)
        Me.txtOldPA.TabIndex = 8
        '
        'pnlCalculateNewC1T1
        '
        Me.pnlCalculateNewC1T1.Controls.Add(Me.btnSaveDatabaseTextFileC1T1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.btnWriteC1T1ToDevice)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.btnGetC1T1D1FromDevice)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label49)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label48)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label47)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtSpanCorrection)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label46)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtOffsetCorrection)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label43)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtD1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.btnCalculateNewC1T1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.btnPrintC1T1Report)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label33)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtNewT1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label42)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtNewC1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.lblCorrectionTypeC1T1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label44)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.Label45)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.lblOldT1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtOldT1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.lblOldC1)
        Me.pnlCalculateNewC1T1.Controls.Add(Me.txtOldC1)
        Me.pnlCalculateNewC1T1.Location = New System.Drawing.Point(12, 12)
        Me.pnlCalculateNewC1T1.Name = "pnlCalculateNewC1T1"
        Me.pnlCalculateNewC1T1.Size = New System.Drawing.Size(515, 595)
        Me.pnlCalculateNewC1T1.TabIndex = 38
        Me.pnlCalculateNewC1T1.Visible = False
        '
        'btnSaveDatabaseTextFileC1T1
        '
        Me.btnSaveDatabaseTextFileC1T1.Enabled = False
        Me.btnSaveDatabaseTextFileC1T1.Location = New System.Drawing.Point(164, 557)
        Me.btnSaveDatabaseTextFileC1T1.Name = "btnSaveDatabaseTextFileC1T1"
        Me.btnSaveDatabaseTextFileC1T1.Size = New System.Drawing.Size(180, 30)
        Me.btnSaveDatabaseTextFileC1T1.TabIndex = 7
        Me.btnSaveDatabaseTextFileC1T1.Text = "Save Database Text File"
        Me.btnSaveDatabaseTextFileC1T1.UseVisualStyleBackColor = True
        '
        'btnWriteC1T1ToDevice
        '
        Me.btnWriteC1T1ToDevice.Location = New System.Drawing.Point(164, 472)
        Me.btnWriteC1T1ToDevice.Name = "btnWriteC1T1ToDevice"
        Me.btnWriteC1T1ToDevice.Size = New System.Drawing.Size(179, 30)
        Me.btnWriteC1T1ToDevice.TabIndex = 5
        Me.btnWriteC1T1ToDevice.Text = "Write new C1 and T1 to device"
        Me.btnWriteC1T1ToDevice.UseVisualStyleBackColor = True
        '
        'btnGetC1T1D1FromDevice
        '
        Me.btnGetC1T1D1FromDevice.Location = New System.Drawing.Point(164, 391)
        Me.btnGetC1T1D1FromDevice.Name = "btnGetC1T1D1FromDevice"
        Me.btnGetC1T1D1FromDevice.Size = New System.Drawing.Size(179, 30)
        Me.btnGetC1T1D1FromDevice.TabIndex = 3
        Me.btnGetC1T1D1FromDevice.Text = "Get C1, T1, and D1 from device"
        Me.btnGetC1T1D1FromDevice.UseVisualStyleBackColor = True
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(243, 266)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(47, 13)
        Me.Label49.TabIndex = 40
        Me.Label49.Text = "(relative)"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(243, 229)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(78, 13)
        Me.Label48.TabIndex = 39
        Me.Label48.Text = "(pressure units)"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(48, 263)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(82, 13)
        Me.Label47.TabIndex = 38
        Me.Label47.Text = "Span correction"
        '
        'txtSpanCorrection
        '
        Me.txtSpanCorrection.Location = New System.Drawing.Point(152, 260)
        Me.txtSpanCorrection.Name = "txtSpanCorrection"
        Me.txtSpanCorrection.ReadOnly = True
        Me.txtSpanCorrection.Size = New System.Drawing.Size(75, 20)
        Me.txtSpanCorrection.TabIndex = 37
        Me.txtSpanCorrection.TabStop = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(48, 228)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(88, 13)
        Me.Label46.TabIndex = 36
        Me.Label46.Text = "Offset corrrection"
        '
        'txtOffsetCorrection
        '
        Me.txtOffsetCorrection.Location = New System.Drawing.Point(152, 225)
        Me.txtOffsetCorrection.Name = "txtOffsetCorrection"
        Me.txtOffsetCorrection.ReadOnly = True
        Me.txtOffsetCorrection.Size = New System.Drawing.Size(75, 20)
        Me.txtOffsetCorrection.TabIndex = 35
        Me.txtOffsetCorrection.TabStop = False
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(47, 170)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(21, 13)
        Me.Label43.TabIndex = 34
        Me.Label43.Text = "D1"
        '
        'txtD1
        '
        Me.txtD1.Location = New System.Drawing.Point(101, 167)
        Me.txtD1.Name = "txtD1"
        Me.txtD1.Size = New System.Drawing.Size(75, 20)
        Me.txtD1.TabIndex = 2
        '
        'btnCalculateNewC1T1
        '
        Me.btnCalculateNewC1T1.Location = New System.Drawing.Point(164, 432)
        Me.btnCalculateNewC1T1.Name = "btnCalculateNewC1T1"
        Me.btnCalculateNewC1T1.Size = New System.Drawing.Size(179, 30)
        Me.btnCalculateNewC1T1.TabIndex = 4
        Me.btnCalculateNewC1T1.Text = "Calculate new C1 and T1"
        Me.btnCalculateNewC1T1.UseVisualStyleBackColor = True
        '
        'btnPrintC1T1Report
        '
        Me.btnPrintC1T1Report.Enabled = False
        Me.btnPrintC1T1Report.Location = New System.Drawing.Point(164, 515)
        Me.btnPrintC1T1Report.Name = "btnPrintC1T1Report"
        Me.btnPrintC1T1Report.Size = New System.Drawing.Size(179, 30)
        Me.btnPrintC1T1Report.TabIndex = 6
        Me.btnPrintC1T1Report.Text = "Print report"
        Me.btnPrintC1T1Report.UseVisualStyleBackColor = True
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(41, 355)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(45, 13)
        Me.Label33.TabIndex = 30
        Me.Label33.Text = "New T1"
        '
        'txtNewT1
        '
        Me.txtNewT1.Location = New System.Drawing.Point(95, 352)
        Me.txtNewT1.Name = "txtNewT1"
        Me.txtNewT1.ReadOnly = True
        Me.txtNewT1.Size = New System.Drawing.Size(75, 20)
        Me.txtNewT1.TabIndex = 29
        Me.txtNewT1.TabStop = False
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(41, 317)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(45, 13)
        Me.Label42.TabIndex = 28
        Me.Label42.Text = "New C1"
        '
        'txtNewC1
        '
        Me.txtNewC1.Location = New System.Drawing.Point(95, 314)
        Me.txtNewC1.Name = "txtNewC1"
        Me.txtNewC1.ReadOnly = True
        Me.txtNewC1.Size = New System.Drawing.Size(75, 20)
        Me.txtNewC1.TabIndex = 27
        Me.txtNewC1.TabStop = False
        '
        'lblCorrectionTypeC1T1
        '
        Me.lblCorrectionTypeC1T1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorrectionTypeC1T1.Location = New System.Drawing.Point(161, 48)
        Me.lblCorrectionTypeC1T1.Name = "lblCorrectionTypeC1T1"
        Me.lblCorrectionTypeC1T1.Size = New System.Drawing.Size(333, 18)
        Me.lblCorrectionTypeC1T1.TabIndex = 26
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.Location = New System.Drawing.Point(47, 50)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(107, 16)
        Me.Label44.TabIndex = 25
        Me.Label44.Text = "Correction type:  "
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.Location = New System.Drawing.Point(16, 8)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(246, 24)
        Me.Label45.TabIndex = 12
        Me.Label45.Text = "Calculate New C1 and T1"
        '
        'lblOldT1
        '
        Me.lblOldT1.AutoSize = True
        Me.lblOldT1.Location = New System.Drawing.Point(47, 135)
        Me.lblOldT1.Name = "lblOldT1"
        Me.lblOldT1.Size = New System.Drawing.Size(39, 13)
        Me.lblOldT1.TabIndex = 11
        Me.lblOldT1.Text = "Old T1"
        '
        'txtOldT1
        '
        Me.txtOldT1.Location = New System.Drawing.Point(101, 132)
        Me.txtOldT1.Name = "txtOldT1"
        Me.txtOldT1.Size = New System.Drawing.Size(75, 20)
        Me.txtOldT1.TabIndex = 1
        '
        'lblOldC1
        '
        Me.lblOldC1.AutoSize = True
        Me.lblOldC1.Location = New System.Drawing.Point(47, 97)
        Me.lblOldC1.Name = "lblOldC1"
        Me.lblOldC1.Size = New System.Drawing.Size(39, 13)
        Me.lblOldC1.TabIndex = 9
        Me.lblOldC1.Text = "Old C1"
        '
        'txtOldC1
        '
        Me.txtOldC1.Location = New System.Drawing.Point(101, 94)
        Me.txtOldC1.Name = "txtOldC1"
        Me.txtOldC1.Size = New System.Drawing.Size(75, 20)
        Me.txtOldC1.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(16, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(226, 24)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Select Calibration Type"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnIntelligentPAPM)
        Me.GroupBox1.Controls.Add(Me.btnIntelligentC1T1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(477, 198)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Intelligent Device"
        '
        'btnIntelligentPAPM
        '
        Me.btnIntelligentPAPM.Location = New System.Drawing.Point(119, 53)
        Me.btnIntelligentPAPM.Name = "btnIntelligentPAPM"
        Me.btnIntelligentPAPM.Size = New System.Drawing.Size(239, 34)
        Me.btnIntelligentPAPM.TabIndex = 20
        Me.btnIntelligentPAPM.Text = "Intelligent Device: Adjust PA and PM"
        Me.btnIntelligentPAPM.UseVisualStyleBackColor = True
        '
        'btnIntelligentC1T1
        '
        Me.btnIntelligentC1T1.Location = New System.Drawing.Point(119, 122)
        Me.btnIntelligentC1T1.Name = "btnIntelligentC1T1"
        Me.btnIntelligentC1T1.Size = New System.Drawing.Size(239, 34)
        Me.btnIntelligentC1T1.TabIndex = 21
        Me.btnIntelligentC1T1.Text = "Intelligent Device: Adjust C1 and T1"
        Me.btnIntelligentC1T1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnTransducerC1T1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 352)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(477, 125)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Transducer"
        '
        'btnTransducerC1T1
        '
        Me.btnTransducerC1T1.Location = New System.Drawing.Point(119, 48)
        Me.btnTransducerC1T1.Name = "btnTransducerC1T1"
        Me.btnTransducerC1T1.Size = New System.Drawing.Size(239, 34)
        Me.btnTransducerC1T1.TabIndex = 22
        Me.btnTransducerC1T1.Text = "Transducer: Adjust C1 and T1"
        Me.btnTransducerC1T1.UseVisualStyleBackColor = True
        '
        'pnlCalibrationType
        '
        Me.pnlCalibrationType.Controls.Add(Me.GroupBox2)
        Me.pnlCalibrationType.Controls.Add(Me.GroupBox1)
        Me.pnlCalibrationType.Controls.Add(Me.Label7)
        Me.pnlCalibrationType.Location = New System.Drawing.Point(12, 12)
        Me.pnlCalibrationType.Name = "pnlCalibrationType"
        Me.pnlCalibrationType.Size = New System.Drawing.Size(515, 595)
        Me.pnlCalibrationType.TabIndex = 32
        '
        'lblStatus
        '
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(-1, 666)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(541, 23)
        Me.lblStatus.TabIndex = 39
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(540, 687)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.pnlData)
        Me.Controls.Add(Me.pnlCalculateNewC1T1)
        Me.Controls.Add(Me.pnlPlot)
        Me.Controls.Add(Me.pnlConformance)
        Me.Controls.Add(Me.pnlCalculateNewPAPM)
        Me.Controls.Add(Me.pnlSummary)
        Me.Controls.Add(Me.pnlCalibrationType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.pnlData.ResumeLayout(False)
        Me.pnlData.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.pnlPlot.ResumeLayout(False)
        Me.pnlPlot.PerformLayout()
        Me.pnlSummary.ResumeLayout(False)
        Me.pnlSummary.PerformLayout()
        Me.pnlConformance.ResumeLayout(False)
        Me.pnlConformance.PerformLayout()
        Me.pnlCalculateNewPAPM.ResumeLayout(False)
        Me.pnlCalculateNewPAPM.PerformLayout()
        Me.pnlCalculateNewC1T1.ResumeLayout(False)
        Me.pnlCalculateNewC1T1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.pnlCalibrationType.ResumeLayout(False)
        Me.pnlCalibrationType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
