Imports System.Linq

''' <summary>
''' Report prints on the default printer; .ci/run makes that a cups-pdf queue, so the page is read
''' back from the PDF it writes to ~/PDF.
''' </summary>
Public Class ReportTests
    ''' <summary>
    ''' Snapshots the files already in ~/PDF, clicks the button, then pumps the message loop for up
    ''' to 60 seconds until a .pdf appears that was not in the snapshot, so a PDF left by an earlier
    ''' test is never read back.
    ''' </summary>
    Private Shared Function PrintedPage(ByVal report As Button) As String
        Dim folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")
        IO.Directory.CreateDirectory(folder)
        Dim before = IO.Directory.GetFiles(folder)
        report.PerformClick()
        Dim printed As String = Nothing
        Assert.True(PumpUntil(Function()
                                  printed = IO.Directory.GetFiles(folder, "*.pdf").Except(before).FirstOrDefault()
                                  Return printed IsNot Nothing
                              End Function, 60000), "no PDF in " & folder)
        ' The print queue gets one more second with the new file in place before pdftotext reads
        ' it.
        Pump(1000)
        Dim reader = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & printed & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = reader.StandardOutput.ReadToEnd()
        reader.WaitForExit()
        ' With -layout, pdftotext pads columns with runs of spaces; collapsing each run to one
        ' space turns, say, "15:00    -    17:00" into "15:00 - 17:00", the form the assertions
        ' below look for.
        Return String.Join(" ", text.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    <Fact>
    Public Sub DynadimmerReportShowsTheSchedule()
        ' Product 1 and region 1 are the second entries Welcome lists, Dynadimmer and Europe, as
        ' the title checked below shows.
        Dim form = CType(OpenFromWelcome(1, 1), frmDynaDimmer)
        form.cmbMidnightOffset.Text = "Amsterdam"
        DynadimmerTests.SetSchedule(form, "Report", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
        form.txtCost.Text = "0.5"
        Dim page = PrintedPage(form.PrintButton)
        For Each shown In {"Dynadimmer programmer V3.3.6 - Europe", "Dimming schedule: Report", "Lamp type: LED-INTA-0700C-210-DNM", "Location: Amsterdam",
                           "Light level 1: 15:00 - 17:00 100 %", "Light level 3: 22:45 - 02:30 30 %", "Light level 5: 06:00 - 10:00 100 %",
                           "Saving: 15 kWh", "Percentage: 44.8 %", "Cost: 0.5 $/kWh", "Total saving: $ 7.5"}
            Assert.Contains(shown, page)
        Next
        CloseAll()
    End Sub

    <Fact>
    Public Sub ChronosenseReportShowsTheScheduleAndItsMode()
        Dim form = CType(OpenFromWelcome(0, 0), frmChronosense)
        form.txtDimregime.Text = "Report"
        form.cmbLampType.Text = "LED-INTA-0700C-210-DNM"
        form.RadioButton2.Checked = True
        form.trbTijd1.Value = 31
        ' Setting a TrackBar's Value in code does not raise Scroll, so the form's own handler is
        ' run directly.
        Raise(form, "trbTijd1_Scroll")
        form.trbTijd2.Value = 46
        Raise(form, "trbTijd2_Scroll")
        Dim page = PrintedPage(form.PrintButton)
        For Each shown In {"Chronosense programmer V1.1.4", "Dimming schedule: Report", "Lamp type: LED-INTA-0700C-210-DNM", "Location: Canada, Halifax NS",
                           "Mode of operation: SENSOR + TIMER", "1: 3:00 PM - 10:45 PM 100 %", "2: 10:45 PM - 2:30 AM 50 %", "3: 2:30 AM - 10:00 AM 100 %",
                           "Saving: 4 kWh", "Percentage: 13.7 %"}
            Assert.Contains(shown, page)
        Next
        ' Closes the form so that the next test starts Welcome afresh.
        CloseAll()
    End Sub
End Class
