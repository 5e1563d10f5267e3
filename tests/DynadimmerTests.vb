Imports System.ComponentModel
Imports System.Linq

Public Class DynadimmerTests
    Private Shared Function Dynadimmer(ByVal region As Integer, Optional ByVal language As String = "English", Optional ByVal args As String() = Nothing) As frmDynaDimmer
        ' The first argument 1 picks Dynadimmer, where Chronosense passes 0. The region chooses
        ' the tables, and language and args are passed through.
        Return CType(OpenFromWelcome(1, region, language, args), frmDynaDimmer)
    End Function

    Private Shared Function ShapeFile(ByVal name As String) As String
        Return IO.Path.Combine(ProgramFolder.Path, "C:\DynadimmerDimmingShapes\" & name & ".dta")
    End Function

    ''' <summary>The five levels (in 5 % steps) and four times (in quarter hours from 15:00), as a user drags them.</summary>
    Friend Shared Sub SetSchedule(ByVal form As frmDynaDimmer, ByVal name As String, ByVal levels As Integer(), ByVal times As Integer())
        form.txtDimregime.Text = name
        form.cmbLampType.Text = "LED-INTA-0700C-210-DNM"
        For i = 1 To 5
            ' Find searches nested containers too, and the first match is taken. Level i comes
            ' from levels(i − 1) and time i from times(i − 1).
            CType(form.Controls.Find("trbNiveau" & i, True)(0), TrackBar).Value = levels(i - 1)
            ' Setting Value in code does not raise Scroll, so each handler is raised the way
            ' dragging would raise it.
            Raise(form, "trbNiveau" & i & "_Scroll")
        Next
        For i = 1 To 4
            CType(form.Controls.Find("trbTijd" & i, True)(0), TrackBar).Value = times(i - 1)
            Raise(form, "trbTijd" & i & "_Scroll")
        Next
    End Sub

    <Theory>
    <InlineData(0, "Asia Pacific", 22, "", "None", "...... ...... ...... ......")>
    <InlineData(1, "Europe", 23, "", "None", "...... ...... ...... ......")>
    <InlineData(2, "North America", 22, "LED-INTA-0700C-210-DNM", "Boston MA", "33 33 0 0.0")>
    Public Sub WelcomeOpensDynadimmerWithTheRegionsTables(ByVal region As Integer, ByVal title As String, ByVal offsets As Integer, ByVal lamp As String, ByVal offset As String, ByVal figures As String)
        Dim form = Dynadimmer(region)
        Assert.Equal("Dynadimmer programmer V3.3.6 - " & title, form.Text)
        Assert.Equal({"LED-INTA-0350C-105-DNM", "LED-INTA-0700C-210-DNM", "HPS-100W-ELECTRONIC"}, form.cmbLampType.Items.Cast(Of String)())
        Assert.Equal(offsets, form.cmbMidnightOffset.Items.Count)
        ' Only North America preselects a lamp and an offset. The other regions start with none,
        ' and their figures show dots until a lamp is chosen.
        Assert.Equal({lamp, offset, "Settings"}, {form.cmbLampType.Text, form.cmbMidnightOffset.Text, form.grpInstellingen.Text})
        ' With the preselected lamp and no schedule yet, dimmed use equals the maximum, 33, so the
        ' saving is 0.
        Assert.Equal(figures, String.Join(" ", form.lblMax.Text, form.lblDim.Text, form.lblBesparing.Text, form.lblProcentueel.Text))
        CloseAll()
    End Sub

    <Fact>
    Public Sub NederlandsChosenInWelcomeTranslatesTheWindow()
        Dim form = Dynadimmer(1, "Nederlands")
        ' The labels come from the Dutch texts chosen in the welcome screen.
        Assert.Equal({"Instellingen", "Lamptype", "Opslaan"}, {form.grpInstellingen.Text, form.lblLamp.Text, form.cmdSave.Text})
        CloseAll()
    End Sub

    ''' <summary>
    ''' Levels 100, 50, 30, 50 and 100 % between 17:00, 22:45, 02:30 and 06:00 on the 80 W lamp,
    ''' whose table gives 46 W at 50 % and 32 W at 30 %.
    ''' </summary>
    <Fact>
    Public Sub EditingTheScheduleRedrawsTheChartAndTheSaving()
        Dim form = Dynadimmer(1)
        SetSchedule(form, "Night", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
        ' Steps count quarter hours from 15:00: 8 is 17:00, 31 is 22:45, 46 is 02:30 and 60 is
        ' 06:00.
        Assert.Equal({"17:00", "22:45", "02:30", "06:00"}, {form.txtStopTijd1.Text, form.txtStopTijd2.Text, form.txtStopTijd3.Text, form.txtStopTijd4.Text})
        ' Level steps are 5 % each, so 20 is 100, 10 is 50 and 6 is 30.
        Assert.Equal({"100", "50", "30", "50", "100"}, {form.txtPercentage1.Text, form.txtPercentage2.Text, form.txtPercentage3.Text, form.txtPercentage4.Text, form.txtPercentage5.Text})
        ' The third level runs from step 31 to step 46, 15 of the chart's 76 steps.
        Assert.Equal(CInt(form.pnlOmtrek.Width * 15 / 76), form.pnlDim3.Width)
        ' A 30 % level lights 3/10 of the frame's height.
        Assert.Equal(form.pnlOmtrek.Height * 3 \ 10, form.pnlLicht3.Height)
        ' The saving is 33 − 18 = 15.
        Assert.Equal({"33", "18", "15", "44.8"}, {form.lblMax.Text, form.lblDim.Text, form.lblBesparing.Text, form.lblProcentueel.Text})
        form.txtCost.Text = "0.5"
        ' 15 × 0.5 = 7.5.
        Assert.Equal("7.5", form.lblTotalSavingCost.Text)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("nl-NL")
        Try
            form.txtCost.Text = "0.2"
            ' Under Dutch culture, 15 × 0.2 = 3, so the point is still read as a decimal point.
            Assert.Equal("3", form.lblTotalSavingCost.Text)
            Raise(form, "trbTijd2_Scroll")
            Assert.Equal("3", form.lblTotalSavingCost.Text)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        CloseAll()
    End Sub

    <Fact>
    Public Sub SavedScheduleWithItsMidnightOffsetOpensFromTheCommandLine()
        Dim file = ShapeFile("Night-----------")
        ' The file is deleted first, so Save writes without an overwrite question.
        IO.File.Delete(file)
        Dim form = Dynadimmer(1)
        form.cmbMidnightOffset.Text = "Amsterdam"
        SetSchedule(form, "Night", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
        form.cmdSave.PerformClick()
        ' Amsterdam is offset row 2, 40 minutes: 2048 + 8 × 15 − 540 − 40 = 0x634.
        Assert.Equal("Night-----------,F8,634,80,78D,54,86E,80,940,F8,0202FFFF", IO.File.ReadAllLines(file)(0))

        ' The path is passed wrapped in quotes, and the window opens it all the same.
        form = Dynadimmer(1, args:={"""" & file & """"})
        Assert.Equal({"Night-----------", "LED-INTA-0700C-210-DNM", "Amsterdam"}, {form.txtDimregime.Text, form.cmbLampType.Text, form.cmbMidnightOffset.Text})
        Assert.Equal({20, 10, 6, 10, 20}, {form.trbNiveau1.Value, form.trbNiveau2.Value, form.trbNiveau3.Value, form.trbNiveau4.Value, form.trbNiveau5.Value})
        Assert.Equal({8, 31, 46, 60}, {form.trbTijd1.Value, form.trbTijd2.Value, form.trbTijd3.Value, form.trbTijd4.Value})
        CloseAll()
    End Sub

    ''' <summary>
    ''' Levels that only an older table holds (v2.x: 121 and 65, v1.3: 123 and 63 for 100 and 50 %)
    ''' are found on opening, and the upgrade rewrites the file with the current table's 124 and 64.
    ''' A level byte is twice the level, and an odd one is read as the level below.
    ''' </summary>
    <Theory>
    <InlineData("F2", "82")>
    <InlineData("F6", "7E")>
    <InlineData("F3", "83")>
    Public Sub ScheduleFromAnOlderTableIsUpgradedOnOpening(ByVal full As String, ByVal half As String)
        Dim file = ShapeFile("Old-------------")
        ' F2 = 242 = 2 × 121 and 82 = 130 = 2 × 65 come from v2.x. F6 = 246 = 2 × 123 and 7E = 126
        ' = 2 × 63 come from v1.3. F3 = 243 and 83 = 131 are odd, so they read as 121 and 65.
        IO.File.WriteAllText(file, $"Old-------------,{full},634,{half},78D,{half},86E,{half},940,{full},0202FFFF" & vbCr & vbCrLf)
        Using boxes As New MessageBoxes(DialogResult.Yes)
            Dim form = Dynadimmer(1, args:={"""" & file & """"})
            ' Each older pair maps to steps 20 and 10, that is 100 and 50 %.
            Assert.Equal({20, 10, 10, 10, 20}, {form.trbNiveau1.Value, form.trbNiveau2.Value, form.trbNiveau3.Value, form.trbNiveau4.Value, form.trbNiveau5.Value})
            Assert.StartsWith("Current dimming shape was generated with an older", boxes.Texts(0))
            Assert.Equal("Convert Finished!", boxes.Texts(1))
        End Using
        ' Yes rewrote the file with F8 = 2 × 124 and 80 = 2 × 64, and left times and codes
        ' untouched.
        Assert.Equal("Old-------------,F8,634,80,78D,80,86E,80,940,F8,0202FFFF", IO.File.ReadAllLines(file)(0))
        CloseAll()
    End Sub

    <Fact>
    Public Sub SetUpButtonReturnsToWelcome()
        Dim form = Dynadimmer(2)
        AssertBackToWelcome(form, form.SetUpButton)
    End Sub

    ''' <summary>An unknown offset code takes offset row 22; an unknown lamp code is reported.</summary>
    <Fact>
    Public Sub FilesWithUnknownCodesFallBackOrAreReported()
        Dim file = ShapeFile("Unknown-offset--")
        ' Offset code 63 is unknown, so offset row 22 is used, Oslo.
        IO.File.WriteAllText(file, "Unknown-offset--,F8,634,80,78D,54,86E,80,940,F8,0263FFFF" & vbCr & vbCrLf)
        Dim form = Dynadimmer(1)
        form.ofdSelectFile.FileName = file
        Raise(form, "ofdSelectFile_FileOk", New CancelEventArgs())
        Assert.Equal({"Unknown-offset--", "Oslo"}, {form.txtDimregime.Text, form.cmbMidnightOffset.Text})
        ' The rest of the record still loads: 54 reads as level 6.
        Assert.Equal(6, form.trbNiveau3.Value)

        file = ShapeFile("Unknown-lamp----")
        ' Lamp code 09 is past the lamp table.
        IO.File.WriteAllText(file, "Unknown-lamp----,F8,634,80,78D,54,86E,80,940,F8,0902FFFF" & vbCr & vbCrLf)
        Using boxes As New MessageBoxes()
            form = Dynadimmer(1, args:={"""" & file & """"})
            Assert.Equal({"Cannot find lamp type in lookup database!"}, boxes.Texts)
        End Using
        ' With an unknown lamp, nothing from the record is loaded, not even the name.
        Assert.Equal({"", ""}, {form.txtDimregime.Text, form.cmbLampType.Text})
        CloseAll()
    End Sub

    <Fact>
    Public Sub SavingAsksBeforeOverwritingAndKeepsReadOnlyFiles()
        Dim file = ShapeFile("Guarded---------")
        ' A file left read-only by an earlier run is set back to normal so Delete can remove it.
        If IO.File.Exists(file) Then IO.File.SetAttributes(file, IO.FileAttributes.Normal)
        IO.File.Delete(file)
        Dim form = Dynadimmer(1)
        ' The box is checked before the first save, so that save creates a read-only file.
        form.cbReadOnly.Checked = True
        SetSchedule(form, "Guarded", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
        form.cmdSave.PerformClick()
        Assert.True(New IO.FileInfo(file).IsReadOnly)
        ' Level 10 writes byte 80 where 54 stood.
        form.trbNiveau3.Value = 10
        Raise(form, "trbNiveau3_Scroll")
        Using boxes As New MessageBoxes()
            form.cmdSave.PerformClick()
            ' A read-only file is refused outright, without an overwrite question.
            Assert.Equal({"Dimming schedule is read-only. Please choose a new name."}, boxes.Texts)
        End Using
        ' The file still holds the old 54.
        Assert.Contains(",54,", IO.File.ReadAllText(file))
        ' With the attribute cleared, the usual overwrite question comes back.
        IO.File.SetAttributes(file, IO.FileAttributes.Normal)
        Using boxes As New MessageBoxes(DialogResult.Yes)
            form.cmdSave.PerformClick()
            Assert.Equal({"Dimming schedule exists. Overwrite?"}, boxes.Texts)
        End Using
        ' Yes replaced the record, and the third level now writes 80.
        Assert.DoesNotContain(",54,", IO.File.ReadAllText(file))
        CloseAll()
    End Sub
End Class
