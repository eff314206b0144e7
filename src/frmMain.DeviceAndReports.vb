Partial Public Class frmMain

    Private Sub PrintReport(ByVal sn As String, ByVal units As String, ByVal oldC1 As String, ByVal oldT1 As String, ByVal D1 As String, ByVal newC1 As Double, ByVal newT1 As Double)
        Dim APP As Double
        Dim indicated As Double
        Dim strFullScalePressure As String
        Dim dblFullScalePressure As Double
        Dim i As Integer
        Dim report As String = String.Empty
        Dim Printer As TextPrint
        Dim printDlg As PrintDialog

        strFullScalePressure = Me.txtFullScalePressure.Text
        ' CDbl raises an exception on non-numeric text before the print dialog is shown.
        dblFullScalePressure = CDbl(Me.txtFullScalePressure.Text)
        printDlg = New PrintDialog

        If (printDlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then

            ' add header
            report &= "Prinozo, Inc. Recalibration Program" & LineEnd(2)
            ' Space raises ArgumentException for a negative count, so the serial number must be at
            ' most 30 characters long.
            report &= "SN: " & sn & Space(30 - sn.Length) & "Date: " & Now.Date & LineEnd(1)
            ' For the same reason, the full scale text must be at most 13 characters long.
            report &= "Full scale pressure: " & strFullScalePressure & Space(13 - strFullScalePressure.Length) & _
              "Pressure units: " & units & LineEnd(2)

            ' Data as found
            report &= "Data as found: " & LineEnd(2)
            report &= "           Applied         Indicated      Difference" & LineEnd(1)
            report &= "           Pressure        Pressure         % f.s." & LineEnd(2)
            ' Data points are numbered from 1, while pRaw, pCorr and pErr are indexed from 0. Each
            ' array must hold at least DataPointCount entries.
            For i = 1 To calData.DataPointCount
                calData.GetDataPoint(i, APP, indicated)
                ' The bands match FormatNumber7Digits. Because Select Case takes the first match,
                ' > 20000 must stay ahead of > 2000, and so on down. A full scale of exactly 20,
                ' or any negative value, falls in the five-decimal band.
                Select Case dblFullScalePressure
                    Case Is <= 20.0
                        report &= String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", _
                          i, APP, indicated, pRaw(i - 1)) & LineEnd(1)
                    Case Is > 20000.0
                        report &= String.Format("{0,3:##}{1,16:######0.0}{2,16:######0.0}{3,16:######0.0000}", _
                          i, APP, indicated, pRaw(i - 1)) & LineEnd(1)
                    Case Is > 2000.0
                        report &= String.Format("{0,3:##}{1,16:######0.00}{2,16:######0.00}{3,16:######0.0000}", _
                          i, APP, indicated, pRaw(i - 1)) & LineEnd(1)
                    Case Is > 200.0
                        report &= String.Format("{0,3:##}{1,16:######0.000}{2,16:######0.000}{3,16:######0.0000}", _
                          i, APP, indicated, pRaw(i - 1)) & LineEnd(1)
                    Case Is > 20.0
                        report &= String.Format("{0,3:##}{1,16:######0.0000}{2,16:######0.0000}{3,16:######0.0000}", _
                          i, APP, indicated, pRaw(i - 1)) & LineEnd(1)
                End Select
            Next
            report &= LineEnd(1)
            ' depending on correction type, display appropriate correction type
            Select Case Me.correctionType
                Case CORRECTION_TYPE_NO_CORRECTION ' no adjustment
                    report &= "Offset Error:  " & vbTab & "N/A" & LineEnd(1)
                    report &= "Span Error:    " & vbTab & "N/A" & LineEnd(2)
                    report &= "Data as left (after no adjustment): " & LineEnd(2)
                Case CORRECTION_TYPE_OFFSET ' offset
                    ' Offset-only correction reports averageOffset. Offset-and-span correction
                    ' reports the offset field instead.
                    report &= "Offset Error:  " & vbTab & FormatNumber(averageOffset, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale" & LineEnd(1)
                    report &= "Span Error:    " & vbTab & "N/A" & LineEnd(2)
                    report &= "Data as left (after offset adjustment): " & LineEnd(2)
                Case CORRECTION_TYPE_OFFSET_AND_SPAN ' offset and span
                    report &= "Offset Error:  " & SpaceString(Me.offset) & FormatNumber(Me.offset, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale" & LineEnd(1)
                    ' The span error is printed with its sign reversed, and SpaceString is given
                    ' the same negated value so the padding matches the printed sign.
                    report &= "Span Error:    " & SpaceString(-Me.spanError) & FormatNumber(-Me.spanError, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale" & LineEnd(2)
                    report &= "Data as left (after offset and span adjustment): " & LineEnd(2)
            End Select
            ' Data as left
            report &= "           Applied         Corrected        Residual" & LineEnd(1)
            report &= "           Pressure        Pressure       Error % f.s." & LineEnd(2)
            For i = 1 To calData.DataPointCount
                calData.GetDataPoint(i, APP, indicated)
                Select Case dblFullScalePressure
                    Case Is <= 20.0
                        report &= String.Format("{0,3:##}{1,16:######0.00000}{2,16:######0.00000}{3,16:######0.0000}", _
                          i, APP, pCorr(i - 1), pErr(i - 1)) & LineEnd(1)
                    Case Is > 20000.0
                        report &= String.Format("{0,3:##}{1,16:######0.0}{2,16:######0.0}{3,16:######0.0000}", _
                          i, APP, pCorr(i - 1), pErr(i - 1)) & LineEnd(1)
                    Case Is > 2000.0
                        report &= String.Format("{0,3:##}{1,16:######0.00}{2,16:######0.00}{3,16:######0.0000}", _
                          i, APP, pCorr(i - 1), pErr(i - 1)) & LineEnd(1)
                    Case Is > 200.0
                        report &= String.Format("{0,3:##}{1,16:######0.000}{2,16:######0.000}{3,16:######0.0000}", _
                          i, APP, pCorr(i - 1), pErr(i - 1)) & LineEnd(1)
                    Case Is > 20.0
                        report &= String.Format("{0,3:##}{1,16:######0.0000}{2,16:######0.0000}{3,16:######0.0000}", _
                          i, APP, pCorr(i - 1), pErr(i - 1)) & LineEnd(1)
                End Select
            Next
            report &= LineEnd(1)

            ' The RMS figure printed depends on the adjustment: RMSError when there is none,
            ' RMSOffset for offset only, and RMSConformance for offset and span.
            Select Case Me.correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report &= "RMS conformance:  " & FormatNumber(Me.RMSError, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale"
                Case CORRECTION_TYPE_OFFSET
                    report &= "RMS conformance:  " & FormatNumber(Me.RMSOffset, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale"
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report &= "RMS conformance:  " & FormatNumber(Me.RMSConformance, 4, TriState.True, TriState.False, TriState.False) & " percent of full scale"
            End Select
            report &= LineEnd(2)

            report &= "Calculate new C1, T1 parameters" & LineEnd(2)
            ' These parameters are the string arguments, not the fields of the same name, so they
            ' must hold numeric text for CDbl.
            report &= "Old C1:  " & FormatNumberNDigits(CDbl(oldC1), 7) & LineEnd(1)
            report &= "    D1:  " & FormatNumberNDigits(CDbl(D1), 7) & LineEnd(1)
            report &= "Old T1:  " & FormatNumberNDigits(CDbl(oldT1), 7) & LineEnd(2)

            Select Case Me.correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report &= "Adjustment: No correction" & LineEnd(2)
                Case CORRECTION_TYPE_OFFSET
                    report &= "Adjustment: Offset" & LineEnd(2)
                Case CORRECTION_TYPE_OFFSET_AND_SPAN
                    report &= "Adjustment: Offset and span" & LineEnd(2)
            End Select

            report &= "New C1:  " & vbTab & FormatNumberNDigits(newC1, 7) & LineEnd(1)
            report &= "New T1:  " & vbTab & FormatNumberNDigits(newT1, 7) & LineEnd(2)

            Select Case Me.correctionType
                Case CORRECTION_TYPE_NO_CORRECTION
                    report &= "Calibration correction:  None" & LineEnd(2)
                Case CORRECTION_TYPE_OFFSET, CORRECTION_TYPE_OFFSET_AND_SPAN
                    report &= "Calibration correction:  Install new C1 and T1" & LineEnd(2)
            End Select
            Printer = New TextPrint(report)
            ' A fixed-width font is needed so the padded columns built above line up on paper.
            Printer.Font = New Font("Courier New", 10)

            Printer.PrinterSettings = printDlg.PrinterSettings
            Printer.Print()
            Printer.Dispose()

        End If

        printDlg.Dispose()

    End Sub

#Region " Get/Set C1, T1 and/or PA, PM Data from the Device "

    Private Sub btnGetC1T1D1FromDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetC1T1D1FromDevice.Click

        ' clear fields before getting data... make it clear when data fails to load that this is what is happening
        Me.txtOldC1.Clear()
        Me.txtOldT1.Clear()
        Me.txtD1.Clear()
        Me.txtNewC1.Clear()
        Me.txtNewT1.Clear()
        Me.txtOffsetCorrection.Clear()
        Me.txtSpanCorrection.Clear()

        ' If device has not yet been found
        If Not deviceFound Then
            ' If Device is not found, or user presses Cancel in Find Devices dialog, then exit this method.
            If SearchForDevices() = 0 Then Exit Sub
        End If

        ' get old C1 and T1 from device AND D1
        GetOldC1T1D1()
        Me.btnCalculateNewC1T1.Enabled = True

    End Sub

    Private Sub btnWriteC1T1ToDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteC1T1ToDevice.Click

        ' If device has not yet been found
        If Not deviceFound Then
            ' If Device is not found, or user presses Cancel in Find Devices dialog, then exit this method.
            If SearchForDevices() = 0 Then Exit Sub
        End If

        If comport.OpenPort = True Then
            comport.ClosePort()
        End If

        comport.OpenPort()

        If MsgBox("Write new C1 and T1 values to device ID: " & comport.DevID & " on COM" _
          & comport.PortNum & "?" & ControlChars.CrLf & ControlChars.CrLf _
          & "New C1: " & Me.txtNewC1.Text & ControlChars.CrLf _
          & "New T1: " & Me.txtNewT1.Text, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' write new C1 and T1 values to device
            comport.SetParameter("EW", "C1", Me.txtNewC1.Text)
            comport.SetParameter("EW", "T1", Me.txtNewT1.Text)
            MsgBox("C1 and T1 successfully updated.")
            ' After a write, the read, calculate and write buttons stay disabled, so the same
            ' values cannot be written twice without a fresh read.
            Me.btnGetC1T1D1FromDevice.Enabled = False
            Me.btnCalculateNewC1T1.Enabled = False
            Me.btnWriteC1T1ToDevice.Enabled = False
        End If

        ' Close the device
        comport.ClosePort()

    End Sub

    Private Sub btnGetPAAndPMFromDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetPAAndPMFromDevice.Click

        ' clear fields before getting data... make it clear when data fails to load that this is what is happening
        Me.txtOldPA.Clear()
        Me.txtOldPM.Clear()
        Me.txtNewPA.Clear()
        Me.txtNewPM.Clear()
        Me.btnWritePAAndPMToDevice.Enabled = False
        Me.btnPrintPAPMReport.Enabled = False

        ' If device has not yet been found
        If Not deviceFound Then
            ' If Device is not found, or user presses Cancel in Find Devices dialog, then exit this method.
            If SearchForDevices() = 0 Then Exit Sub
        End If

        ' get old PA and PM from device
        GetOldPAPM()
        Me.btnCalculatePAPM.Enabled = True

    End Sub

    Private Sub btnWritePAAndPMToDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWritePAAndPMToDevice.Click

        ' If device has not yet been found
        If Not deviceFound Then
            ' If Device is not found, or user presses Cancel in Find Devices dialog, then exit this method.
            If SearchForDevices() = 0 Then Exit Sub
        End If

        If comport.OpenPort = True Then
            comport.ClosePort()
        End If

        comport.OpenPort()

        If MsgBox("Write new PA and PM values to device ID: " & comport.DevID & " on COM" _
          & comport.PortNum & "?" & ControlChars.CrLf & ControlChars.CrLf _
          & "New PA: " & Me.txtNewPA.Text & ControlChars.CrLf _
          & "New PM: " & Me.txtNewPM.Text, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' write new PA and PM values to device
            comport.SetParameter("EW", "PA", Me.txtNewPA.Text)
            comport.SetParameter("EW", "PM", Me.txtNewPM.Text)
            MsgBox("PA and PM successfully updated.")
            ' As with C1 and T1, the buttons are disabled after writing so the same PA and PM
            ' values cannot be written again by accident.
            Me.btnGetPAAndPMFromDevice.Enabled = False
            Me.btnCalculatePAPM.Enabled = False
            Me.btnWritePAAndPMToDevice.Enabled = False
        End If

        ' Close the device
        comport.ClosePort()

    End Sub
#End Region

#Region " Btn Plot Conformance "

    Private Sub btnPlotConformance_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlotConformance.Click

        ' Set navigation buttons
        btnPrevious.Enabled = False
        btnNext.Enabled = False

        ' Update the plot
        PlotConformance()

    End Sub
#End Region

    ' Print C1 and T1 report
    Private Sub btnPrintC1T1Report_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintC1T1Report.Click

        ' Both report buttons call the same CreateReport.
        CreateReport()

    End Sub

    ''' <summary>
    ''' Prints the report of the current calibration type, for a serial number the operator types.
    ''' An empty serial number prints nothing.
    ''' </summary>
    Private Sub CreateReport()
        Dim sn As String = InputBox("Serial number of the device:", "SydeLix")
        If sn = "" Then Exit Sub

        If calibrationType = CalibrationTypeEnum.PAPM Then
            PrintReport(sn, txtPressureUnit.Text, txtOldPA.Text, txtOldPM.Text, adjustedPA, adjustedPM)
        Else
            PrintReport(sn, txtPressureUnit.Text, txtOldC1.Text, txtOldT1.Text, txtD1.Text, adjustedC1, adjustedT1)
        End If
    End Sub

    ' Print PA and PM report
    Private Sub btnPrintPAPMReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPAPMReport.Click

        CreateReport()

    End Sub

#Region " PA, PM, C1, T1, D1 On Changed Events"

    ''' <summary>
    ''' Takes the UN value as retrieved from a callavio and sends back a string for that value.
    ''' </summary>
    Public Function TranslateUNValueToPressureUnits(ByVal UN As Integer) As String
        ' Unit codes 0 to 8 are mapped to names. Any other code returns an empty string.
        Select Case UN
            Case 0
                Return "user"
            Case 1
                Return "psi"
            Case 2
                Return "hPa"
            Case 3
                Return "bar"
            Case 4
                Return "kPa"
            Case 5
                Return "MPa"
            Case 6
                Return "in Hg"
            Case 7
                Return "mm Hg"
            Case 8
                Return "m H2O"
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Opens port, gets old PA and PM, closes port, sets PA and PM text boxes.
    ''' </summary>
    Private Sub GetOldPAPM()

        If comport.OpenPort = True Then
            comport.ClosePort()
        End If

        comport.OpenPort()

        Dim pa As String = comport.GetParameter("PA")
        Dim pm As String = comport.GetParameter("PM")
        comport.ClosePort()

        Me.txtOldPA.Text = pa
        Me.txtOldPM.Text = pm

        ' Verify that they are doubles
        If Not Double.TryParse(Me.txtOldPA.Text, Me.oldPA) Then
            MsgBox("Illegal PA value.")
            Exit Sub
        End If
        If Not Double.TryParse(Me.txtOldPM.Text, Me.oldPM) Then
            MsgBox("Illegal PM value.")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    '''  Opens port, gets old C1 and T1, closes port, sets text boxes.
    ''' </summary>
    Private Sub GetOldC1T1D1()

        If comport.OpenPort = True Then
            comport.ClosePort()
        End If

        comport.OpenPort()

        Dim c1 As String = comport.GetParameter("C1")
        Dim t1 As String = comport.GetParameter("T1")
        Dim d1 As String = comport.GetParameter("D1")
        comport.ClosePort()

        Me.txtOldC1.Text = c1
        Me.txtOldT1.Text = t1
        Me.txtD1.Text = d1

        Me.txtOldC1.Refresh()
        Me.txtOldT1.Refresh()
        Me.txtD1.Refresh()

        ' Verify that they are doubles
        If Not Double.TryParse(Me.txtOldC1.Text, Me.oldC1) Then
            MsgBox("Illegal C1 value.")
            Exit Sub
        End If
        If Not Double.TryParse(Me.txtOldT1.Text, Me.oldT1) Then
            MsgBox("Illegal T1 value.")
            Exit Sub
        End If
        If Not Double.TryParse(Me.txtD1.Text, Me.D1) Then
            MsgBox("Illegal D1 value.")
            Exit Sub
        End If

    End Sub

    Private Sub txtOldPA_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldPA.TextChanged

        ' Both boxes must be non-empty for the calculate button to be enabled. Their content is
        ' not checked for being numeric here.
        If (Me.txtOldPA.Text <> "") And (Me.txtOldPM.Text <> "") Then
            Me.btnCalculatePAPM.Enabled = True
        Else
            Me.btnCalculatePAPM.Enabled = False
        End If

    End Sub

    Private Sub txtOldPM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldPM.TextChanged

        If (Me.txtOldPA.Text <> "") And (Me.txtOldPM.Text <> "") Then
            Me.btnCalculatePAPM.Enabled = True
        Else
            Me.btnCalculatePAPM.Enabled = False
        End If

    End Sub

    Private Sub txtOldC1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldC1.TextChanged

        ' All three of C1, T1 and D1 must be non-empty. The same test is repeated in each of the
        ' three handlers so that the order of edits does not matter.
        If (Me.txtOldC1.Text <> "") And (Me.txtOldT1.Text <> "") And (Me.txtD1.Text <> "") Then
            Me.btnCalculateNewC1T1.Enabled = True
        Else
            Me.btnCalculateNewC1T1.Enabled = False
        End If

    End Sub

    Private Sub txtOldT1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOldT1.TextChanged

        If (Me.txtOldC1.Text <> "") And (Me.txtOldT1.Text <> "") And (Me.txtD1.Text <> "") Then
            Me.btnCalculateNewC1T1.Enabled = True
        Else
            Me.btnCalculateNewC1T1.Enabled = False
        End If

    End Sub

    Private Sub txtD1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtD1.TextChanged

        If (Me.txtOldC1.Text <> "") And (Me.txtOldT1.Text <> "") And (Me.txtD1.Text <> "") Then
            Me.btnCalculateNewC1T1.Enabled = True
        Else
            Me.btnCalculateNewC1T1.Enabled = False
        End If

    End Sub

#End Region

#Region " Formatting Numbers "

    ''' <summary>
    ''' String representation for a number, with a decimal point, and as many numbers after the point as
    ''' necessary so that the  total string length (not including negative sign and decimal point) is 
    ''' some fixed number of digits.
    ''' </summary>
    ''' <param name="number">The number to be formatted</param>
    ''' <param name="numDigits">Number of digits total</param>
    Private Function FormatNumberNDigits(ByVal number As Double, ByVal numDigits As Integer) As String
        ' Decimal.ToString never uses exponent notation, so the digit counting below always sees
        ' plain digits. For example, 12.345678 with 7 digits gives index 2, is rounded to 5 places
        ' and returns "12.34568". CDec raises OverflowException for NaN, infinity or values beyond
        ' the Decimal range.
        Dim numDeci As Decimal = CDec(number)
        Dim strNum As String = numDeci.ToString()
        Dim index As Integer = strNum.IndexOf("."c)
        Dim newNumber As String

        ' if the number has no decimal, decide if it is negative or positive,
        ' and then add zeros until it reaches sufficient length.
        If index = -1 Then
            ' negative number
            If number < 0 Then
                If strNum.Length < numDigits + 1 Then
                    strNum = strNum & "." & StrDup(numDigits - strNum.Length + 1, "0"c)
                End If
            Else ' positive number
                If strNum.Length < numDigits Then
                    strNum = strNum & "." & StrDup(numDigits - strNum.Length, "0"c)
                End If
            End If
            Return strNum
        End If

        ' If it passes this first test, then the number has at least numDigits before the decimal and
        ' cannot be truncated to have any digits after the decimal.
        If index >= numDigits Then
            Return strNum
        End If

        Dim roundedNumber As Double

        ' If number is greater than numDigits + 1 and has no decimal place, then add decimal places
        ' until it is of sufficient length            
        If index = -1 Then
            If number < 0 Then
                newNumber = strNum & "." & StrDup(numDigits - strNum.Length + 1, "0"c)
                Return newNumber
            Else
                newNumber = strNum & "." & StrDup(numDigits - strNum.Length, "0"c)
                Return newNumber
            End If
        End If

        ' If number has decimal, then add spaces for decimal and 0 before it.
        ' length is not greater than numDigits + 1, so no rounding necessary.
        If strNum.Length < numDigits Then
            If number < 0 Then
                newNumber = strNum & StrDup(numDigits - strNum.Length + 2, "0"c)
                Return newNumber
            Else
                newNumber = strNum & StrDup(numDigits - strNum.Length + 1, "0"c)
                Return newNumber
            End If
        End If

        ' Number needs to be rounded to the correct number of places
        If number < 0 Then
            roundedNumber = Math.Round(number, numDigits - index + 1)
        ElseIf number < 1 Then
            roundedNumber = Math.Round(number, numDigits - index + 1)
        Else
            roundedNumber = Math.Round(number, numDigits - index)
        End If

        numDeci = CDec(roundedNumber)
        newNumber = numDeci.ToString
        index = newNumber.IndexOf("."c) ' create a new index to determine if there is a decimal place

        ' negative number
        If number < 0 Then
            If newNumber.Length < numDigits + 2 Then
                newNumber = newNumber & StrDup(numDigits - newNumber.Length + 2, "0"c)
            End If
        Else ' positive number
            If newNumber.Length < numDigits + 1 Then
                newNumber = newNumber & StrDup(numDigits - newNumber.Length + 1, "0"c)
            End If
        End If

        Return newNumber


    End Function

    ''' <summary>
    ''' Formats a number so that it has 5 digits after the decimal and 7 total digits, depending on the
    ''' magnitude of the number. Returns the number as a string.
    ''' </summary>
    ''' <param name="num">The number to be formatted.</param>
    ''' <param name="fs">Full scale pressure.</param>
    ''' <returns>Returns a string containing the formatted number.</returns>
    Private Function FormatNumber7Digits(ByVal num As Double, ByVal fs As Double) As String

        Dim strNum As String
        strNum = Format(num, " #0.#####;-#0.#####")

        ' Each later test overrides the one before, so the highest threshold that fs exceeds sets
        ' the format. For example, with fs = 500, 123.4567 prints as " 123.457". The leading space
        ' holds the sign column so positive and negative values line up.
        If Math.Abs(fs) > 20.0 Then
            strNum = Format(num, " ##0.####;-##0.####")
        End If
        If Math.Abs(fs) > 200.0 Then
            strNum = Format(num, " ###0.###;-###0.###")
        End If
        If Math.Abs(fs) > 2000.0 Then
            strNum = Format(num, " ####0.##;-####0.##")
        End If
        If Math.Abs(fs) > 20000.0 Then
            strNum = Format(num, " #####0.#;-#####0.#")
        End If

        Return strNum

    End Function

    ''' <summary>
    ''' Adds n newlines (vbCrLf) to a string and returns it.
    ''' </summary>
    ''' <param name="n">The number of newlines.</param>
    ''' <returns>The string with newlines.</returns>
    Private Function LineEnd(ByVal n As Integer) As String

        Dim i As Integer
        Dim str As String = String.Empty

        ' Zero or negative n returns an empty string. Otherwise each line end is a CR LF pair.
        If n < 1 Then Return String.Empty

        For i = 1 To n
            str = str & vbCrLf
        Next

        Return str

    End Function

#End Region

    Public Function SearchForDevices() As Integer
        diaFindDevices.HeadingText = "SydeLix"
        diaFindDevices.TitleText = "Search for serial devices"
        diaFindDevices.ShowDialog()

        ' If a device was found, change the device id and the port id to that of the found device.
        Dim found As Integer = diaFindDevices.NumDevicesFound
        If found > 0 Then
            If diaFindDevices.DeviceBaudRate <> 0 Then
                comport.Baud = diaFindDevices.DeviceBaudRate
            End If
            If diaFindDevices.DeviceID <> Nothing Then
                comport.DevID = diaFindDevices.DeviceID
            End If
            If diaFindDevices.PortNumber <> 0 Then
                comport.PortNum = diaFindDevices.PortNumber
            End If
            ' The dialog is disposed only when a device was found. Otherwise it stays available
            ' for the next search.
            diaFindDevices.Dispose()
            ' Once set, deviceFound stays True, so later clicks skip the search and reuse the baud
            ' rate, ID and port stored on comport.
            deviceFound = True
        End If

        Return found
    End Function

#Region " Database Transfer "

    Private Sub btnSaveDatabaseTextFilePAPM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDatabaseTextFilePAPM.Click

        ' Both save buttons append through the same AppendToDatabaseTransferFile.
        AppendToDatabaseTransferFile()

    End Sub

    Private Sub btnSaveDatabaseTextFileC1T1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveDatabaseTextFileC1T1.Click

        AppendToDatabaseTransferFile()

    End Sub

    ''' <summary>
    ''' Appends one line to a database transfer file the operator picks: the parameters in the order
    ''' of diaUserInputDatabaseFile, comma separated. An intelligent device is read over the serial
    ''' link; for a transducer board the operator types them, with the new C1/T1 and D1 filled in.
    ''' </summary>
    Private Sub AppendToDatabaseTransferFile()
        Dim parameters() As String = {"SN", "U0", "Y1", "Y2", "Y3", "C1", "C2", "C3", "D1", "D2", "T1", "T2", "T3", "T4", "T5", "UN", "PA", "PM", "MN", "PO"}
        Dim saveDialog As New SaveFileDialog

        saveDialog.OverwritePrompt = False
        saveDialog.Title = "Append to database transfer file"
        If saveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        If deviceType = DeviceTypeEnum.Intelligent Then
            If Not deviceFound Then
                If SearchForDevices() = 0 Then Exit Sub
            End If
            comport.OpenPort()
            Using sw As New IO.StreamWriter(saveDialog.FileName, True)
                For i As Integer = 0 To parameters.Length - 1
                    GetParameterValueAndWriteToFile(sw, parameters(i), If(i < parameters.Length - 1, ",", vbCrLf))
                Next
            End Using
            comport.ClosePort()
        Else
            With diaUserInputDatabaseFile
                .C1 = txtNewC1.Text
                .T1 = txtNewT1.Text
                .D1 = txtD1.Text
                ' A transducer board has no PA and PM, so the neutral values are written.
                .PA = "0"
                .PM = "1"
                If .ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
                IO.File.AppendAllText(saveDialog.FileName, String.Join(",", {.SN, .U0, .Y1, .Y2, .Y3, .C1, .C2, .C3, .D1, .D2,
                    .T1, .T2, .T3, .T4, .T5, .UN, .PA, .PM, .MN, TranslatePO(.PO)}) & vbCrLf)
            End With
        End If
    End Sub

    Public Function GetParameterValueAndWriteToFile(ByVal sw As System.IO.StreamWriter, ByVal parameter As String, ByVal terminator As String) As String
        Dim val As String = comport.GetParameter(parameter)
        ' Trailing whitespace is trimmed only in the file. The caller gets the raw value back. The
        ' terminator separates this field from the next one in the file.
        sw.Write(val.TrimEnd() & terminator)
        Return val
    End Function

    Private Function TranslatePO(ByVal po As String) As String
        Dim num As Integer
        ' This translates in both directions: a numeric code becomes a name, and a name becomes
        ' its code, with case ignored for names. Int32.TryParse accepts surrounding spaces and
        ' forms like "00", but the exact string compare below does not, so " 0" or "00" returns an
        ' empty string, as do codes outside 0 to 2.
        If Int32.TryParse(po, num) Then
            Select Case po
                Case "0"
                    Return "absolute"
                Case "1"
                    Return "gage"
                Case "2"
                    Return "differential"
            End Select
            Return String.Empty
        Else
            Select Case po.ToUpper
                Case "ABSOLUTE"
                    Return "0"
                Case "GAGE"
                    Return "1"
                Case "DIFFERENTIAL"
                    Return "2"
            End Select
            Return String.Empty
        End If
    End Function

#End Region


End Class
