Imports System.ComponentModel
Imports System.Linq

Public Class ChronosenseTests
    Private Shared Function Chronosense() As frmChronosense
        ' The arguments 0, 0 select Chronosense in the welcome screen, as the cast shows.
        Return CType(OpenFromWelcome(0, 0), frmChronosense)
    End Function

    ''' <summary>Sets the schedule as a user does: name, lamp, mode and the two times.</summary>
    Private Shared Sub SetSchedule(ByVal form As frmChronosense, ByVal name As String, ByVal time1 As Integer, ByVal time2 As Integer)
        form.txtDimregime.Text = name
        form.cmbLampType.Text = "LED-INTA-0700C-210-DNM"
        form.RadioButton2.Checked = True
        form.trbTijd1.Value = time1
        ' Setting Value in code does not raise a TrackBar's Scroll event. Each handler is
        ' therefore raised by name, so the times, chart and figures update as they would after
        ' dragging.
        Raise(form, "trbTijd1_Scroll")
        form.trbTijd2.Value = time2
        Raise(form, "trbTijd2_Scroll")
    End Sub

    Private Shared Function ShapeFile(ByVal name As String) As String
        ' This is the folder and extension the window saves to, so a name passed here must already
        ' be padded the way the window pads it.
        Return IO.Path.Combine(ProgramFolder.Path, "C:\DynadimmerDimmingShapes\" & name & ".dta")
    End Function

    ''' <summary>
    ''' Chronosense needs none of the Asia Pacific files, and the offset chosen last is chosen again
    ''' when the window is opened anew.
    ''' </summary>
    <Fact>
    Public Sub WelcomeOpensChronosenseWithItsTables()
        Dim apData = IO.Path.Combine(ProgramFolder.Path, "DynadimmerDataFile_AP.txt")
        ' The Asia Pacific file is moved aside only while the window opens. Finally puts it back,
        ' so later tests find it even if opening throws.
        IO.File.Move(apData, apData & ".away")
        Dim form As frmChronosense
        Try
            ' Any box raised while opening is caught instead of blocking the run.
            Using boxes As New MessageBoxes()
                form = Chronosense()
            End Using
        Finally
            IO.File.Move(apData & ".away", apData)
        End Try
        Assert.Equal({"LED-INTA-0350C-105-DNM", "LED-INTA-0700C-210-DNM", "HPS-100W-ELECTRONIC"}, form.cmbLampType.Items.Cast(Of String)())
        Assert.Equal({"Canada", "United States", "Mexico"}, form.cmbCountryList.Items.Cast(Of String)())
        Assert.Equal({"Halifax NS", "Montreal QC", "Toronto ON", "Vancouver BC"}, form.cmbMidnightOffset.Items.Cast(Of String)())
        Assert.Equal("Lamp selection", form.grpLampSelectie.Text)
        Assert.Equal("SENSOR + TIMER", form.RadioButton2.Text)

        form.cmbCountryList.Text = "United States"
        form.cmbMidnightOffset.Text = "Boston MA"
        Using boxes As New MessageBoxes(DialogResult.Yes)
            ' Yes answers whatever SetUp asks, which leads back to the welcome screen.
            form.SetUpButton.PerformClick()
        End Using
        Global.GarmeTro.My.MyProject.Forms.Welcome.OK.PerformClick()
        ' Single fails unless exactly one form is visible, and that form must be the reopened
        ' Chronosense window.
        form = CType(Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Visible), frmChronosense)
        Assert.Equal({"United States", "Boston MA"}, {form.cmbCountryList.Text, form.cmbMidnightOffset.Text})
        CloseAll()
    End Sub

    ''' <summary>
    ''' Dimming to 50 % from step 31 to 46 (10:45 PM to 2:30 AM), where the solar curve is 1, takes
    ''' 15 quarter hours from 80 W to 46 W. Over the night the lamp uses 80 W × (16 + 2 × the sum of
    ''' the 24 ramp points) = 13505 quarter-hour watts, 3376.25 a year in the form's units.
    ''' </summary>
    <Fact>
    Public Sub EditingTheScheduleRedrawsTheChartAndTheSaving()
        Dim form = Chronosense()
        SetSchedule(form, "Saving", 31, 46)
        ' Steps count quarter hours from 3 PM. Step 31 is 465 minutes later, at 10:45 PM, and step
        ' 46 is 2:30 AM.
        Assert.Equal("10:45 PM", form.txtStopTijd1.Text)
        Assert.Equal("2:30 AM", form.txtStopTijd2.Text)
        ' The dimmed panel spans 46 − 31 = 15 of the chart's 76 steps.
        Assert.Equal(CInt(form.pnlOmtrek.Width * 15 / 76), form.pnlDim2.Width)
        ' A 50 % level lights half the frame's height.
        Assert.Equal(form.pnlOmtrek.Height \ 2, form.pnlLicht2.Height)
        ' The saving is 33 − 29 = 4.
        Assert.Equal({"33", "29", "4", "13.7"}, {form.lblMax.Text, form.lblDim.Text, form.lblBesparing.Text, form.lblProcentueel.Text})
        form.txtCost.Text = "0.5"
        ' A cost of 0.5 on a saving of 4 gives 2.
        Assert.Equal("2", form.lblTotalSavingCost.Text)
        ' The cost takes a decimal point whatever the culture; pasted text counts as nothing.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Dutch uses a comma as its decimal separator, so a culture-bound parse would misread
        ' "0.25".
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Try
            form.txtCost.Text = "0.25"
            ' 4 × 0.25 = 1, which shows the point was read as a decimal point.
            Assert.Equal("1", form.lblTotalSavingCost.Text)
            ' Recomputing after a scroll must parse the cost the same way.
            Raise(form, "trbTijd2_Scroll")
            Assert.Equal("1", form.lblTotalSavingCost.Text)
            form.txtCost.Text = "none"
            Assert.Equal("0", form.lblTotalSavingCost.Text)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        CloseAll()
    End Sub

    <Fact>
    Public Sub SavedScheduleOpensFromTheCommandLine()
        ' In the file name, '.' and '/' become '-' and the name is padded to 16 with spaces. The
        ' record inside keeps the name as typed.
        Dim file = ShapeFile("Main St- 2-3    ")
        ' The file is deleted first, so Save writes without an overwrite question.
        IO.File.Delete(file)
        Dim form = Chronosense()
        SetSchedule(form, "Main St. 2/3", 31, 46)
        form.cmdSave.PerformClick()
        ' Halifax NS is offset row 1, 34 minutes: 2048 + 31 × 15 − 540 − 34 = 0x793.
        Assert.Equal("Main St. 2/3    ,TS,793,874,0201FFFF", IO.File.ReadAllLines(file)(0))

        form = CType(OpenFromWelcome(0, 0, args:={file}), frmChronosense)
        Assert.Equal({"Main St. 2/3    ", "LED-INTA-0700C-210-DNM", "Halifax NS"}, {form.txtDimregime.Text, form.cmbLampType.Text, form.cmbMidnightOffset.Text})
        ' The times read back as steps 31 and 46, the inverse of 2048 + 46 × 15 − 540 − 34 =
        ' 0x874. Offset code 01 restores Halifax NS.
        Assert.Equal({31, 46}, {form.trbTijd1.Value, form.trbTijd2.Value})
        Assert.True(form.RadioButton2.Checked)
        CloseAll()
    End Sub

    <Fact>
    Public Sub SetUpButtonReturnsToWelcome()
        Dim form = Chronosense()
        AssertBackToWelcome(form, form.SetUpButton)
    End Sub

    ''' <summary>An unknown lamp code leaves the lamp empty; an unknown offset code takes row 5.</summary>
    <Fact>
    Public Sub BrowsedFileWithUnknownCodesFallsBack()
        Dim file = ShapeFile("Unknown codes   ")
        ' The record ends in CR then CRLF. Lamp code 09 lies past the three lamps, and offset code
        ' 63 lies past the offset table.
        IO.File.WriteAllText(file, "Unknown codes   ,SO,793,874,0963FFFF" & vbCr & vbCrLf)
        Dim form = Chronosense()
        form.ofdSelectFile.FileName = file
        ' Raising FileOk directly with a new CancelEventArgs runs the loading code without showing
        ' the dialog.
        Raise(form, "ofdSelectFile_FileOk", New CancelEventArgs())
        Assert.Equal({"Unknown codes   ", "", "United States", "Boston MA"}, {form.txtDimregime.Text, form.cmbLampType.Text, form.cmbCountryList.Text, form.cmbMidnightOffset.Text})
        ' The mode field SO is read as RadioButton1.
        Assert.True(form.RadioButton1.Checked)
        CloseAll()
    End Sub

    <Fact>
    Public Sub DamagedOrForeignFilesAreRefused()
        Dim damaged = ShapeFile("Damaged")
        ' With only four fields, the line is too short to be a schedule record.
        IO.File.WriteAllText(damaged, "Damaged,TS,793,874" & vbCrLf)
        Dim form = Chronosense()
        Using boxes As New MessageBoxes()
            form.ofdSelectFile.FileName = damaged
            Raise(form, "ofdSelectFile_FileOk", New CancelEventArgs())
            ' A data table from the program folder is refused for its extension before its content
            ' is looked at.
            form.ofdSelectFile.FileName = IO.Path.Combine(ProgramFolder.Path, "ChronosenseDataFile_NA.txt")
            Raise(form, "ofdSelectFile_FileOk", New CancelEventArgs())
            Assert.Equal({"File is probably damaged.", "File needs a .dta extension."}, boxes.Texts)
        End Using
        ' Neither file filled in a name.
        Assert.Equal("", form.txtDimregime.Text)
        CloseAll()
    End Sub

    <Fact>
    Public Sub SavingAsksBeforeOverwritingAndKeepsReadOnlyFiles()
        Dim file = ShapeFile("Guarded         ")
        ' A file left read-only by an earlier run is set back to normal so Delete can remove it.
        If IO.File.Exists(file) Then IO.File.SetAttributes(file, IO.FileAttributes.Normal)
        IO.File.Delete(file)
        Dim form = Chronosense()
        SetSchedule(form, "Guarded", 31, 46)
        ' No file exists yet, so this first save asks nothing and writes 874.
        form.cmdSave.PerformClick()
        ' Step 50 gives 2048 + 50 × 15 − 540 − 34 = 0x8B0.
        form.trbTijd2.Value = 50
        Raise(form, "trbTijd2_Scroll")
        Using boxes As New MessageBoxes(DialogResult.No)
            form.cmdSave.PerformClick()
            Assert.Equal({"Dimming schedule exists. Overwrite?"}, boxes.Texts)
        End Using
        ' Answering No kept the old record.
        Assert.Contains(",874,", IO.File.ReadAllText(file))
        form.cbReadOnly.Checked = True
        Using boxes As New MessageBoxes(DialogResult.Yes)
            ' Yes overwrites the file, and the checked box makes the new file read-only.
            form.cmdSave.PerformClick()
        End Using
        Assert.Contains(",8B0,", IO.File.ReadAllText(file))
        Assert.True(New IO.FileInfo(file).IsReadOnly)
        form.trbTijd2.Value = 46
        Raise(form, "trbTijd2_Scroll")
        Using boxes As New MessageBoxes()
            form.cmdSave.PerformClick()
            ' A read-only file blocks the save with this single box and no overwrite question, so
            ' the file keeps 8B0.
            Assert.Equal({"Dimming schedule exists and read only. Please specify a new dimming shape name!"}, boxes.Texts)
        End Using
        Assert.Contains(",8B0,", IO.File.ReadAllText(file))
        CloseAll()
    End Sub
End Class
