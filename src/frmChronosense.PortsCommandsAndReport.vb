Imports System.IO
Imports System.IO.Ports
Imports System.Threading.Thread

Partial Public Class frmChronosense
    Inherits System.Windows.Forms.Form

    ' Flag used to advice the group programming function upon the following state of the hand held dimmer
    Public Enum GangProgrammingStateEnum
        UnitProgrammed
        UnitReplaced
        UnitReadyToProgrammed
    End Enum

    'Common

    Private Sub btnUsbRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsbRead.Click
        If DeviceAvailable = True Then  'Only when there is a device connected the commands will be sent
            btnUsbRead.Enabled = False 'to prevent multiple click before completion

            'Decyper the retrieved regime command in the hand held dimmer and add it in the grid view
            If RetrievedUsbDimRegime.Length > 5 Then
                'Remove the firmware message at the start of the retrieved byte stream
                Dim txt As String = Mid$(RetrievedUsbDimRegime, 7)
                'Load the regime into the grid and adjust the graphical representation to the retrieved values
                UpdateGraphWithNewValues(txt)
            End If
            btnUsbRead.Enabled = True
        Else
            MsgBox(Language(SelectedApplicationLanguage, 31))
        End If
    End Sub

    Private Sub SetUpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetUpButton.Click
        If MessageBox.Show(Language(SelectedApplicationLanguage, 80), Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Welcome.Show()
            Welcome.OpenFileName = "" 'reset the program back to start page
            ' Closing this form raises FormClosed, which closes the serial port before the welcome
            ' page takes over.
            Me.Close()
        End If
    End Sub

    Private Sub txtCost_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCost.TextChanged
        ' "......" is the placeholder for no value, and so is a lone ".". Val reads the cost with
        ' a decimal point in any culture. Example: savings 120 times cost 0.25 shows 30.
        If txtCost.Text <> "" And txtCost.Text <> "." And lblBesparing.Text <> "......" Then
            lblTotalSavingCost.Text = CDbl(lblBesparing.Text) * Val(txtCost.Text)
        Else
            lblTotalSavingCost.Text = "......"
        End If
    End Sub

    Private Sub cmbCurrency_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurrency.SelectedIndexChanged
        lblCurrency.Text = cmbCurrency.Text
    End Sub

    Private Sub txtCost_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCost.KeyPress
        'Only accept digits, backspace and a single decimal point in the cost box
        If (Char.IsDigit(e.KeyChar)) Or (e.KeyChar = Chr(8)) Or e.KeyChar = "." Then
            ' A second decimal point is rejected. This check applies to keystrokes only.
            If (e.KeyChar = ".") And (InStr(txtCost.Text, ".") > 0) Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtDays_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Only accept digits and backspace
        If (Char.IsDigit(e.KeyChar)) Or (e.KeyChar = Chr(8)) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub ComPortCompare()
        'Compare the amount of available comports with the amount in the local combobox
        Dim nAvailablePorts As Integer = UBound(System.IO.Ports.SerialPort.GetPortNames()) + 1
        Dim nListedPorts As Integer = cmbCompoort.Items.Count

        'Check if the amount has changed
        If (nAvailablePorts <> nListedPorts) Then

            'Updated the local combobox
            Try
                ' Only a change in the number of ports triggers a refresh. When a port disappears,
                ' the current selection is remembered so it can be restored when a port reappears.
                If nAvailablePorts < nListedPorts Then
                    'Store the name of the port for subsequent opening of that very comport
                    cmbUsbtxt = cmbCompoort.Text
                End If

                'empty the comports list so that there are no duplicate ports if the user unplugs or replugs the device
                cmbCompoort.Items.Clear()
                'Fill the pulldown list
                For dummy As Integer = 0 To UBound(System.IO.Ports.SerialPort.GetPortNames())
                    cmbCompoort.Items.Add(System.IO.Ports.SerialPort.GetPortNames()(dummy))
                Next

                'Reselect the stored com port when a port has been added
                If nAvailablePorts > nListedPorts Then
                    cmbCompoort.Text = cmbUsbtxt
                End If

                If Not SerialPort.IsOpen Then OpenComport()
            Catch
                ' A failure while refreshing the port list ends the application.
                MsgBox(Language(SelectedApplicationLanguage, 42))
                End
            End Try
        End If
    End Sub

    Public Sub OpenComport()
        'Open the comport which is made available by the usb cable
        Try
            SerialPort.BaudRate = 9600
            SerialPort.DataBits = 8
            SerialPort.Parity = IO.Ports.Parity.None
            ' The port name comes from the saved settings, not from the combo box selection.
            SerialPort.PortName = My.Settings.SelectedApplicationComport
            SerialPort.Open()
            ' A 1 ms read timeout is set once the port is open. Replies are read with ReadExisting
            ' after a delay, not with blocking reads.
            SerialPort.ReadTimeout = 1
        Catch
            MsgBox(Language(SelectedApplicationLanguage, 34) & " " & My.Settings.SelectedApplicationComport)
            Exit Sub
        End Try
    End Sub

    Public Sub CloseComport()
        'Close the comport which is made available by the usb cable
        Try
            SerialPort.Close()
        Catch
            MsgBox(Language(SelectedApplicationLanguage, 35) & My.Settings.SelectedApplicationComport)
            Exit Sub
        End Try
    End Sub

    Private Sub frmChronosense_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseComport()
    End Sub

    Private Sub USBDetection_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles USBDetection.Tick
        ' The timer is stopped during the check so that a tick raised while a message box is open
        ' does not run the comparison again.
        USBDetection.Enabled = False
        'Compare the current amount of available comports with
        'the ones in the local combobox
        ComPortCompare()
        USBDetection.Enabled = True
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            'When no change is selected then disable group light level 1 en 2 and besparing and set everything to zero
            trbTijd1.Value = 0
            trbTijd2.Value = 0
            'disable panel 1 for light level 1 and disable panel 2 for light level 2
            grpLichtNiveau1.Enabled = False
            grpLichtNiveau2.Enabled = False
            grpBesparing.Enabled = False
            Calculate_Besparing()
            AdjustGrafiek()
        Else
            grpLichtNiveau1.Enabled = True
            grpLichtNiveau2.Enabled = True
            grpBesparing.Enabled = True
        End If
    End Sub

    Private Sub LocationCountAdjust()
        'The first location is the one of the first midnight offset entry
        LocationCount(1, 1) = MidNightOffset(1, 5)
        Dim row_pos As Integer = 1
        Dim col_pos As Integer = 1
        For x = 1 To UBound(MidNightOffset)
            'Until the end of the midnight offset list  (empty location name)
            If MidNightOffset(x + 1, 5) = "" Then
                LocationCount(col_pos, 2) = row_pos
                Exit For
            Else
                'As long as there is a different name for a location add it to the list
                If MidNightOffset(x + 1, 5) <> LocationCount(col_pos, 1) Then
                    LocationCount(col_pos, 2) = row_pos
                    LocationCount(col_pos + 1, 1) = MidNightOffset(x + 1, 5)
                    row_pos = 1
                    col_pos = col_pos + 1
                Else
                    row_pos = row_pos + 1
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns a 1-based index over all offsets into a country and a position within it. Example:
    ''' counts 2 and 3 with index 4 select the second country and its second offset. The country
    ''' list must be in the same order as LocationCount.
    ''' </summary>
    Private Sub MidnightOffsetIndexCount(ByVal OffsetIndex As Integer)
        Dim cnt As Integer
        For cnt = 1 To cmbCountryList.Items.Count
            If Not (LocationCount(cnt, 2) < OffsetIndex) Then
                Exit For
            Else
                OffsetIndex = OffsetIndex - LocationCount(cnt, 2)
            End If
        Next
        ' Setting the country first fires its SelectedIndexChanged, which refills the offset list
        ' and picks a default. The offset selection is set afterwards so it overrides that
        ' default.
        cmbCountryList.SelectedIndex = cnt - 1
        cmbMidnightOffset.SelectedIndex = OffsetIndex - 1
    End Sub

    Private Sub cmbCountryList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCountryList.SelectedIndexChanged
        'Adjust the midnight offset list after selecting a different country from which list
        'empty the combo box for a new addition of values
        cmbMidnightOffset.Items.Clear()
        'Fill the time list with midnight offsets of the selected country
        For dummy2 As Integer = 1 To UBound(MidNightOffset)
            'Check for the end of the list for locations
            If MidNightOffset(dummy2, 5) = "" Then
                Exit For
            Else
                'Check for the required country
                If MidNightOffset(dummy2, 5) = cmbCountryList.Text Then
                    cmbMidnightOffset.Items.Add(MidNightOffset(dummy2, 2))
                End If
            End If
        Next
        ' This requires the United States to have at least five offset entries.
        If cmbCountryList.Text = "United States" Then
            cmbMidnightOffset.SelectedIndex = 4
        Else
            cmbMidnightOffset.SelectedIndex = 0
        End If
    End Sub

    Private Sub RadioButton4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.CheckedChanged
        If RadioButton4.Checked = True Then
            'Disable all controls on the dimmer tab access
            Me.Enabled = False
            WarningDialog.Show()
            WarningDialog.Label1.Text = Language(SelectedApplicationLanguage, 18)
            WarningDialog.Label2.Text = Language(SelectedApplicationLanguage, 19)
        End If
    End Sub

    Private Sub btSendCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSendCommand.Click
        Dim tmp As String = ""
        Dim tmptxt As String
        Dim tmptxt2 As String = ""
        Dim tmptxt3 As String = ""

        Select Case cmbSpecialCmd.Text
            Case "VER"
                tmptxt3 = "Firmware Version:"
            Case "DAT"
                tmptxt3 = "Firmware compilation date:"
            Case "UID"
                tmptxt3 = "Microcontroller ID:"
            Case "TEM"
                tmptxt3 = "Maximum registered temperature:"
            ' Any text other than the four known commands gets this label, but only the exact text
            ' "ATE MODE" triggers the extra GET below.
            Case Else
                tmptxt3 = "Set factory test mode"
        End Select

        If SerialPort.IsOpen Then    'only if there is an active connection
            Try
                'Build the command from the selected special command
                tmptxt2 = ";" + cmbSpecialCmd.Text + Chr(13)
                SerialWrite(tmptxt2)
                rtbCmdMonitor.AppendText("=> " & tmptxt3 & vbCrLf)

                'In case of a command send which does not request regime data from the controller,
                'there is no feedback regarding this commands execution save for waiting for a texout from the
                'microprocessor program. In case of a result such as from a version, date or temperature request,
                'the feedback is the result of the command sent. By applying a small delay, the terminal timeout interval can
                'safely set to zero.
                Sleep(150)
                ' ReadExisting returns only what is already buffered and does not wait, so the 150
                ' ms sleep is what gives the device time to answer.
                tmp = SerialPort.ReadExisting()

                ' In factory test mode a GET follows, and its reply replaces the first one. Only
                ' the GET reply is parsed below.
                If cmbSpecialCmd.Text = "ATE MODE" Then '; Set factory test mode
                    'Read the revious set and dimmget
                    tmptxt2 = ";GET" + Chr(13)
                    SerialWrite(tmptxt2)
                    Sleep(150)
                    tmp = SerialPort.ReadExisting
                End If
            Catch
            End Try

            'Decyper the retrieved regime command in the hand held dimmer
            If tmp.Length > 5 Then
                Try
                    RetrievedUsbDimRegime = tmp
                    tmptxt2 = Mid$(RetrievedUsbDimRegime, 7)    'Remove the firmware message at the start of the retrieved byte stream

                    If cmbSpecialCmd.Text = "VER" Then    'Set firmware version Ver#.##Mar 18 2013
                        ' Mid$ past the end of the string returns a shorter or empty string rather
                        ' than failing, so a truncated reply shows blank fields.
                        tmptxt = Mid$(tmptxt2, 1, 10)
                        rtbCmdMonitor.AppendText("Product ID: " + tmptxt + vbCrLf)
                        tmptxt = Mid$(tmptxt2, 13, 1)
                        rtbCmdMonitor.AppendText("Program memory version: " + tmptxt)
                        tmptxt = Mid$(tmptxt2, 14, 1)
                        rtbCmdMonitor.AppendText("." + tmptxt + vbCrLf)
                        tmptxt = Mid$(tmptxt2, 16, 1)
                        rtbCmdMonitor.AppendText("EEPROM memory version: " + tmptxt)
                        tmptxt = Mid$(tmptxt2, 17, 1)
                        rtbCmdMonitor.AppendText("." + tmptxt + vbCrLf)

                    ElseIf cmbSpecialCmd.Text = "DAT" Then    'Compilation date, e.g. Apr 25 2013
                        tmptxt = Mid$(tmptxt2, 1, 11)
                        rtbCmdMonitor.AppendText(tmptxt + vbCrLf)

                    ElseIf cmbSpecialCmd.Text = "UID" Then   '2 Bytes X-Coordinate + 2 Bytes Y-Coordinate + Wafer Number (2 digits) + Lot ID (14 characters)
                        ' Fixed positions in the reply: 1-4 X, 6-9 Y, 11-12 wafer, 14-27 lot.
                        ' Positions 5, 10 and 13 are skipped.
                        tmptxt = Mid$(tmptxt2, 1, 4)
                        rtbCmdMonitor.AppendText("X-Coordinate: " + tmptxt + vbCrLf)
                        tmptxt = Mid$(tmptxt2, 6, 4)
                        rtbCmdMonitor.AppendText("Y-Coordinate: " + tmptxt + vbCrLf)
                        tmptxt = Mid$(tmptxt2, 11, 2)
                        rtbCmdMonitor.AppendText("Wafer Number: " + tmptxt + vbCrLf)
                        tmptxt = Mid$(tmptxt2, 14, 14)
                        rtbCmdMonitor.AppendText("Lot Number: " + tmptxt + vbCrLf)

                    ElseIf cmbSpecialCmd.Text = "TEM" Then   '1 Byte maximum temperature (Nreported from the a-d reading)
                        ' The first two characters of the reply go through HexToInt, and the
                        ' result is passed on as the Integer reading.
                        tmptxt = HexToInt(Mid$(tmptxt2, 1, 2))
                        TemperatureCalculate(tmptxt)
                    Else
                        rtbCmdMonitor.AppendText("Done" + vbCrLf)
                    End If

                    rtbCmdMonitor.AppendText(vbCrLf)
                    rtbCmdMonitor.SelectionStart = rtbCmdMonitor.Text.Length
                    rtbCmdMonitor.Focus()
                Catch
                End Try
            Else
                rtbCmdMonitor.AppendText("No result received, operation failed." + vbCrLf + vbCrLf)
                rtbCmdMonitor.SelectionStart = rtbCmdMonitor.Text.Length
                rtbCmdMonitor.Focus()
            End If

        Else
            rtbCmdMonitor.AppendText(vbCrLf & "No USB cable detected. Operation terminated.")
        End If
    End Sub

    Private Sub cbSpecialCmd_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpecialCmd.CheckedChanged
        If cbSpecialCmd.Checked = True Then

            If cmbCompoort.Text = "" Then 'check if a port is available of connected to upload dimregime
                MsgBox(Language(SelectedApplicationLanguage, 51))
                ' Unchecking here raises this handler again, so the else branch runs and restores
                ' the graph panel and the programming buttons.
                cbSpecialCmd.Checked = False
            Else
                frmPassword.Show()
                frmPassword.warningmessage = Language(SelectedApplicationLanguage, 21)
                ' The form stays disabled while the password form is open. Nothing in this handler
                ' enables it again.
                Me.Enabled = False
            End If
        Else    'Switch form dimming regime to diagnose panel
            grpSpecialCmd.Visible = False
            grpGrafiek.Visible = True
            'Set up the usb detection timer
            timUsbProgramming.Enabled = True
            'To activate multi-programming after checking
            cbMultiProg.Enabled = True
            btnUsbProgram.Enabled = True
            btnUsbRead.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Converts a raw reading into degrees by linear interpolation in TemperatureTable, which needs
    ''' rows 0 to 23 with column 0 in ascending order and column 1 holding the matching
    ''' temperatures.
    ''' </summary>
    Private Sub TemperatureCalculate(ByVal Nreported As Integer)
        Dim Nindex As Integer = 0
        Dim Temperature As Double
        Dim Numberup As Integer
        Dim Numberdown As Integer
        Dim TempUp As Integer
        Dim TempDown As Integer
        Dim N As Integer

        'Check wether the register temperature is higher then the maximum temperature in the tabel
        Do While (Nreported > TemperatureTable(Nindex, 0))
            Nindex = Nindex + 1
            If Nindex > 23 Then Exit Do     'Prevent a endless loop
        Loop

        'Calculate the temperature and round this up or down to sigle degree
        If (Nindex <> 0 And Nindex < 24) Then
            Numberup = TemperatureTable(Nindex, 0)
            Numberdown = TemperatureTable(Nindex - 1, 0)
            TempUp = TemperatureTable(Nindex, 1)
            TempDown = TemperatureTable(Nindex - 1, 1)
            ' N is twice the distance below TempUp, rounded to a whole number, so the result comes
            ' in steps of half a degree. Example: up 200, down 100, reading 150, TempUp 30,
            ' TempDown 20 gives N = CInt(2*50*10/100) = 10 and a temperature of 30 - 5 = 25.
            N = CInt(2 * (Numberup - Nreported) * (TempUp - TempDown) / (Numberup - Numberdown))
            Temperature = TempUp - (N / 2)

        ElseIf Nindex = 0 Then
            Temperature = 0
        ElseIf Nindex > 23 Then
            Temperature = 115
            rtbCmdMonitor.AppendText("Wanning! >")
        End If
        rtbCmdMonitor.AppendText(CStr(Temperature) + "°C" + vbCrLf)

    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        ' The report goes to the default printer.
        PrintDocument1.Print()
    End Sub

    ''' <summary>
    ''' One page: the schedule as the window shows it, with its mode, each period from its start to
    ''' its stop time at its level, and the saving with its cost.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim Mode As String = ""
        For Each Choice As RadioButton In {RadioButton1, RadioButton2, RadioButton3}
            If Choice.Checked Then Mode = Choice.Text
        Next
        Dim Starts() As String = {txtStartTijd1.Text, txtStartTijd2.Text, txtStopTijd2.Text}
        Dim Stops() As String = {txtStopTijd1.Text, txtStopTijd2.Text, lblLN1Text8.Text}
        Dim Levels() As String = {txtPercentage1.Text, txtPercentage2.Text, txtPercentage3.Text}
        Dim Report As New List(Of String) From {Me.Text, "", lblDimregime.Text & ": " & txtDimregime.Text, lblLamp.Text & ": " & cmbLampType.Text, lblLocatie.Text & ": " & cmbCountryList.Text & ", " & cmbMidnightOffset.Text, GroupBox1.Text & ": " & Mode, ""}
        For Period As Integer = 0 To 2
            Report.Add(CStr(Period + 1) & ": " & Starts(Period) & " - " & Stops(Period) & "   " & Levels(Period) & " %")
        Next
        Report.AddRange({"", grpBesparing.Text, lblText.Text & ": " & lblMax.Text & " kWh", Label1.Text & ": " & lblDim.Text & " kWh", Label7.Text & ": " & lblBesparing.Text & " kWh", Label4.Text & ": " & lblProcentueel.Text & " %", Label6.Text & ": " & txtCost.Text & " " & lblCurrency.Text & "/kWh", Label12.Text & ": " & lblCurrency.Text & " " & lblTotalSavingCost.Text})
        Dim LineTop As Single = e.MarginBounds.Top
        For Each Line As String In Report
            e.Graphics.DrawString(Line, Font, Brushes.Black, e.MarginBounds.Left, LineTop)
            LineTop += Font.GetHeight(e.Graphics) * 1.5F
        Next
        e.HasMorePages = False
    End Sub

End Class
