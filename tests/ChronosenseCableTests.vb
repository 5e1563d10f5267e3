Imports System.Linq

''' <summary>The Chronosense hand-held unit on the USB PC cable, and the factory mode.</summary>
Public Class ChronosenseCableTests
    Private Unit As String = "NEW UNIT        ,TO,793,874,0201FFFF"
    Private Attached As Boolean = True
    Private Temperature As String = "C8"

    ''' <summary>A Chronosense unit: six characters of header before each answer.</summary>
    Private Function Answer(ByVal line As String) As String
        ' While detached, every line is answered "#NUL". That is five characters with no record,
        ' which the window shows as "(No unit connected)".
        If Not Attached Then Return "#NUL"
        ' The record after ";PUT," becomes the unit's own, so the next ";GET" poll reports what
        ' was programmed. Returning Nothing makes Device send no reply to the put.
        If line.StartsWith(";PUT,") Then Unit = line.Substring(5) : Return Nothing
        Select Case line
            ' Six characters of header come before the 16-character name and the other fields. The
            ' window puts the name in parentheses in its title.
            Case ";GET" : Return "#GET: " & Unit
            Case ";VER" : Return "#VER: CHRONO-100 V11 03"
            Case ";DAT" : Return "#DAT: Jan 10 2025"
            Case ";UID" : Return "#UID: 0012,0034,07,LOT00000000042"
            Case ";TEM" : Return "#TEM: " & Temperature
            Case ";ATE MODE" : Return "#ATE: ATE ON"
        End Select
        Return Nothing
    End Function

    ''' <summary>The window on the cable: USB PC cable, the mains warning's OK, then the port.</summary>
    Private Shared Function OnTheCable() As frmChronosense
        ' The arguments 0, 0 open the Chronosense window from the welcome screen, as the cast to
        ' frmChronosense requires.
        Dim form = CType(OpenFromWelcome(0, 0), frmChronosense)
        form.RadioButton4.Checked = True
        ' Choosing the cable brings up the mains warning. Its default instance is the one on
        ' screen, so clicking its OK dismisses it before the port is set.
        Global.GarmeTro.My.MyProject.Forms.WarningDialog.btnOk.PerformClick()
        ' This is the near end of the serial pair that Device serves, so every poll the window
        ' sends reaches Answer.
        form.cmbCompoort.Text = Device.PortName
        Return form
    End Function

    Private Shared Function Puts(ByVal device As Device) As String()
        ' Polls are dropped and only programming lines are kept, in the order Device received
        ' them.
        Return device.Received().Where(Function(l) l.StartsWith(";PUT,")).ToArray()
    End Function

    <Fact>
    Public Sub UnitIsNamedProgrammedAndRead()
        Using device As New Device(AddressOf Answer)
            Dim form = OnTheCable()
            ' The title gains the padded name only after a ";GET" answer has been read. On
            ' failure, the assertion shows the title.
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(NEW UNIT        )")), form.Text)
            form.txtDimregime.Text = "Cable"
            form.cmbLampType.Text = "HPS-100W-ELECTRONIC"
            form.RadioButton2.Checked = True
            form.trbTijd1.Value = 31
            form.trbTijd2.Value = 46
            form.btnUsbProgram.PerformClick()
            ' The name is saved padded to 16 characters, "Cable" plus 11 spaces. The first line of
            ' that file is the record the unit must receive.
            Dim saved = IO.File.ReadAllLines(IO.Path.Combine(ProgramFolder.Path, "C:\DynadimmerDimmingShapes\Cable           .dta"))(0)
            Assert.True(PumpUntil(Function() Puts(device).Length = 1))
            ' Exactly one put is sent, and it carries the saved record, so saving and programming
            ' write the same line.
            Assert.Equal(";PUT," & saved, Puts(device)(0))

            ' Only the answer changes here. The window picks up the new name on its next poll,
            ' with no reconnect.
            Unit = "Stored          ,SO,7A2,883,0101FFFF"
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(Stored          )")))
            form.btnUsbRead.PerformClick()
            ' In the last field, lamp code 01 selects the first lamp in the list and the name is
            ' read back as is.
            Assert.Equal({"Stored          ", "LED-INTA-0350C-105-DNM"}, {form.txtDimregime.Text, form.cmbLampType.Text})
            ' The mode field SO is read as RadioButton1.
            Assert.True(form.RadioButton1.Checked)
            CloseAll()
        End Using
    End Sub

    ''' <summary>
    ''' Gang programming programs nothing until a unit has been gone for three polls (five-character
    ''' answers); the next unit with another name is then programmed once.
    ''' </summary>
    <Fact>
    Public Sub GangProgrammingProgramsEachNewUnitOnce()
        Using device As New Device(AddressOf Answer)
            Dim form = OnTheCable()
            form.txtDimregime.Text = "Gang"
            form.cmbLampType.Text = "HPS-100W-ELECTRONIC"
            form.trbTijd1.Value = 31
            form.trbTijd2.Value = 46
            form.cbMultiProg.Checked = True
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(NEW UNIT        )")))
            ' For a second of polling nothing may be sent, because the unit attached at the start
            ' has not yet been gone.
            Pump(1000)
            Assert.Empty(Puts(device))
            Attached = False
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(No unit connected)")))
            Unit = "OTHER           ,TO,793,874,0201FFFF"
            Attached = True
            ' Once a unit with another name is back, the schedule goes to it.
            Assert.True(PumpUntil(Function() Puts(device).Length = 1))
            Pump(1500)
            ' The name "Gang" is padded with spaces and lamp code 03 stands for the third lamp.
            ' The times 793 and 874 still come from steps 31 and 46. The 1.5 s of extra polling
            ' would have shown a second put.
            Assert.Equal({";PUT,Gang            ,TO,793,874,0301FFFF"}, Puts(device))
            ' The unit just programmed comes back: it already holds the schedule.
            Attached = False
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(No unit connected)")))
            Attached = True
            ' The unit now answers with the record that Answer stored from the put, so it reports
            ' "Gang" as its name.
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(Gang            )")))
            Pump(1500)
            ' Its name equals the schedule's, so it is not programmed a second time.
            Assert.Single(Puts(device))
            CloseAll()
        End Using
    End Sub

    ''' <summary>A Dynadimmer unit answers in 63 characters: the third such answer is reported.</summary>
    <Fact>
    Public Sub DynadimmerUnitOnTheCableIsReported()
        ' The record is 62 characters long, and Device appends a carriage return to make the 63
        ' the window counts. The same line answers every request.
        Using device As New Device(Function(line) "#GET: NEW UNIT--------,F8,634,80,78D,80,86E,80,940,F8,0201FFFF")
            Using boxes As New MessageBoxes()
                Dim form = OnTheCable()
                Assert.True(PumpUntil(Function() boxes.Texts.Count > 0))
                Assert.Equal("A Dynadimmer unit is connected. It cannot be read here.", boxes.Texts(0))
                ' For this unit the title gets no name in parentheses.
                Assert.Equal("Chronosense programmer V1.1.4", form.Text)
            End Using
            CloseAll()
        End Using
    End Sub

    Private Shared Function FactoryMode(ByVal form As frmChronosense) As frmPassword
        ' The factory password is set beforehand, so the tests can type a known one.
        Global.GarmeTro.My.MySettings.Default.Item("FactoryPassword") = "service"
        ' Checking the box is what brings up the password window. Its default instance is returned
        ' so the caller can fill it in.
        form.cbSpecialCmd.Checked = True
        Return Global.GarmeTro.My.MyProject.Forms.frmPassword
    End Function

    <Fact>
    Public Sub FactoryModeNeedsThePasswordAndShowsTheUnitsFields()
        Using device As New Device(AddressOf Answer)
            Dim form = OnTheCable()
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(NEW UNIT        )")))
            Dim password = FactoryMode(form)
            Assert.Equal("Enter the factory password.", password.lblMessage.Text)
            password.txtPassword.Text = "guess"
            password.btnOk.PerformClick()
            Assert.Equal("Wrong password, please try again.", password.lblMessage.Text)
            ' While the password is wrong and its window is open, the main window stays disabled.
            Assert.False(form.Enabled)
            password.txtPassword.Text = "service"
            password.btnOk.PerformClick()
            Assert.True(form.Enabled And form.grpSpecialCmd.Visible And Not form.grpGrafiek.Visible)
            For Each request In {"VER", "DAT", "UID", "ATE MODE"}
                ' Each request is sent by name, and Answer matches it with a ";" in front.
                form.cmbSpecialCmd.Text = request
                form.btSendCommand.PerformClick()
            Next
            ' Carriage returns are dropped and line feeds turned into "|", so the monitor compares
            ' as one line. "V11 03" is shown as versions 1.1 and 0.3, the four comma-separated UID
            ' fields get a label each, and "ATE ON" shows as Done. Every reply ends with a blank
            ' line.
            Assert.Equal("=> Firmware Version:|Product ID: CHRONO-100|Program memory version: 1.1|EEPROM memory version: 0.3||" &
                         "=> Firmware compilation date:|Jan 10 2025||" &
                         "=> Microcontroller ID:|X-Coordinate: 0012|Y-Coordinate: 0034|Wafer Number: 07|Lot Number: LOT00000000042||" &
                         "=> Set factory test mode|Done||", form.rtbCmdMonitor.Text.Replace(vbCr, "").Replace(vbLf, "|"))
            form.cbSpecialCmd.Checked = False
            ' Unchecking the box brings the chart back and re-enables programming.
            Assert.True(form.grpGrafiek.Visible And Not form.grpSpecialCmd.Visible And form.btnUsbProgram.Enabled)
            CloseAll()
        End Using
    End Sub

    ''' <summary>
    ''' TEM interpolates the reading in the temperature table: 0xC8 = 200 lies 6/7 of the way from
    ''' 199 (70 °C) to 206 (75 °C), rounded to half a degree. Below the table is 0 °C, above it 115 °C.
    ''' </summary>
    <Theory>
    <InlineData("C8", "70.5°C")>
    <InlineData("10", "0°C")>
    <InlineData("F4", "Wanning! >115°C")>
    Public Sub TemperatureReadingIsConvertedToDegrees(ByVal reading As String, ByVal shown As String)
        ' The reading is set before the device starts, so the ";TEM" answer carries it.
        Temperature = reading
        Using device As New Device(AddressOf Answer)
            Dim form = OnTheCable()
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(NEW UNIT        )")))
            Dim password = FactoryMode(form)
            password.txtPassword.Text = "service"
            password.btnOk.PerformClick()
            form.cmbSpecialCmd.Text = "TEM"
            form.btSendCommand.PerformClick()
            ' 0x10 is 16, below the table, and 0xF4 is 244, above it. The warning text is expected
            ' exactly as the window spells it.
            Assert.Equal("=> Maximum registered temperature:" & vbLf & shown & vbLf & vbLf, form.rtbCmdMonitor.Text.Replace(vbCr, ""))
            CloseAll()
        End Using
    End Sub

    <Fact>
    Public Sub CancelledPasswordLeavesFactoryModeOff()
        Using device As New Device(AddressOf Answer)
            Dim form = OnTheCable()
            FactoryMode(form).btnCancel.PerformClick()
            ' Cancelling unchecks the box again and leaves the main window enabled with the chart
            ' shown.
            Assert.True(form.Enabled And Not form.cbSpecialCmd.Checked And form.grpGrafiek.Visible And Not form.grpSpecialCmd.Visible)
            CloseAll()
        End Using
    End Sub
End Class
