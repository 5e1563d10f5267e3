Imports System.Linq

''' <summary>The Dynadimmer hand-held unit on the USB PC cable, and the RS232 programmer.</summary>
Public Class DynadimmerDeviceTests
    ''' <summary>
    ''' Lamp code 01 and offset code 02 read as the first lamp and Amsterdam. Level byte F8 reads as
    ''' 20 and 54 as 6.
    ''' </summary>
    Private Const Stored As String = "Stored----------,F8,634,54,78D,54,86E,54,940,F8,0102FFFF"
    Private Unit As String = "NEW UNIT--------,F8,634,80,78D,80,86E,80,940,F8,0201FFFF"
    Private Attached As Boolean = True
    ''' <summary>
    ''' Slots are keyed by letter. A and C start with Unit's value at construction, and B with the
    ''' stored record.
    ''' </summary>
    Private ReadOnly Slots As New Dictionary(Of String, String) From {{"A", Unit}, {"B", Stored}, {"C", Unit}}

    ''' <summary>A Dynadimmer unit on the cable: six characters of header before its record.</summary>
    Private Function UnitAnswer(ByVal line As String) As String
        ' "#NUL" is five characters, well within the 50 that mark the unit as gone.
        If Not Attached Then Return "#NUL"
        ' The programmed record is kept, so later ";GET" polls report it. The put itself gets no
        ' answer.
        If line.StartsWith(";PUT,") Then Unit = line.Substring(5)
        Return If(line = ";GET", "#GET: " & Unit, Nothing)
    End Function

    Private Function ProgrammerAnswer(ByVal line As String) As String
        ' Answering the identification line lets the window report a connected programmer.
        If line.StartsWith("$PROG") Then Return "Dynadimmer flex programmer V0.1"
        ' Every text is acknowledged, because the window sends the next text only after an OK.
        If line.StartsWith("TXT_") Then Return "OK"
        ' In ";PUT,B,record", character 5 is the slot letter and the record starts at character 7,
        ' after "B,".
        If line.StartsWith(";PUT,") Then Slots(line.Substring(5, 1)) = line.Substring(7)
        ' Only a bare ";GET," plus one letter, six characters in all, is answered: the letter, a
        ' comma and that slot's record. If evaluates the slot lookup only for such a line.
        Return If(line.StartsWith(";GET,") And line.Length = 6, line.Substring(5, 1) & "," & Slots(line.Substring(5, 1)), Nothing)
    End Function

    Private Shared Function OnTheCable() As frmDynaDimmer
        ' The arguments 1, 1 open the Dynadimmer window with the Europe tables, as region 1 shows
        ' in DynadimmerTests.
        Dim form = CType(OpenFromWelcome(1, 1), frmDynaDimmer)
        form.rbUSB.Checked = True
        Global.GarmeTro.My.MyProject.Forms.WarningDialog.btnOk.PerformClick()
        form.cmbCompoort.Text = Device.PortName
        Return form
    End Function

    Private Shared Function Sent(ByVal device As Device, ByVal start As String) As String()
        ' This returns the lines that begin with start, in the order Device received them.
        Return device.Received().Where(Function(l) l.StartsWith(start)).ToArray()
    End Function

    <Fact>
    Public Sub UnitIsNamedProgrammedAndRead()
        Using device As New Device(AddressOf UnitAnswer)
            Dim form = OnTheCable()
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(NEW UNIT--------)")), form.Text)
            ' Levels 20, 10, 6, 10, 20 give 100, 50, 30, 50 and 100 %, and times 8, 31, 46, 60
            ' give 17:00 to 06:00.
            DynadimmerTests.SetSchedule(form, "Usb", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
            form.btnUsbProgram.PerformClick()
            Assert.True(PumpUntil(Function() Sent(device, ";PUT,").Length = 1))
            ' The name is padded with '-' to 16 characters, and the levels give bytes F8, 80 and
            ' 54. With no minutes subtracted, 2048 + 8 × 15 − 540 = 0x65C, and steps 31, 46 and 60
            ' give 7B5, 896 and 968.
            Assert.Equal(";PUT,Usb-------------,F8,65C,80,7B5,54,896,80,968,F8,0201FFFF", Sent(device, ";PUT,")(0))
            ' The saved file's first line equals the record sent after ";PUT,".
            Assert.Equal(Sent(device, ";PUT,")(0).Substring(5), IO.File.ReadAllLines(IO.Path.Combine(ProgramFolder.Path, "C:\DynadimmerDimmingShapes\Usb-------------.dta"))(0))

            Unit = Stored
            ' Only the answer changed, and the next poll shows the stored name.
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(Stored----------)")))
            form.btnUsbRead.PerformClick()
            Assert.Equal({"Stored----------", "LED-INTA-0350C-105-DNM", "Amsterdam"}, {form.txtDimregime.Text, form.cmbLampType.Text, form.cmbMidnightOffset.Text})
            ' Bytes F8 and 54 read back as levels 20 and 6.
            Assert.Equal({20, 6, 6, 6, 20}, {form.trbNiveau1.Value, form.trbNiveau2.Value, form.trbNiveau3.Value, form.trbNiveau4.Value, form.trbNiveau5.Value})
            CloseAll()
        End Using
    End Sub

    ''' <summary>
    ''' Any answer of 50 characters or fewer, the empty first poll included, marks the unit as gone;
    ''' gang programming then programs the next unit that shows another name, once.
    ''' </summary>
    <Fact>
    Public Sub GangProgrammingProgramsEachNewUnitOnce()
        Using device As New Device(AddressOf UnitAnswer)
            Dim form = OnTheCable()
            DynadimmerTests.SetSchedule(form, "Gang", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
            form.cbMultiProg.Checked = True
            ' Unlike Chronosense, the unit attached at the start is programmed at once.
            Assert.True(PumpUntil(Function() Sent(device, ";PUT,").Length = 1))
            Pump(1000)
            ' A second of polling adds no put for a unit that stayed attached.
            Assert.Equal({";PUT,Gang------------,F8,65C,80,7B5,54,896,80,968,F8,0201FFFF"}, Sent(device, ";PUT,"))
            Attached = False
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(No unit connected)")))
            Unit = "OTHER-----------,F8,634,80,78D,80,86E,80,940,F8,0201FFFF"
            Attached = True
            ' Another name after a "#NUL" gets the second put, and a further second must add none.
            Assert.True(PumpUntil(Function() Sent(device, ";PUT,").Length = 2))
            Pump(1000)
            Assert.Equal(2, Sent(device, ";PUT,").Length)
            ' The unit just programmed comes back: it already holds the schedule.
            Attached = False
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(No unit connected)")))
            Attached = True
            ' This unit's answer now holds the record it was programmed with, which is named Gang.
            Assert.True(PumpUntil(Function() form.Text.EndsWith("(Gang------------)")))
            Pump(1000)
            Assert.Equal(2, Sent(device, ";PUT,").Length)
            CloseAll()
        End Using
    End Sub

    ''' <summary>A Chronosense unit answers in 43 characters, which the Dynadimmer window reports.</summary>
    <Fact>
    Public Sub ChronosenseUnitOnTheCableIsReported()
        ' 42 characters plus the carriage return Device appends make the 43.
        Using device As New Device(Function(line) "#GET: NEW UNIT        ,TO,793,874,0201FFFF")
            Using boxes As New MessageBoxes()
                Dim form = OnTheCable()
                Assert.True(PumpUntil(Function() boxes.Texts.Count > 0))
                Assert.Equal("A Chronosense unit is connected. Please use the Chronosense window.", boxes.Texts(0))
            End Using
            CloseAll()
        End Using
    End Sub

    Private Shared Function OnTheProgrammer(ByVal device As Device) As frmDynaDimmer
        Dim form = CType(OpenFromWelcome(1, 1), frmDynaDimmer)
        ' Choosing the programmer brings up no mains warning to dismiss.
        form.rbCOM.Checked = True
        form.cmbCompoort.Text = Device.PortName
        ' On failure, the message shows the title followed by every line the device received,
        ' joined with "|".
        Assert.True(PumpUntil(Function() form.Text.EndsWith("(Programmer connected)"), 8000), form.Text & String.Join("|", device.Received()))
        Return form
    End Function

    <Fact>
    Public Sub ProgrammerSlotsAreProgrammedCheckedAndRead()
        Using device As New Device(AddressOf ProgrammerAnswer)
            Dim form = OnTheProgrammer(device)
            DynadimmerTests.SetSchedule(form, "Slot", {20, 10, 6, 10, 20}, {8, 31, 46, 60})
            Using boxes As New MessageBoxes()
                ' Slot B is programmed, then read back to verify it.
                form.cmdProgrammeerB.PerformClick()
                Assert.True(PumpUntil(Function() boxes.Texts.Count > 0))
                Assert.Equal({"Programming verified: the programmer holds this dimming schedule."}, boxes.Texts)
            End Using
            Assert.Equal("Slot------------,F8,65C,80,7B5,54,896,80,968,F8,0201FFFF", Slots("B"))
            ' Exactly one put of B and one read of B arrive, in that order.
            Assert.Equal({";PUT,B," & Slots("B"), ";GET,B"}, device.Received().Where(Function(l) l.StartsWith(";PUT,") Or l = ";GET,B"))

            ' Slot C changes only on the far side, so reading C must fetch it over the port.
            Slots("C") = Stored
            form.cmdOphalenC.PerformClick()
            Assert.True(PumpUntil(Function() form.txtDimregime.Text = "Stored----------"))
            Assert.Equal({"LED-INTA-0350C-105-DNM", "Amsterdam"}, {form.cmbLampType.Text, form.cmbMidnightOffset.Text})
            Assert.Equal({20, 6, 6, 6, 20}, {form.trbNiveau1.Value, form.trbNiveau2.Value, form.trbNiveau3.Value, form.trbNiveau4.Value, form.trbNiveau5.Value})

            ' A slot from an older table, kept as it is, then one whose lamp is unknown: only the
            ' lamp is reported, with no offer to upgrade the slot.
            Slots("A") = "Old-------------,F2,634,82,78D,82,86E,82,940,F2,0202FFFF"
            Slots("C") = "Unknown---------,F8,634,80,78D,54,86E,80,940,F8,0902FFFF"
            Using boxes As New MessageBoxes(DialogResult.No)
                ' The first box offers to upgrade the old levels, and No leaves slot A as it is.
                form.cmdOphalenA.PerformClick()
                Assert.True(PumpUntil(Function() boxes.Texts.Count = 1))
                form.cmdOphalenC.PerformClick()
                Assert.True(PumpUntil(Function() boxes.Texts.Count >= 2))
                ' Polling goes on to prove that no third box follows.
                Pump(1500)
                Assert.Equal("Cannot find lamp type in lookup database!", boxes.Texts.Last())
                Assert.Equal(2, boxes.Texts.Count)
            End Using
            CloseAll()
        End Using
    End Sub

    ''' <summary>A new programmer language sends TXT_BATG, then the other 22 texts, each after an OK.</summary>
    <Fact>
    Public Sub ProgrammerLanguageSendsAllTexts()
        Using device As New Device(AddressOf ProgrammerAnswer)
            Dim form = OnTheProgrammer(device)
            form.cmbProgrammerLanguage.Text = "Nederlands"
            Raise(form, "cmbProgrammerLanguage_SelectionChangeCommitted_1")
            Assert.True(PumpUntil(Function() Sent(device, "TXT_").Length = 23))
            Pump(1500)
            Dim texts = Sent(device, "TXT_")
            Assert.Equal(23, texts.Length)
            Assert.Equal({"TXT_BATG:Batterij goed", "TXT_CPY2:Kopie 2", "TXT_BATM:Batterij half"}, {texts(0), texts(1), texts(22)})
            CloseAll()
        End Using
    End Sub
End Class
