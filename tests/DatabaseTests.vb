''' <summary>
''' Checks the lines that the calculation pages write to the database transfer file. Each save first
''' asks for the file through a Save dialog. The transducer type then asks for its remaining
''' parameters in diaUserInputDatabaseFile, while the intelligent type takes them from a device
''' found through diaFindDevices. Each line holds 20 comma-separated values in the order SN, U0, Y1,
''' Y2, Y3, C1, C2, C3, D1, D2, T1 to T5, UN, PA, PM, MN and PO, and each completed save appends one
''' line.
''' </summary>
<Collection("UI")>
Public Class DatabaseTests

    ''' <summary>
    ''' Both tests share this file and delete it first, so the file holds only what that test
    ''' appends.
    ''' </summary>
    Private Shared ReadOnly transferFile As String = IO.Path.Combine(DataFolder, "dqlog.txt")

    ''' <summary>Answers the transducer's dialog: an illegal SN first, which it refuses, then these values.</summary>
    Private Shared Function TypeParameters() As Action(Of Form)
        Return Ui.Dialog(Of SydeLix.diaUserInputDatabaseFile)(
            Sub(dialog)
                ' The dialog opens with PA 0 and PM 1.
                Assert.Equal({"0", "1"}, {dialog.txtPA.Text, dialog.txtPM.Text})
                For Each box In {dialog.txtU0, dialog.txtY1, dialog.txtY2, dialog.txtY3, dialog.txtC2, dialog.txtC3, dialog.txtD2,
                                 dialog.txtT2, dialog.txtT3, dialog.txtT4, dialog.txtT5}
                    box.Text = "0.5"
                Next
                dialog.txtSN.Text = "12A"
                dialog.cboUN.SelectedIndex = 1
                dialog.txtMN.Text = "TB-7"
                dialog.cboPO.SelectedIndex = 1
                ' OK with the SN "12A" is refused, and the dialog stays open until a numeric SN is
                ' given.
                dialog.OK_Button.PerformClick()
                Assert.True(dialog.Visible)
                dialog.txtSN.Text = "4242"
                dialog.OK_Button.PerformClick()
            End Sub)
    End Function

    <Fact>
    Public Sub TransducerLineHoldsTypedAndComputedValuesAndCancelAppendsNothing()
        IO.File.Delete(transferFile)
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterLine(main, main.btnTransducerC1T1)
                   CalculationPage(main, main.btnOffsetAdjustment)
                   main.txtOldC1.Text = "100"
                   main.txtOldT1.Text = "30"
                   main.txtD1.Text = "0.01"
                   main.btnCalculateNewC1T1.PerformClick()
                   main.btnSaveDatabaseTextFileC1T1.PerformClick()
                   ' The second save is cancelled after its file is chosen, so the file keeps one
                   ' line.
                   main.btnSaveDatabaseTextFileC1T1.PerformClick()
                   Assert.Equal("Illegal SN value.  Please correct", Ui.Messages.Single())
                   ' The line holds the computed C1 and T1 in their places, D1 0.01 as typed, UN
                   ' and PO as list index 1, and the dialog's PA 0 and PM 1.
                   Assert.Equal({"4242,0.5,0.5,0.5,0.5," & main.txtNewC1.Text & ",0.5,0.5,0.01,0.5," & main.txtNewT1.Text &
                                 ",0.5,0.5,0.5,0.5,1,0,1,TB-7,1"}, IO.File.ReadAllLines(transferFile))
               End Sub, Ui.Type(transferFile, "Save"), TypeParameters(), Ui.Click("OK"),
               Ui.Type(transferFile, "Save"), Ui.Click("Cancel"))
    End Sub

    <Fact>
    Public Sub IntelligentDeviceLinesHoldTheDevicesValues()
        IO.File.Delete(transferFile)
        Using New StandIn("01 SN=9001 U0=5.8 Y1=-3912.6 Y2=-10427 Y3=0 C1=-1234.5 C2=-1.5 C3=29.4 D1=0.03 D2=0 " &
                          "T1=29.8 T2=0.5 T3=61.2 T4=0 T5=0 UN=1 PA=0.25 PM=1.002 MN=DQ-100 PO=0 MD=1")
            Ui.Run(Sub()
                       Dim main = Ui.StartMain()
                       EnterLine(main, main.btnIntelligentPAPM)
                       CalculationPage(main, main.btnOffsetAdjustment)
                       main.txtOldPA.Text = "0.25"
                       main.txtOldPM.Text = "1.002"
                       main.btnCalculatePAPM.PerformClick()
                       main.btnSaveDatabaseTextFilePAPM.PerformClick()
                       ' Only the first save searches for and selects device 01. The second save
                       ' reuses that device and appends the same line.
                       main.btnSaveDatabaseTextFilePAPM.PerformClick()
                   End Sub, Ui.Type(transferFile, "Save"), DeviceTests.FindAndSelect(0), Ui.Type(transferFile, "Save"))
        End Using
        ' The line carries the device's stored values, such as C1 -1234.5 and PA 0.25, not the
        ' newly calculated ones.
        Dim line As String = "9001,5.8,-3912.6,-10427,0,-1234.5,-1.5,29.4,0.03,0,29.8,0.5,61.2,0,0,1,0.25,1.002,DQ-100,0"
        Assert.Equal({line, line}, IO.File.ReadAllLines(transferFile))
    End Sub

End Class
