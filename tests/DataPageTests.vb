''' <summary>
''' Checks the calibration type page and the data page: opening the data page for each calibration
''' type, adding, editing, deleting and clearing points, refusing bad input, and saving and loading
''' point files. Each test runs on a fresh main window inside Ui.Run. The Ui arguments after the
''' body answer, in turn, the messages, file dialogs and frmEdit dialogs the body opens. Points are
''' held in the shared RecalDataClass.Instance, which one test reads directly.
''' </summary>
<Collection("UI")>
Public Class DataPageTests

    <Fact>
    Public Sub StartShowsCalibrationTypePage()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   Assert.True(main.pnlCalibrationType.Visible)
                   Assert.False(main.pnlData.Visible)
                   Assert.StartsWith("SydeLix", main.Text)
                   ' Closing the main window must also dispose it.
                   main.Close()
                   Assert.True(main.IsDisposed)
               End Sub)
    End Sub

    <Fact>
    Public Sub EachCalibrationTypeOpensDataPageWithItsStatus()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   Dim expected As New Dictionary(Of Button, String) From {
                       {main.btnTransducerC1T1, "Transducer:  Adjust C1/T1"},
                       {main.btnIntelligentPAPM, "Intelligent:  Adjust PA/PM"},
                       {main.btnIntelligentC1T1, "Intelligent:  Adjust C1/T1"}}
                   For Each pair In expected
                       pair.Key.PerformClick()
                       Assert.Equal(pair.Value, main.lblStatus.Text)
                       Assert.True(main.pnlData.Visible)
                       ' Previous from the data page returns to the type page, so each button is
                       ' tried from the same starting point.
                       main.btnPrevious.PerformClick()
                       Assert.True(main.pnlCalibrationType.Visible)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub AddedPointsAreListedWithPercentFullScaleError()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterPoints(main, main.btnIntelligentPAPM, "200", 100, 100.05)
                   ' The error column is a percent of full scale: (100.05 - 100) / 200 × 100 =
                   ' 0.0250. The next point number then moves on to 2.
                   Assert.Equal({"  1        100.0000        100.0500          0.0250"}, Lines(main.txtDataList))
                   Assert.Equal("2", main.txtDataPoint.Text)
                   Assert.True(main.btnNext.Enabled And main.btnEdit.Enabled And main.btnClear.Enabled And main.btnDataPlot.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub IllegalValuesAreRefusedWithAMessage()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   main.btnTransducerC1T1.PerformClick()
                   main.txtFullScalePressure.Text = "100"
                   ' The applied value "abc" is refused first. Once applied is valid, a zero full
                   ' scale is refused as well.
                   main.txtApplied.Text = "abc"
                   main.txtIndicated.Text = "1"
                   main.btnAddDataPoint.PerformClick()
                   main.txtApplied.Text = "1"
                   main.txtFullScalePressure.Text = "0"
                   main.btnAddDataPoint.PerformClick()
                   Assert.Equal({"Illegal applied pressure value", "Illegal full scale pressure value"}, Ui.Messages)
                   ' Neither refused attempt stores a point.
                   Assert.Equal(0, SydeLix.RecalDataClass.Instance.DataPointCount)
               End Sub, Ui.Click("OK"), Ui.Click("OK"))
    End Sub

    <Fact>
    Public Sub SaveThenLoadRoundTripsAndRemembersTheFolders()
        Dim folder As String = DataFolder
        Dim file As String = IO.Path.Combine(folder, "points.txt")
        ' Removing any file left by an earlier run means the save starts from nothing; File.Delete
        ' does not throw when the file is absent.
        IO.File.Delete(file)
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 10, 10.02, 90, 90.1)
                   main.btnSaveDataToFile.PerformClick()
                   ' The file holds the full scale on its first line and one "applied,indicated"
                   ' line per point. Carriage returns are stripped, so the check holds with either
                   ' line ending.
                   Assert.Equal("100" & vbLf & "10,10.02" & vbLf & "90,90.1" & vbLf, IO.File.ReadAllText(file).Replace(vbCr, ""))
                   Assert.Equal(folder, SydeLix.My.MySettings.Default.SaveFilePath)

                   main.btnClear.PerformClick()
                   ' The full scale is emptied so the check below shows that the load fills it in
                   ' from the file's first line.
                   main.txtFullScalePressure.Text = ""
                   main.btnLoadDataFromFile.PerformClick()
                   Assert.Equal("100", main.txtFullScalePressure.Text)
                   Assert.Equal(2, Lines(main.txtDataList).Length)
                   ' After two points are loaded, the next point number is 3.
                   Assert.Equal("3", main.txtDataPoint.Text)
                   Assert.Equal(folder, SydeLix.My.MySettings.Default.LoadFilePath)
               End Sub, Ui.Type(file, "Save"), Ui.Click("OK"), Ui.Type(file, "Open"))
    End Sub

    <Fact>
    Public Sub LoadStopsAtABadLineWithItsNumber()
        Dim file As String = IO.Path.Combine(DataFolder, "bad.txt")
        IO.File.WriteAllText(file, "100" & vbCrLf & "10,10.02" & vbCrLf & "20;20.1" & vbCrLf)
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   main.btnIntelligentPAPM.PerformClick()
                   main.btnLoadDataFromFile.PerformClick()
                   Assert.Equal({"Improperly formatted data in file, line 3"}, Ui.Messages)
                   Assert.Equal("", main.txtDataList.Text)
               End Sub, Ui.Type(file, "Open"), Ui.Click("OK"))
    End Sub

    <Fact>
    Public Sub EditChangesAPointAndDeleteRenumbersTheRest()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 10, 10.02, 50, 50.1, 90, 90.3)
                   main.btnEdit.PerformClick()
                   ' The first frmEdit answer changes point 2's indicated value to 51, an error of
                   ' 1 percent of the 100 full scale.
                   Assert.Equal("  2         50.0000         51.0000          1.0000", Lines(main.txtDataList)(1))
                   main.btnEdit.PerformClick()
                   ' The second answer deletes point 2. The old point 3 is renumbered 2, and the
                   ' next point number drops back to 3.
                   Assert.Equal({"  1         10.0000         10.0200          0.0200", "  2         90.0000         90.3000          0.3000"}, Lines(main.txtDataList))
                   Assert.Equal("3", main.txtDataPoint.Text)
               End Sub,
               Ui.Dialog(Of SydeLix.frmEdit)(Sub(edit)
                                                 ' Index 1 of cboDataPoint is point 2, and selecting
                                                 ' it loads that point's applied value into the
                                                 ' dialog.
                                                 edit.cboDataPoint.SelectedIndex = 1
                                                 Assert.Equal("50", edit.txtApplied.Text)
                                                 edit.txtIndicated.Text = "51"
                                                 edit.btnSave.PerformClick()
                                             End Sub),
               Ui.Dialog(Of SydeLix.frmEdit)(Sub(edit)
                                                 edit.cboDataPoint.SelectedIndex = 1
                                                 edit.btnDelete.PerformClick()
                                             End Sub))
    End Sub

    <Fact>
    Public Sub DeletingTheLastPointDisablesTheButtonsThatNeedPoints()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 10, 10.02)
                   main.btnEdit.PerformClick()
                   Assert.Empty(Lines(main.txtDataList))
                   ' Deleting the only point empties the list and disables every button that needs
                   ' a point.
                   Assert.False(main.btnEdit.Enabled Or main.btnClear.Enabled Or main.btnDataPlot.Enabled)
               End Sub, Ui.Dialog(Of SydeLix.frmEdit)(Sub(edit) edit.btnDelete.PerformClick()))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheListAndNumbersFromOneAgain()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   main.btnClear.PerformClick()
                   Assert.Equal("", main.txtDataList.Text)
                   Assert.Equal("1", main.txtDataPoint.Text)
                   ' Clear also resets the next point number to 1 and disables Edit, Clear and
                   ' Plot.
                   Assert.False(main.btnEdit.Enabled Or main.btnClear.Enabled Or main.btnDataPlot.Enabled)
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 5, 5.01)
                   ' A point entered after Clear is numbered 1 again.
                   Assert.Equal({"  1          5.0000          5.0100          0.0100"}, Lines(main.txtDataList))
               End Sub)
    End Sub

    <Fact>
    Public Sub NextRefusesADataPageWithoutUnitOrPoints()
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   main.btnIntelligentPAPM.PerformClick()
                   main.txtFullScalePressure.Text = "100"
                   ' Next is enabled by hand so that its own checks run. The first press, with an
                   ' empty unit, is refused for the unit. The second, with no points, is refused
                   ' for the missing data, so the unit is checked before the points.
                   main.btnNext.Enabled = True
                   main.btnNext.PerformClick()
                   main.txtPressureUnit.Text = "psi"
                   main.btnNext.PerformClick()
                   Assert.Equal({"Bad pressure units value", "No calibration data entered"}, Ui.Messages)
                   Assert.True(main.pnlData.Visible)
               End Sub, Ui.Click("OK"), Ui.Click("OK"))
    End Sub

End Class
