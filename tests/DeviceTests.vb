''' <summary>The device stand-in on COM1 in the working folder, for one test.</summary>
Public Class StandIn
    Implements IDisposable

    Private ReadOnly deviceLoop As Process

    Public Sub New(ByVal devices As String)
        deviceLoop = Process.Start(New ProcessStartInfo("mono", "DeviceStandIn.exe COM1 " & devices) With {
            .UseShellExecute = False, .RedirectStandardOutput = True})
        ' It says so once COM1 is linked.
        deviceLoop.StandardOutput.ReadLine()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        deviceLoop.Kill()
        deviceLoop.WaitForExit()
    End Sub

End Class

<Collection("UI")>
Public Class DeviceTests

    ''' <summary>
    ''' Each device is an ID followed by NAME=value parameters. The tests below show that a
    ''' measurement equals RAW × PM + PA.
    ''' </summary>
    Private Const Device01 As String = "01 PA=0.25 PM=1.002 C1=-1234.5 T1=29.8 D1=0.03 MD=1 RAW=14.5"
    Private Const Device02 As String = "02 PA=-0.5 PM=0.998 C1=-1500.25 T1=30.1 D1=0.02 MD=1 RAW=10"

    ''' <summary>Answers Find Devices: searches COM1 and selects the device in this list position.</summary>
    Public Shared Function FindAndSelect(ByVal index As Integer, Optional ByVal found() As String = Nothing) As Action(Of Form)
        ' Runs inside diaFindDevices. It expects COM1 to be preselected, searches, compares the
        ' listed items with found when that list is given, and then selects the entry at index.
        Return Ui.Dialog(Of SydeLix.diaFindDevices)(
            Sub(dialog)
                Assert.Equal("COM1", dialog.cboComPort.Text)
                dialog.btnFindDevice.PerformClick()
                If found IsNot Nothing Then Assert.Equal(found, dialog.lstDevicesFound.Items.Cast(Of String)())
                dialog.lstDevicesFound.SelectedIndex = index
                dialog.btnSelectDevice.PerformClick()
            End Sub)
    End Function

    <Fact>
    Public Sub FindDevicesListsTheLoopAndGetReadsTheSelectedDeviceAtOnce()
        Using New StandIn(Device01 & " " & Device02)
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       ' Index 1 selects device 02, so the boxes show its PA of -0.5 and PM of
                       ' 0.998.
                       Assert.Equal({"-0.5", "0.998"}, {main.txtOldPA.Text, main.txtOldPM.Text})
                   End Sub, FindAndSelect(1, {"ID: 01", "ID: 02"}))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsASearch()
        ' An empty device list gives the search nothing to find.
        Using New StandIn("")
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentC1T1)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetC1T1D1FromDevice.PerformClick()
                       Assert.Equal("", main.txtOldC1.Text)
                   End Sub,
                   Ui.Dialog(Of SydeLix.diaFindDevices)(
                       Sub(dialog)
                           ' A Windows Forms timer ticks only while messages are being pumped. Its
                           ' Cancel press, fired once after 300 ms, therefore lands while the
                           ' search is still running.
                           Dim cancel As New Timer With {.Interval = 300}
                           AddHandler cancel.Tick, Sub()
                                                       cancel.Stop()
                                                       dialog.btnCancel.PerformClick()
                                                   End Sub
                           cancel.Start()
                           Dim started As Date = Now
                           dialog.btnFindDevice.PerformClick()
                           Assert.Equal("Search cancelled.", dialog.txtStatus.Text)
                           ' The search must end with the cancelled status within 4 seconds of
                           ' starting.
                           Assert.True((Now - started).TotalSeconds < 4)
                           dialog.Close()
                       End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub CancelPressedBetweenSearchesLeavesTheNextSearchItsDevices()
        Using New StandIn(Device01)
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       Assert.Equal("0.25", main.txtOldPA.Text)
                   End Sub,
                   Ui.Dialog(Of SydeLix.diaFindDevices)(
                       Sub(dialog)
                           dialog.btnFindDevice.PerformClick()
                           ' A Cancel pressed after a search has finished must not stop the next
                           ' search, which still lists ID 01.
                           dialog.btnCancel.PerformClick()
                           FindAndSelect(0, {"ID: 01"})(dialog)
                       End Sub))
        End Using
    End Sub

    <Fact>
    Public Sub WithoutPortsFindDevicesCannotBeStarted()
        ' With no COM1 file in the working folder, there is no port to offer.
        IO.File.Delete("COM1")
        Ui.Run(Sub()
                   ' Setting the default instance to Nothing makes My.Forms build a new dialog,
                   ' whose port list is then read after COM1 has been removed.
                   SydeLix.My.MyProject.Forms.diaFindDevices = Nothing
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnIntelligentPAPM)
                   CalculationPage(main, main.btnOffsetSpanAdjustment)
                   main.btnGetPAAndPMFromDevice.PerformClick()
                   Assert.Equal({"No COM ports available."}, Ui.Messages)
               End Sub,
               Ui.Click("OK"),
               Ui.Dialog(Of SydeLix.diaFindDevices)(
                   Sub(dialog)
                       dialog.btnFindDevice.PerformClick()
                       ' With no port, the message is shown and Find stays disabled.
                       Assert.False(dialog.btnFindDevice.Enabled)
                       dialog.Close()
                   End Sub))
    End Sub

    <Fact>
    Public Sub GetC1T1D1FillsTheBoxesFromTheDevice()
        Using New StandIn(Device01)
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentC1T1)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetC1T1D1FromDevice.PerformClick()
                       Assert.Equal({"-1234.5", "29.8", "0.03"}, {main.txtOldC1.Text, main.txtOldT1.Text, main.txtD1.Text})
                       ' Reading C1, T1 and D1 from device 01 also enables the calculation.
                       Assert.True(main.btnCalculateNewC1T1.Enabled)
                   End Sub, FindAndSelect(0))
        End Using
    End Sub

    <Fact>
    Public Sub WritePAAndPMChangesTheDevice()
        Using New StandIn(Device01)
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       main.btnCalculatePAPM.PerformClick()
                       Dim written As String() = {main.txtNewPA.Text, main.txtNewPM.Text}
                       main.btnWritePAAndPMToDevice.PerformClick()
                       Assert.StartsWith("Write new PA and PM values to device ID: 01 on COM1?", Ui.Messages(0))
                       main.btnPrevious.PerformClick()
                       ' Previous and Next return to the same calculation page. The second Get
                       ' needs no new search because device 01 stays selected.
                       main.btnNext.PerformClick()
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       ' Reading again gives the values just written, so the write really reached
                       ' the device.
                       Assert.Equal(written, {main.txtOldPA.Text, main.txtOldPM.Text})
                   End Sub, FindAndSelect(0), Ui.Click("Yes"), Ui.Click("OK"))
        End Using
    End Sub

    <Fact>
    Public Sub ContinuousDataIsStoppedWhenTheOperatorAgrees()
        Using New StandIn(Device01 & " continuous")
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       Assert.Equal("Continuous serial data received.  Set MD=0?", Ui.Messages.Single())
                       Assert.Equal("0.25", main.txtOldPA.Text)
                   End Sub, FindAndSelect(0, {"ID: 01"}), Ui.Click("Yes"))
        End Using
    End Sub

    <Fact>
    Public Sub ModeAboveOneIsSetToOneWhenTheOperatorAgrees()
        Using New StandIn(Device01.Replace("MD=1", "MD=2"))
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetSpanAdjustment)
                       main.btnGetPAAndPMFromDevice.PerformClick()
                       Assert.Equal("MD>1 detected.  Set MD=1?", Ui.Messages.Single())
                       Dim port As New SydeLix.DQSerialIO
                       port.OpenPort()
                       ' Reading MD through a new port shows the device was switched from 2 to 1.
                       Assert.Equal("1", port.GetParameter("MD"))
                       port.ClosePort()
                   End Sub, FindAndSelect(0), Ui.Click("Yes"))
        End Using
    End Sub

    <Fact>
    Public Sub PublicCallsAnswerWithWhatTheDeviceComputes()
        Using New StandIn(Device01)
            Ui.Run(Sub()
                       Dim port As New SydeLix.DQSerialIO
                       Assert.True(port.OpenPort())
                       Assert.Equal("0.25", port.GetParameter("PA"))
                       Assert.Equal("1.5", port.SetParameter("EW", "PA", "1.5"))
                       ' 16.02900 = RAW 14.5 × PM 1.002 + the newly set PA 1.5 = 14.529 + 1.5.
                       Assert.Equal("16.02900", port.TakeMeasurement())
                       Dim report As String = port.GetIFReport(2)
                       Assert.Contains("PA =1.5", report)
                       ' The report shows the new PA and runs to more than two lines.
                       Assert.True(report.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length > 2)
                       port.DevID = "05"
                       ' No device 05 is in the loop, so the read gives an empty string, and
                       ' Success and SerialErrorMessage record the timeout.
                       Assert.Equal("", port.GetParameter("PA"))
                       Assert.False(port.Success)
                       Assert.Equal("Serial timeout", port.SerialErrorMessage)
                       port.ClosePort()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RepliesHoldingAQuestionMarkAreTakenWhenTheyArriveSlowly()
        Using New StandIn(Device01 & " VR=?1.00 SN=?1234 slow")
            Ui.Run(Sub()
                       Dim port As New SydeLix.DQSerialIO With {.DevID = "99"}
                       port.OpenPort()
                       port.SendSimpleCommand("VR")
                       ' Sent to ID 99, VR is answered by device 01 with its value, question mark
                       ' included, followed by a *9900VR line. The slow flag delays each reply.
                       Assert.Equal("*0001VR=?1.00" & vbCrLf & "*9900VR" & vbCrLf, port.Get99CommandResponse("VR"))
                       port.DevID = "01"
                       ' The question mark is part of the value and is kept in it.
                       Assert.Equal("?1234", port.GetParameter("SN"))
                       port.SendSimpleCommand("SN")
                       ' GetResponse returns the whole raw reply line, including its CRLF.
                       Assert.Equal("*0001SN=?1234" & vbCrLf, port.GetResponse())
                       port.ClosePort()
                   End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub RetriesSendAgainWhatTheLoopLost()
        Using New StandIn(Device01 & " lossy")
            Ui.Run(Sub()
                       Dim port As New SydeLix.DQSerialIO With {.NumRetries = 1}
                       port.OpenPort()
                       Assert.Equal("0.25", port.GetParameter("PA"))
                       ' With one retry, the lossy loop still yields PA 0.25 and the measurement
                       ' 14.5 × 1.002 + 0.25 = 14.77900.
                       Assert.Equal("14.77900", port.TakeMeasurement())
                       Assert.True(port.Success)
                       port.ClosePort()
                   End Sub)
        End Using
    End Sub

End Class
