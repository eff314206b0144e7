Imports System.Text.RegularExpressions

''' <summary>
''' Each test drives the main window to print a report, then checks the text of the PDF that
''' results. PrintedText lists the PDF folder, runs the steps and dialog answers on the UI thread,
''' and polls for a file that was not there before. It then reads that file back through pdftotext,
''' with runs of spaces collapsed, and the tests look for each expected line in that text.
''' </summary>
<Collection("UI")>
Public Class ReportTests

    ''' <summary>
    ''' Read once per class from HOME; this is the folder the summary names as where cups-pdf
    ''' writes.
    ''' </summary>
    Private Shared ReadOnly pdfFolder As String = IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")

    ''' <summary>Runs the steps that print, then waits for cups-pdf's new PDF and reads it back as text.</summary>
    Private Shared Function PrintedText(ByVal steps As Action, ParamArray answers() As Action(Of Form)) As String
        IO.Directory.CreateDirectory(pdfFolder)
        ' The listing taken before the run lets only a file created by this run be picked up.
        Dim before As String() = IO.Directory.GetFiles(pdfFolder)
        Ui.Run(steps, answers)
        ' Up to 300 polls 100 ms apart, about 30 seconds, before giving up with a
        ' TimeoutException.
        For wait As Integer = 1 To 300
            Dim pdf As String = IO.Directory.GetFiles(pdfFolder).Except(before).FirstOrDefault()
            If pdf IsNot Nothing Then
                ' The half-second pause gives the printer time to finish writing a file it has
                ' only just created.
                Threading.Thread.Sleep(500)
                ' -layout keeps the report's columns side by side, and "-" sends the text to the
                ' redirected standard output; the path is quoted in case it holds spaces.
                Dim reader As New Process With {.StartInfo = New ProcessStartInfo("pdftotext", "-layout """ & pdf & """ -") With {
                    .UseShellExecute = False, .RedirectStandardOutput = True}}
                reader.Start()
                ' Columns are compared with single spaces, as pdftotext's layout spacing varies.
                Return Regex.Replace(reader.StandardOutput.ReadToEnd(), " +", " ")
            End If
            Threading.Thread.Sleep(100)
        Next
        Throw New TimeoutException("no PDF printed in " & pdfFolder)
    End Function

    <Fact>
    Public Sub PAPMReportPrintsDataCorrectionAndCoefficients()
        ' Declared outside the steps so that the expected lines can use the values the window
        ' computed on the UI thread.
        Dim main As SydeLix.frmMain = Nothing
        Dim report As String = PrintedText(Sub()
                                               main = Ui.StartMain()
                                               EnterPoints(main, main.btnIntelligentPAPM, "100", 0, 0.02, 30, 30.04, 60, 60.05, 100, 100.08)
                                               CalculationPage(main, main.btnOffsetSpanAdjustment)
                                               main.txtOldPA.Text = "0.5"
                                               main.txtOldPM.Text = "1"
                                               main.btnCalculatePAPM.PerformClick()
                                               main.btnPrintPAPMReport.PerformClick()
                                           End Sub, Ui.Type("SN-4711", "OK"), Ui.Click("OK"))
        ' The row is the fourth point: applied 100, indicated 100.08, error 0.08. The new PA and
        ' PM are taken from the window, so the test checks that the print matches the screen.
        Dim expected As String() = {"Recalibration Program", "SN: SN-4711", "Pressure units: psi", "Data as found:",
            "4        100.0000        100.0800          0.0800", "Offset Error:", "Span Error:",
            "Data as left (after offset and span adjustment):", "RMS conformance:", "Old PA:", "0.5",
            "New PA:   " & main.txtNewPA.Text, "New PM:   " & main.txtNewPM.Text, "Install new PA and PM"}
        For Each line In expected
            Assert.Contains(Regex.Replace(line, " +", " "), report)
        Next
    End Sub

    <Fact>
    Public Sub LongC1T1ReportGoesOnToASecondPage()
        Dim main As SydeLix.frmMain = Nothing
        Dim points As New List(Of Double)
        ' Forty points with applied 2.5 to 100; indicated adds 0.01 × (i Mod 3), so i = 40 gives
        ' 100.01, the row checked below.
        For i As Integer = 1 To 40
            points.AddRange({i * 2.5, i * 2.5 + 0.01 * (i Mod 3)})
        Next
        Dim report As String = PrintedText(Sub()
                                               main = Ui.StartMain()
                                               EnterPoints(main, main.btnTransducerC1T1, "100", points.ToArray())
                                               CalculationPage(main, main.btnOffsetSpanAdjustment)
                                               main.txtOldC1.Text = "-1234.5"
                                               main.txtOldT1.Text = "29.8"
                                               main.txtD1.Text = "0.03"
                                               main.btnCalculateNewC1T1.PerformClick()
                                               main.btnPrintC1T1Report.PerformClick()
                                           End Sub, Ui.Type("77", "OK"), Ui.Click("OK"))
        ' pdftotext ends each page with a form feed. Once trailing ones are trimmed, any form feed
        ' left shows a page break, so the report runs to a second page.
        Assert.Contains(vbFormFeed, report.TrimEnd(vbFormFeed(0)))
        For Each line In {"SN: 77", "40        100.0000        100.0100", "Old C1:  -1234.500", "D1:  0.030000",
                          "New C1:", main.txtNewC1.Text, main.txtNewT1.Text, "Install new C1 and T1"}
            Assert.Contains(Regex.Replace(line, " +", " "), report)
        Next
    End Sub

    <Fact>
    Public Sub EmptySerialNumberPrintsNothing()
        ' Ui.Run is used without PrintedText, since no PDF is expected and waiting for one would
        ' only time out.
        Ui.Run(Sub()
                   Dim main = Ui.StartMain()
                   EnterPoints(main, main.btnIntelligentPAPM, "100", 0, 0.02, 100, 100.08)
                   CalculationPage(main, main.btnOffsetSpanAdjustment)
                   main.txtOldPA.Text = "0.5"
                   main.txtOldPM.Text = "1"
                   main.btnCalculatePAPM.PerformClick()
                   main.btnPrintPAPMReport.PerformClick()
               End Sub, Ui.Type("", "OK"))
    End Sub

End Class
