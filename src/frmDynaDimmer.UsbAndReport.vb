' Lays out the light-level graph, handles the language, location, cost and COM-port choices, and
' drives a programming unit on the serial port in two modes: an RS232 mode polled by timConnect
' and timReceive, and a USB mode polled by timUsbProgramming. In USB mode the timer sends ";GET"
' to the unit and compares the name in its reply with txtDimregime. When multi-programming is
' ticked, the timer programs each newly attached unit through ProgramDimRegimeUSB.
' ProgramDimRegimeUSB turns the five percentages and four track-bar times into one ";PUT" line and
' may save the shape to a file. Every write to the port goes through SerialWrite, and O, set by
' the location box, is subtracted from every programmed time.
Imports System.IO

Partial Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

   
    ''' <summary>
    ''' Fits the plot panel inside grpGrafiek with a 30-pixel margin on every side. It then places
    ''' the ten vertical-axis labels at tenths of the panel's height and the ten horizontal-axis
    ''' labels at even nineteenths of its width. All positions are absolute values computed from the
    ''' current sizes, so they hold only until grpGrafiek changes size.
    ''' </summary>
    Private Sub AdjustForm()

        Dim J1 As Integer
        Dim OmtrekBreedte As Integer
        Dim OmtrekHoogte As Integer

        ' J1 moves each label off its grid line: 8 pixels up on the vertical axis, and 8 pixels
        ' down and 16 pixels left on the horizontal one.
        J1 = 8
        OmtrekHoogte = 30
        OmtrekBreedte = 30
        pnlOmtrek.Top = OmtrekHoogte
        pnlOmtrek.Left = OmtrekBreedte

        pnlOmtrek.Width = grpGrafiek.Width - 2 * OmtrekBreedte
        pnlOmtrek.Height = grpGrafiek.Height - 2 * OmtrekHoogte

        '----- Respositioning the numbers on the vertical axis. At resolutions > 1024 x 768 the letters will move out of place.

        lblGL100.Top = pnlOmtrek.Top - J1
        ' Multiplication is done before the integer division. With a panel height of 300,
        ' lblGL90.Top is 30 + 300 * 1 \ 10 - 8 = 52 and lblGL10.Top is 30 + 270 - 8 = 292.
        lblGL90.Top = pnlOmtrek.Top + pnlOmtrek.Height * 1 \ 10 - J1
        lblGL80.Top = pnlOmtrek.Top + pnlOmtrek.Height * 2 \ 10 - J1
        lblGL70.Top = pnlOmtrek.Top + pnlOmtrek.Height * 3 \ 10 - J1
        lblGL60.Top = pnlOmtrek.Top + pnlOmtrek.Height * 4 \ 10 - J1
        lblGL50.Top = pnlOmtrek.Top + pnlOmtrek.Height * 5 \ 10 - J1
        lblGL40.Top = pnlOmtrek.Top + pnlOmtrek.Height * 6 \ 10 - J1
        lblGL30.Top = pnlOmtrek.Top + pnlOmtrek.Height * 7 \ 10 - J1
        lblGL20.Top = pnlOmtrek.Top + pnlOmtrek.Height * 8 \ 10 - J1
        lblGL10.Top = pnlOmtrek.Top + pnlOmtrek.Height * 9 \ 10 - J1

        '----- Reposition the numbers on the horizontal axis. At resolutions > 1024 x 768 the letters will move out of place..

        lblGL15.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        ' Horizontal labels sit 8 pixels below the panel and start 16 pixels left of the tick at
        ' Width * k \ 19, for k = 0, 2, ..., 18. With a width of 380, lblGL17.Left is 30 - 16 + 40
        ' = 54 and lblGL09.Left is 30 - 16 + 360 = 374.
        lblGL15.Left = pnlOmtrek.Left - J1 * 2

        lblGL17.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL17.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 2 \ 19

        lblGL19.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL19.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 4 \ 19

        lblGL21.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL21.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 6 \ 19

        lblGL23.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL23.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 8 \ 19

        lblGL01.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL01.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 10 \ 19

        lblGL03.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL03.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 12 \ 19

        lblGL05.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL05.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 14 \ 19

        lblGL07.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL07.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 16 \ 19

        lblGL09.Top = pnlOmtrek.Top + pnlOmtrek.Height + J1
        lblGL09.Left = pnlOmtrek.Left - J1 * 2 + pnlOmtrek.Width * 18 \ 19


    End Sub

    ''' <summary>
    ''' Any exception from the write, for example from a closed port, is caught and dropped. Callers
    ''' carry on as if the text was sent and get no error.
    ''' </summary>
    Private Sub SerialWrite(ByVal vText As String)

        Try
            SerialPort.Write(vText)

        Catch

        End Try

    End Sub

    ''' <summary>
    ''' One-shot timer: asks the unit for the memory slot last written, turns itself off so the
    ''' request goes out once per enable, and gives the three programming buttons back.
    ''' </summary>
    Private Sub timCheckProgram_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timCheckProgram.Tick

        Dim OutputCmd As String

        OutputCmd = ";GET," + CStr(LastWrittenMemorySlot) + vbCr

        SerialWrite(OutputCmd)

        timCheckProgram.Enabled = False
        cmdProgrammeerA.Enabled = True
        cmdProgrammeerB.Enabled = True
        cmdProgrammeerC.Enabled = True

    End Sub

    ''' <summary>
    ''' One-shot timer that follows a programmer-language change: it turns itself off, re-enables
    ''' the settings group and shows text 41 in the application language.
    ''' </summary>
    Private Sub timLanguageprogram_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timLanguageprogram.Tick

        timLanguageprogram.Enabled = False
        grpInstellingen.Enabled = True
        MsgBox(Language(SelectedApplicationLanguage, 41))

    End Sub

    ''' <summary>
    ''' Saves the chosen location both as text and as a 1-based index. It then finds the location's
    ''' row in MidNightOffset and sets O from column 3 and OIndex from column 1.
    ''' </summary>
    Private Sub cmbMidnightOffset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMidnightOffset.SelectedIndexChanged

        Dim SelectedOffset As Integer

        My.Settings.SelectedApplicationOffset = cmbMidnightOffset.Text
        My.Settings.ApplicationOffset = cmbMidnightOffset.SelectedIndex + 1
        My.Settings.Save()

        ' Names are compared with column 5 when the saved application language is 中文, and with
        ' column 2 otherwise. With no match, the loop ends one past UBound.
        For SelectedOffset = 1 To UBound(MidNightOffset, 1)
            If My.Settings.SelectedApplicationLanguage = "中文" Then
                If cmbMidnightOffset.Text = MidNightOffset(SelectedOffset, 5) Then Exit For
            Else
                If cmbMidnightOffset.Text = MidNightOffset(SelectedOffset, 2) Then Exit For
            End If
        Next SelectedOffset

        ' A search that runs off the end of a table with more than 254 rows leaves an index above
        ' 254, and this line resets it to row 1.
        If SelectedOffset > 254 Then SelectedOffset = 1

        O = MidNightOffset(SelectedOffset, 3)
        OIndex = MidNightOffset(SelectedOffset, 1)

    End Sub

    ''' <summary>
    ''' Stores the chosen application language, finds its row by name in column 2 of Language, and
    ''' relabels the form from that row. Columns 3 to 26 label the settings, lamp, graph,
    ''' programming and saving frames; the other columns, up to 47, label the language, port and USB
    ''' controls.
    ''' </summary>
    Private Sub cmbApplicatieLanguage_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbApplicatieLanguage.SelectedValueChanged

        Dim SelectedLanguage As Integer

        My.Settings.SelectedApplicationLanguage = cmbApplicatieLanguage.Text
        My.Settings.Save()

        For SelectedLanguage = 1 To UBound(Language, 1)

            If cmbApplicatieLanguage.Text = Language(SelectedLanguage, 2) Then Exit For

        Next SelectedLanguage

        ' A row index at or beyond UBound, including the one left by a failed search, resets to 1,
        ' so every lookup below stays inside the table.
        If SelectedLanguage >= UBound(Language, 1) Then SelectedLanguage = 1
        SelectedApplicationLanguage = SelectedLanguage

        '--------- Frame "Instellingen" Extra Language idient ----------------

        grpInstellingen.Text = Language(SelectedLanguage, 3)

        '--------- Frame "Lamptype Selection" Extra Language identification---

        grpLampSelectie.Text = Language(SelectedLanguage, 4)
        lblDimregime.Text = Language(SelectedLanguage, 5)
        lblLamp.Text = Language(SelectedLanguage, 4)
        cmdBrowse.Text = Language(SelectedLanguage, 6)
        cmdSave.Text = Language(SelectedLanguage, 7)

        '--------- Frame "Grafisch" Extra Language identification ------------

        grpGrafiek.Text = Language(SelectedLanguage, 8)
        grpLichtNiveau1.Text = Language(SelectedLanguage, 9)
        grpLichtNiveau2.Text = Language(SelectedLanguage, 10)
        grpLichtNiveau3.Text = Language(SelectedLanguage, 11)
        grpLichtNiveau4.Text = Language(SelectedLanguage, 12)
        grpLichtNiveau5.Text = Language(SelectedLanguage, 13)
        lblStart_1.Text = Language(SelectedLanguage, 14)
        lblStop_1.Text = Language(SelectedLanguage, 15)
        lblStart_2.Text = Language(SelectedLanguage, 14)
        lblStop_2.Text = Language(SelectedLanguage, 15)
        lblStart_3.Text = Language(SelectedLanguage, 14)
        lblStop_3.Text = Language(SelectedLanguage, 15)
        lblStart_4.Text = Language(SelectedLanguage, 14)
        lblStop_4.Text = Language(SelectedLanguage, 15)
        lblStart_5.Text = Language(SelectedLanguage, 14)

        '--------- Frame "Programming" Extra Language identification ---------

        cmdOphalenA.Text = Language(SelectedLanguage, 16)
        cmdProgrammeerA.Text = Language(SelectedLanguage, 17)
        cmdOphalenB.Text = Language(SelectedLanguage, 18)
        cmdProgrammeerB.Text = Language(SelectedLanguage, 19)
        cmdOphalenC.Text = Language(SelectedLanguage, 20)
        cmdProgrammeerC.Text = Language(SelectedLanguage, 21)
        btnUsbProgram.Text = Language(SelectedLanguage, 45)
        btnUsbRead.Text = Language(SelectedLanguage, 47)

        '--------- Frame "Besparing" Extra Language identification -----------

        grpBesparing.Text = Language(SelectedLanguage, 22)
        lblText.Text = Language(SelectedLanguage, 23)

        Label1.Text = Language(SelectedLanguage, 24)
        Label7.Text = Language(SelectedLanguage, 25)
        Label4.Text = Language(SelectedLanguage, 26)

        '--------- 2nd stage extra language identification "Applicatie Taal", 
        '--------- "Programer Taal", "Comports", "frame taal --------

        lblApplicatieTaal.Text = Language(SelectedLanguage, 30)
        lblProgrammeerTaal.Text = Language(SelectedLanguage, 31)
        lblCompoort.Text = Language(SelectedLanguage, 33)
        grpTaal.Text = Language(SelectedLanguage, 43)
        lblLocatie.Text = Language(SelectedLanguage, 44)
        cbMultiProg.Text = Language(SelectedLanguage, 46)

    End Sub

    ''' <summary>
    ''' Stores the language for the unit's own display. When a unit is connected, it sends the unit
    ''' the TXT_BATG command built from column 51 of that language's row.
    ''' </summary>
    Private Sub cmbProgrammerLanguage_SelectionChangeCommitted_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProgrammerLanguage.SelectionChangeCommitted

        Dim SelectedLanguage As Integer
        Dim txt As String = String.Empty

        My.Settings.SelectedProgrammerLanguage = cmbProgrammerLanguage.Text
        My.Settings.Save()

        For SelectedLanguage = 1 To UBound(Language, 1)
            If cmbProgrammerLanguage.Text = Language(SelectedLanguage, 2) Then Exit For
        Next SelectedLanguage
        If SelectedLanguage >= UBound(Language, 1) Then SelectedLanguage = 1
        SelectedProgrammerlanguage = SelectedLanguage

        If ProgrammerConnected Then
            ' Turning timConnect off and on again restarts its interval, so the next connection
            ' check comes a full interval after the language command.
            timConnect.Enabled = False
            timConnect.Enabled = True
            'Sends the request to the Screendimmer to change the language in the LCD
            txt = "TXT_BATG:" + Language(SelectedProgrammerlanguage, 51) + vbCr
            SerialWrite(txt)
            ' timLanguageprogram later re-enables the settings group and shows text 41.
            timLanguageprogram.Enabled = True
            ProgrammerText = 23
        Else
            MsgBox(Language(SelectedApplicationLanguage, 40)) 'No programming Unit connected...
        End If

    End Sub

    ''' <summary>
    ''' The old port is closed before the new choice is saved, and the port is opened again
    ''' afterwards.
    ''' </summary>
    Private Sub cmbCompoort_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCompoort.SelectedValueChanged

        CloseComport()

        My.Settings.SelectedApplicationComport = cmbCompoort.Text
        My.Settings.Save()

        OpenComport()

        ' In USB mode the timers end with timConnect and timReceive off and timUsbProgramming on,
        ' the same final state that ComPortCompare sets.
        If rbUSB.Checked Then
            timConnect.Enabled = True
            timReceive.Enabled = True
            timUsbProgramming.Enabled = False
            timConnect.Enabled = False
            timReceive.Enabled = False
            timUsbProgramming.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Unticked selects the RS232 programmer, turns its polling timers on and disables
    ''' multi-programming. Ticked hides this form, shows WarningDialog and switches polling to
    ''' timUsbProgramming.
    ''' </summary>
    Private Sub CheckBoxUSB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxUSB.CheckedChanged

        If Not CheckBoxUSB.Checked Then
            cbMultiProg.Enabled = False
            GroupBoxRS232Programmer.Visible = True
            GroupBoxUSB.Visible = False
            timConnect.Enabled = True
            timReceive.Enabled = True
            timUsbProgramming.Enabled = False
        Else
            Visible = False
            WarningDialog.Show()
            cbMultiProg.Enabled = True
            GroupBoxRS232Programmer.Visible = False
            GroupBoxUSB.Visible = True
            timConnect.Enabled = False
            timReceive.Enabled = False
            timUsbProgramming.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds one ";PUT" line from the current screen values and writes it to the unit. When the
    ''' data is not valid, it only re-enables the programming buttons.
    ''' </summary>
    Private Sub ProgramDimRegimeUSB()
        ' Check if the e+ values are not out of range
        If False = ValidDataSelected() Then
            EnableProgrammButtons()
            Return
        End If


        Dim lowByteAfternoonDimLevel, lowByteNightDimLevel, lowByteMorningDimLevel As Integer
        Dim lowByteMidnightDimLevel, lowByteDayDimLevel As Integer

        Dim LampIndex As Integer = GetLampTypeIndex()


        ' Calculate e+ Values
        If CurrentDataBaseID = 0 Then
            ' CurrentDataBaseID picks the table: 0 reads Data, 2 reads Data2, and any other value
            ' reads Data1. The column is 2 + percentage / 5, rounded by CInt, so 50 % reads column
            ' 12 and 12 % reads column 4 (4.4 rounded). The table value is then doubled.
            lowByteAfternoonDimLevel = CInt(Data(LampIndex, CInt(2 + CInt(txtPercentage1.Text) / 5)) * 2)
            lowByteNightDimLevel = CInt(Data(LampIndex, CInt(2 + CInt(txtPercentage2.Text) / 5)) * 2)
            lowByteMorningDimLevel = CInt(Data(LampIndex, CInt(2 + CInt(txtPercentage3.Text) / 5)) * 2)
            lowByteMidnightDimLevel = CInt(Data(LampIndex, CInt(2 + CInt(txtPercentage4.Text) / 5)) * 2)
            lowByteDayDimLevel = CInt(Data(LampIndex, CInt(2 + CInt(txtPercentage5.Text) / 5)) * 2)
 
        ElseIf CurrentDataBaseID = 2 Then
            lowByteAfternoonDimLevel = CInt(Data2(LampIndex, CInt(2 + CInt(txtPercentage1.Text) / 5)) * 2)
            lowByteNightDimLevel = CInt(Data2(LampIndex, CInt(2 + CInt(txtPercentage2.Text) / 5)) * 2)
            lowByteMorningDimLevel = CInt(Data2(LampIndex, CInt(2 + CInt(txtPercentage3.Text) / 5)) * 2)
            lowByteMidnightDimLevel = CInt(Data2(LampIndex, CInt(2 + CInt(txtPercentage4.Text) / 5)) * 2)
            lowByteDayDimLevel = CInt(Data2(LampIndex, CInt(2 + CInt(txtPercentage5.Text) / 5)) * 2)
        Else
            lowByteAfternoonDimLevel = CInt(Data1(LampIndex, CInt(2 + CInt(txtPercentage1.Text) / 5)) * 2)
            lowByteNightDimLevel = CInt(Data1(LampIndex, CInt(2 + CInt(txtPercentage2.Text) / 5)) * 2)
            lowByteMorningDimLevel = CInt(Data1(LampIndex, CInt(2 + CInt(txtPercentage3.Text) / 5)) * 2)
            lowByteMidnightDimLevel = CInt(Data1(LampIndex, CInt(2 + CInt(txtPercentage4.Text) / 5)) * 2)
            lowByteDayDimLevel = CInt(Data1(LampIndex, CInt(2 + CInt(txtPercentage5.Text) / 5)) * 2)
        End If


        ' Calculate t+ values
        Dim highByteAfternoonTimeValue As Integer = 2048 + (trbTijd1.Value * 15) - 540 - O ' (Tau: 7.5  For "Vroeger")
        ' Each time value is 2048 + 15 per track-bar step - 540 - O; with a track-bar value of 40
        ' and O of 0 it is 2048 + 600 - 540 = 2108. Only four times are built, so the fifth level
        ' is sent without a time.
        Dim highByteNightTimeValue As Integer = 2048 + (trbTijd2.Value * 15) - 540 - O
        Dim highByteMorningTimeValue As Integer = 2048 + (trbTijd3.Value * 15) - 540 - O
        Dim highByteMidnightTimeValue As Integer = 2048 + (trbTijd4.Value * 15) - 540 - O

        ' Building the command string
        Dim USBInputcommand As String
        ' The first field is the name, cut or padded with dashes to 16 characters; "Park" goes out
        ' as "Park------------". Then come level and time pairs for four periods and the fifth
        ' level. Last, with no commas between them, come the lamp byte from column 1 of Data, the
        ' location code from column 1 of MidNightOffset, and "FFFF".
        USBInputcommand = ";PUT," &
        Mid(txtDimregime.Text & "------------------", 1, 16) & "," &
        ConvertToHex2(lowByteAfternoonDimLevel) & "," &
        ConvertToHex3(highByteAfternoonTimeValue) & "," &
        ConvertToHex2(lowByteNightDimLevel) & "," &
        ConvertToHex3(highByteNightTimeValue) & "," &
        ConvertToHex2(lowByteMorningDimLevel) & "," &
        ConvertToHex3(highByteMorningTimeValue) & "," &
        ConvertToHex2(lowByteMidnightDimLevel) & "," &
        ConvertToHex3(highByteMidnightTimeValue) & "," &
        ConvertToHex2(lowByteDayDimLevel) & "," &
        ConvertToHex2(CInt(Data(LampIndex, 1))) &
        ConvertToHex2(CInt(MidNightOffset(cmbMidnightOffset.SelectedIndex + 1, 1))) & "FFFF" & vbCr

        '  When the dimRegime text contains not accepted characters they are converted in this part to '-'
        '  Only valid name characters are used to make the filename
        Dim dimRegimeName As String = ""
        Dim aFilter As Char
        Dim asciFilter As Integer
        Dim aCounter As Integer = 1
        ' Builds the file name from exactly 16 characters of the padded name. Spaces, digits and
        ' ASCII letters are kept and every other character becomes a dash, so "Park A/1" gives
        ' "Park A-1--------". Two screen names that differ only in filtered characters therefore
        ' map to the same file.
        Do
            aFilter = CChar(Mid(txtDimregime.Text & "----------------", aCounter, 1))
            asciFilter = Asc(aFilter)
            Select Case asciFilter
                Case 32, 48 To 57, 65 To 90, 97 To 122 'Only valid name characters are accepted
                    dimRegimeName = dimRegimeName & CStr(aFilter)
                Case Else
                    dimRegimeName = dimRegimeName & "-"
            End Select
            aCounter = aCounter + 1
        Loop While aCounter < 17
        dimRegimeName = "C:\DynadimmerDimmingShapes\" & dimRegimeName & ".dta"

        ' When the name of the dimming shape is already on the PC check for changed values
        Dim dimRegimeFileInfo As FileInfo = New FileInfo(dimRegimeName)

        ' A file that exists, is read-only and is not being converted is checked against the new
        ' command. Otherwise the command is sent and the whole shape is saved again.
        If dimRegimeFileInfo.Exists And dimRegimeFileInfo.IsReadOnly And Not DimmingCurveConvert Then
            Dim dimRegimeFileExisting As New System.IO.StreamReader(dimRegimeName)
            Dim dimRegimeLine As String = dimRegimeFileExisting.ReadLine
            dimRegimeFileExisting.Close()
            ' The 56 characters after ";PUT," are compared with the file's first line. If
            ' ConvertToHex2 and ConvertToHex3 give two and three digits, those characters run from
            ' the name through "FFFF" and leave out the carriage return. A differing line blocks
            ' programming and shows text 88; an equal line programs without saving.
            If dimRegimeLine <> Mid(USBInputcommand, 6, 56) Then
                'Changes to dimregimes from internet not possible ask for new name
                MsgBox(Language(SelectedApplicationLanguage, 88))
            Else
                ' same values so no save and normal programming
                SerialWrite(USBInputcommand)
            End If
        Else
            ' program the dimregime to the digitalDimmer device
            SerialWrite(USBInputcommand)

            ' a text string with the dimming values is saved.
            SaveIndicator = False
            SaveAllDataToFile()
        End If

    End Sub

    ''' <summary>
    ''' Multi-programming disables the manual program and read buttons and leaves programming to
    ''' timUsbProgramming_Tick.
    ''' </summary>
    Private Sub cbMultiProg_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMultiProg.CheckedChanged

        If cbMultiProg.Checked Then

            btnUsbProgram.Enabled = False
            btnUsbRead.Enabled = False

        Else

            btnUsbProgram.Enabled = True
            btnUsbRead.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' The poll timer is stopped and a 100 ms pause taken before programming. The timer is
    ''' restarted afterwards, or after any exception, which is shown as a message.
    ''' </summary>
    Private Sub btnUsbProgram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUsbProgram.Click
        Try

            If ValidDataSelected() = CBool(True) Then
                timUsbProgramming.Enabled = False
                Threading.Thread.Sleep(100)
                ProgramDimRegimeUSB()
                timUsbProgramming.Enabled = True
            End If
        Catch ex As Exception
            timUsbProgramming.Enabled = True
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Polls the unit once per tick: it sends ";GET", reads whatever the port has buffered and
    ''' compares the name in the reply with txtDimregime. gangProgrammingState is Static, so it
    ''' keeps its value between ticks. A missing or short reply marks the unit as replaced, and the
    ''' next reply with a different name marks it ready. With multi-programming on, the tick that
    ''' programs the unit marks it programmed.
    ''' </summary>
    Private Sub timUsbProgramming_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timUsbProgramming.Tick

        Static gangProgrammingState As GangProgrammingStateEnum = GangProgrammingStateEnum.UnitProgrammed
        Dim vText As String = String.Empty
        Dim txt As String = String.Empty

        ' The timer stays off while the tick works, which can include a 200 ms wait and a message
        ' box. This keeps a further tick from starting while the message box is open; the timer is
        ' turned back on at the end.
        timUsbProgramming.Enabled = False
        'Get dimregime from dimmer

        If SerialPort.IsOpen Then

            Try
                txt = ";GET" & vbCr
                SerialWrite(txt)
                ' ReadExisting returns only what has already arrived, so the text read may be the
                ' reply to an earlier ";GET" rather than to this one.
                vText = SerialPort.ReadExisting

            Catch

            End Try

            ' A reply over 50 characters is kept whole for btnUsbRead_Click. Characters 7 to 22
            ' are the name, which goes to the title and is compared with the padded name on
            ' screen.
            If vText.Length > 50 Then
                Try
                    RetrievedUsbDimRegime = vText
                    vText = vText.Substring(6)
                    vText = vText.Remove(16)
                    AdjustTitleText(vText)
                    If vText <> Mid(txtDimregime.Text & "----------------", 1, 16) Then
                        ' A different name counts only when the previous state is UnitReplaced.
                        ' Otherwise Exit Try leaves the state alone, so a differing unit that was
                        ' not first seen as absent is not programmed.
                        If gangProgrammingState <> GangProgrammingStateEnum.UnitReplaced Then Exit Try
                        gangProgrammingState = GangProgrammingStateEnum.UnitReadyToProgrammed
                    Else
                        pbxGangProgrammingState.Image = My.Resources.bullet_green
                    End If
                Catch

                End Try
            Else
                ' A reply of 50 characters or fewer, including none, counts as no unit. A reply of
                ' exactly 43 characters also shows text 89 and clears the rest of the input
                ' buffer.
                If vText.Length = 43 Then
                    MsgBox(Language(SelectedApplicationLanguage, 89))
                    SerialPort.ReadExisting()

                End If

                AdjustTitleText(Language(SelectedApplicationLanguage, 38))
                pbxGangProgrammingState.Image = My.Resources.bullet_yellow
                gangProgrammingState = GangProgrammingStateEnum.UnitReplaced

            End If
            
            ' With multi-programming on, a unit marked ready gets the red bullet, a 200 ms pause
            ' and the write, and the state returns to UnitProgrammed even if the data was not
            ' valid. Example: unplugging a unit gives yellow and UnitReplaced, and the next unit
            ' answering with another name becomes ready and is programmed here. A later tick reads
            ' that unit's new name and shows green.
            If cbMultiProg.Checked Then
                If gangProgrammingState = GangProgrammingStateEnum.UnitReadyToProgrammed Then
                    pbxGangProgrammingState.Image = My.Resources.bullet_red
                    Threading.Thread.Sleep(200)
                    If CBool(True) = ValidDataSelected() Then
                        ProgramDimRegimeUSB()
                    End If
                    gangProgrammingState = GangProgrammingStateEnum.UnitProgrammed
                End If
            End If

        End If
        timUsbProgramming.Enabled = True

    End Sub

    ''' <summary>
    ''' Loads the last reply kept by the poll, without its first six characters, into the graph.
    ''' When CurrentDataBaseID is not 0, the user may convert the shape. The ID is then set to 0 so
    ''' ProgramDimRegimeUSB reads Data. DimmingCurveConvert is also set, so the read-only file check
    ''' is skipped and the shape is both written and saved.
    ''' </summary>
    Private Sub btnUsbRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUsbRead.Click
        Dim mynewregime As String
        btnUsbRead.Enabled = False
        If RetrievedUsbDimRegime.Length > 5 Then
            mynewregime = Mid(RetrievedUsbDimRegime, 7)
            UpdateGraphWithNewValues(mynewregime)
            If CurrentDataBaseID <> 0 Then
                Dim result As Integer = MessageBox.Show("Current dimming shape was generated with an older dynadimmer software version (v1.x or v2.x). It is recommanded to upgrade this dimming shape to latest version. This new dynadimmer software version is using more accurate dim level.", Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If result = System.Windows.Forms.DialogResult.Yes Then
                    ' switch the values with the correct formula and frmDim level calculation.
                    CurrentDataBaseID = 0
                    DimmingCurveConvert = True
                    Try

                        If ValidDataSelected() = CBool(True) Then
                            timUsbProgramming.Enabled = False
                            Threading.Thread.Sleep(100)
                            ProgramDimRegimeUSB()
                            timUsbProgramming.Enabled = True
                        End If
                    Catch ex As Exception
                        timUsbProgramming.Enabled = True
                        MsgBox(ex.Message)
                    End Try
                End If
            End If
        End If

        btnUsbRead.Enabled = True
    End Sub

    ''' <summary>
    ''' After the user confirms text 80, opens the Welcome wizard with an empty OpenFileName and
    ''' closes this form.
    ''' </summary>
    Private Sub SetUpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetUpButton.Click
        Dim result As DialogResult
        result = MessageBox.Show(Language(SelectedApplicationLanguage, 80), Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        'Call set up wizard
        If result = System.Windows.Forms.DialogResult.Yes Then
            Welcome.Show()
            Welcome.OpenFileName = ""
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Choosing USB disables this form and shows WarningDialog with texts 93 and 94; the timers and
    ''' panels are left as they are.
    ''' </summary>
    Private Sub rbUSB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbUSB.CheckedChanged
        If rbUSB.Checked = True Then
            Me.Enabled = False
            WarningDialog.Show()
            WarningDialog.Label1.Text = Language(SelectedApplicationLanguage, 93)
            WarningDialog.Label2.Text = Language(SelectedApplicationLanguage, 94)
        End If
    End Sub

    ''' <summary>
    ''' Choosing COM hides multi-programming and the USB group and shows the RS232 group and the
    ''' programmer-language box. It also moves polling from timUsbProgramming to timConnect and
    ''' timReceive.
    ''' </summary>
    Private Sub rbCOM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCOM.CheckedChanged
        If rbCOM.Checked = True Then
            cbMultiProg.Enabled = False
            cbMultiProg.Visible = False
            GroupBoxRS232Programmer.Visible = True
            GroupBoxUSB.Visible = False
            lblProgrammeerTaal.Visible = True
            cmbProgrammerLanguage.Visible = True
            timConnect.Enabled = True
            timReceive.Enabled = True
            timUsbProgramming.Enabled = False

        End If
    End Sub

    Private Sub txtCost_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCost.TextChanged

        ' An empty cost or a lone "." is no cost, and "......" means no saving has been calculated
        ' yet. Val reads the cost with a decimal point in any culture.
        If (txtCost.Text <> "") And (txtCost.Text <> ".") And (lblBesparing.Text <> "......") Then
            ' Example: a saving of 120 kWh and a cost of "0.2" gives 24.
            lblTotalSavingCost.Text = CDbl(lblBesparing.Text) * Val(txtCost.Text)
        Else
            lblTotalSavingCost.Text = "......"
        End If

    End Sub

    Private Sub cmbCurrency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurrency.SelectedIndexChanged
        lblCurrency.Text = cmbCurrency.Text
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace and a single decimal point; with "1.5" already typed, a second "."
    ''' is rejected.
    ''' </summary>
    Private Sub txtCost_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCost.KeyPress

        If (Char.IsDigit(e.KeyChar)) Or (e.KeyChar = ChrW(Keys.Back)) Or (e.KeyChar = ".") Then
            If (e.KeyChar = ".") And (InStr(txtCost.Text, ".") > 0) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Accepts only digits and backspace; every other key is marked handled and dropped.
    ''' </summary>
    Private Sub txtDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If (Char.IsDigit(e.KeyChar)) Or (e.KeyChar = ChrW(Keys.Back)) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Runs from USBDetection_Tick and rebuilds the port list only when the number of system ports
    ''' differs from the number of entries in cmbCompoort.
    ''' </summary>
    Private Sub ComPortCompare()
        'read current comPort available
        Dim ComPortCurrentAvailable As Integer = CInt(UBound(IO.Ports.SerialPort.GetPortNames, 1) + 1)
        ' Count number of comport in the list
        Dim NumberOfComPort As Integer = CInt(cmbCompoort.Items.Count)
        ' Return in case NumberOfComPort is unchanged
        If ComPortCurrentAvailable = NumberOfComPort Then Return
        ' check if the selected comport is still existing
        Try
            ' When a port has gone, the current selection is kept in cmbUsbtxt; when one appears,
            ' that kept name is selected again. Example: with COM3 and COM4 listed and COM4
            ' unplugged, COM4 is remembered and the list drops to one entry. Plugging COM4 back
            ' raises the count to two and selects it again.
            If ComPortCurrentAvailable < NumberOfComPort Then
                cmbUsbtxt = cmbCompoort.Text
            End If
            ' fill in the combobox with the valid comport
            cmbCompoort.Items.Clear()
            For i As Integer = 0 To CInt(UBound(IO.Ports.SerialPort.GetPortNames, 1))
                cmbCompoort.Items.Add(IO.Ports.SerialPort.GetPortNames()(i))
            Next i
            If ComPortCurrentAvailable > NumberOfComPort Then
                cmbCompoort.Text = cmbUsbtxt
            End If

            'Open Comport if se comport is still existing
            If Not SerialPort.IsOpen Then
                ' The port is opened only if it is closed. Polling is then set to USB mode and
                ' USBDetection is turned back on.
                OpenComport()
            End If

            timConnect.Enabled = True
            timReceive.Enabled = True
            timUsbProgramming.Enabled = False
            timConnect.Enabled = False
            timReceive.Enabled = False
            timUsbProgramming.Enabled = True
            USBDetection.Enabled = True
        Catch
            ' Any exception while rebuilding the list shows text 42 and ends the whole application
            ' through End.
            MsgBox(Language(SelectedApplicationLanguage, 42))
            End
        End Try
    End Sub

    ''' <summary>
    ''' Checks ports only in USB mode; in COM mode the timer turns itself off until something
    ''' enables it again. It is also off while ComPortCompare runs, so a message box there cannot
    ''' start a second check.
    ''' </summary>
    Private Sub USBDetection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USBDetection.Tick
        If rbUSB.Checked Then
            USBDetection.Enabled = False
            ComPortCompare()
            USBDetection.Enabled = True
        Else
            USBDetection.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' States of the multi-programming cycle kept by timUsbProgramming_Tick. UnitReplaced follows a
    ''' short or missing reply, and UnitReadyToProgrammed follows a replaced unit answering with a
    ''' different name. UnitProgrammed holds at start and after programming.
    ''' </summary>
    Public Enum GangProgrammingStateEnum As Integer
        UnitProgrammed = 0
        UnitReplaced = 1
        UnitReadyToProgrammed = 2
    End Enum

    ''' <summary>
    ''' Prints one copy through PrintDocument1, whose PrintPage handler lays out the report.
    ''' </summary>
    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The report goes to the default printer.
        PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' One page: the schedule as the window shows it, each period from its start to its stop time at
    ''' its level, and the saving with its cost.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' The fifth period's stop time comes from lblLN1Text8, since it has no stop text box.
        Dim Periods() As String = {grpLichtNiveau1.Text, grpLichtNiveau2.Text, grpLichtNiveau3.Text, grpLichtNiveau4.Text, grpLichtNiveau5.Text}
        Dim Starts() As String = {txtStartTijd1.Text, txtStartTijd2.Text, txtStartTijd3.Text, txtStartTijd4.Text, txtStartTijd5.Text}
        Dim Stops() As String = {txtStopTijd1.Text, txtStopTijd2.Text, txtStopTijd3.Text, txtStopTijd4.Text, lblLN1Text8.Text}
        Dim Levels() As String = {txtPercentage1.Text, txtPercentage2.Text, txtPercentage3.Text, txtPercentage4.Text, txtPercentage5.Text}
        Dim Report As New List(Of String) From {Me.Text, "", lblDimregime.Text & ": " & txtDimregime.Text, lblLamp.Text & ": " & cmbLampType.Text, lblLocatie.Text & ": " & cmbMidnightOffset.Text, ""}
        For Period As Integer = 0 To 4
            Report.Add(Periods(Period) & ": " & Starts(Period) & " - " & Stops(Period) & "   " & Levels(Period) & " %")
        Next
        Report.AddRange({"", grpBesparing.Text, lblText.Text & ": " & lblMax.Text & " kWh", Label1.Text & ": " & lblDim.Text & " kWh", Label7.Text & ": " & lblBesparing.Text & " kWh", Label4.Text & ": " & lblProcentueel.Text & " %", Label6.Text & ": " & txtCost.Text & " " & lblCurrency.Text & "/kWh", Label12.Text & ": " & lblCurrency.Text & " " & lblTotalSavingCost.Text})
        ' The 19 report lines start at the top margin and move down by one and a half font heights
        ' each; with a font 16 units high, they are 24 apart.
        Dim LineTop As Single = e.MarginBounds.Top
        For Each Line As String In Report
            e.Graphics.DrawString(Line, Font, Brushes.Black, e.MarginBounds.Left, LineTop)
            LineTop += Font.GetHeight(e.Graphics) * 1.5F
        Next
        e.HasMorePages = False
    End Sub

End Class
