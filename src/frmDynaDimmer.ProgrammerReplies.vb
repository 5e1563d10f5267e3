' Links the form to the dimmer programmer over a serial port and loads the dimming shape the
' programmer sends back. OpenComport starts a receive timer that gathers incoming text into
' msReceive and handles it one CR-terminated line at a time. timConnect_Tick opens a connect
' window, and an identification line arriving within about ten receive ticks marks the programmer
' as connected. A three-character OK reply drives a countdown in ProgrammerText that sends display
' texts one at a time. A 59-character line is decoded by UpdateGraphWithNewValues, which first
' calls CheckDimmingShapeData to pick the lamp table (recorded in CurrentDataBaseID) and then
' CalculateValue, which reads from that table.
Option Explicit On

Imports System
Imports System.Runtime.InteropServices.Marshal
Imports System.Threading



Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

    ' REDUNDANT AND DUPLICATE VARIABLES !!!!!

    ' ---------------------- GUI ---------------------------------------


    Private Sub UpdateGraphWithNewValues(ByVal ReceivedString As String)
        ' Here we will to the conversion from the string to the calculus.  
        ' Afterwards the GUI will be updated.

        Dim SStartHour As Integer
        Dim SLampType As Integer
        Dim SMinutes As Integer
        Dim SLoop As Integer
        Dim STimeStep As Integer


        ' The lamp type is the two hex characters at positions 49-50, and any value above 100
        ' falls back to type 1.
        SLampType = HexToInt(Mid(ReceivedString, 49, 2))
        If SLampType > 100 Then SLampType = 1

        ' Only rows 1 to 100 can match: no match leaves SLoop at 102, and a match in row 101 gives
        ' 101, so both fail the test below.
        For SLoop = 1 To 101    'Look if there is any lamptype in the database with the values from the programmer
            If Data(SLoop, 1) = SLampType Then Exit For
        Next

        If SLoop > 100 Then
            cmbLampType.Text = ""    'Lampe not found
        Else
            cmbLampType.Text = Data(SLoop, 2)
        End If

        ' The byte at positions 51-52 selects a row of MidNightOffset, and column 1 of that row
        ' minus 1 becomes the combo index.
        If HexToInt(Mid(ReceivedString, 51, 2)) <= 255 Then
            cmbMidnightOffset.SelectedIndex = MidNightOffset(HexToInt(Mid(ReceivedString, 51, 2)), 1) - 1
        Else                ' default = None
            cmbMidnightOffset.SelectedIndex = MidNightOffset(1, 1) - 1
        End If
        ' With DataStart 11 the check reads levels at 11 + k*7, which is positions 18, 25, 32, 39
        ' and 46, the same ones read below. It must run before CalculateValue because it sets
        ' CurrentDataBaseID, which chooses the table CalculateValue scans, and it raises
        ' LampTypeError when no table fits.
        CheckDimmingShapeData(SLampType, ReceivedString, 11)

        If LampTypeError = False Then

            ' <1> 0.5% = 1, 100% = 199
            trbNiveau1.Value = CalculateValue(SLampType, HexToInt(Mid(ReceivedString, 18, 2)) \ 2)
            ' Each level is two hex characters halved, then turned into a slider position by
            ' finding its column in the lamp's table row.
            trbNiveau2.Value = CalculateValue(SLampType, HexToInt(Mid(ReceivedString, 25, 2)) \ 2)
            trbNiveau3.Value = CalculateValue(SLampType, HexToInt(Mid(ReceivedString, 32, 2)) \ 2)
            trbNiveau4.Value = CalculateValue(SLampType, HexToInt(Mid(ReceivedString, 39, 2)) \ 2)
            trbNiveau5.Value = CalculateValue(SLampType, HexToInt(Mid(ReceivedString, 46, 2)) \ 2)

            ' 1:15 => 45 and 01:00 => 947

            ' tijd1 = ( < ) - 2048 ' time are needed in minutes : 1 minute = 1, 24 hours = 1440

            STimeStep = (HexToInt(Mid(ReceivedString, 21, 3)) - 2048 + O + 540) \ 15
            ' The step above takes three hex characters, subtracts 2048, adds O and 540 minutes,
            ' and divides by 15 to get quarter hours. For example, raw "800" (2048) with O = 0
            ' gives 540 \ 15 = 36, which the label code shows as 00:00. A step outside the
            ' slider's range is stored as 0, because assigning it to Value would throw.
            If STimeStep < trbTijd1.Minimum Or STimeStep > trbTijd1.Maximum Then
                trbTijd1.Value = 0
            Else
                trbTijd1.Value = STimeStep
            End If

            ' Segments 2 to 4 read their times at positions 28, 35 and 42. No time is read for the
            ' fifth level.
            STimeStep = (HexToInt(Mid(ReceivedString, 28, 3)) - 2048 + O + 540) \ 15
            If STimeStep < trbTijd2.Minimum Or STimeStep > trbTijd2.Maximum Then
                trbTijd2.Value = 0
            Else
                trbTijd2.Value = STimeStep
            End If

            STimeStep = (HexToInt(Mid(ReceivedString, 35, 3)) - 2048 + O + 540) \ 15
            If STimeStep < trbTijd3.Minimum Or STimeStep > trbTijd3.Maximum Then
                trbTijd3.Value = 0
            Else
                trbTijd3.Value = STimeStep
            End If

            STimeStep = (HexToInt(Mid(ReceivedString, 42, 3)) - 2048 + O + 540) \ 15
            If STimeStep < trbTijd4.Minimum Or STimeStep > trbTijd4.Maximum Then
                trbTijd4.Value = 0
            Else
                trbTijd4.Value = STimeStep
            End If

            txtDimregime.Text = Mid(ReceivedString, 1, 16)
            ' These run only after all nine sliders hold the values from the received string.
            Call AdjustTrackBars()

            Call AdjustGrafiek()

            ' values are not real slider values, this because for example when percentage box is 100% you want to see this value on the label.
            txtPercentage1.Text = trbNiveau1.Value * 5  ' 0.5 * 200 = 100
            ' The slider position times 5 gives the shown percentage, so 20 shows as 100 and 1 as
            ' 5.
            txtPercentage2.Text = trbNiveau2.Value * 5
            txtPercentage3.Text = trbNiveau3.Value * 5
            txtPercentage4.Text = trbNiveau4.Value * 5
            txtPercentage5.Text = trbNiveau5.Value * 5

            ' set the labels to the correct value
            ' tijd 1 = first step staying : 15 min = 1, minimum = 60 min = 4 ; maximum = 106 hours and 15 min = 427

            SStartHour = trbTijd1.Value \ 4 + 15
            ' Slider steps count quarter hours from 15:00, so 45 gives 45 \ 4 + 15 = 26, which
            ' wraps to 2, and (45 Mod 4) * 15 = 15 minutes, shown as "02:15".
            If SStartHour >= 24 Then SStartHour = SStartHour - 24

            SMinutes = (trbTijd1.Value Mod 4) * 15
            ' Region 2 uses a 12-hour clock: hour 0 becomes 12 AM and hours 13 to 23 lose 12 and
            ' get PM.
            If My.Settings.SelectedRegion = 2 Then
                If SStartHour = 0 Then
                    txtStopTijd1.Text = "12:" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                ElseIf SStartHour > 12 Then
                    txtStopTijd1.Text = (SStartHour - 12) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " PM"
                Else
                    txtStopTijd1.Text = SStartHour & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                End If
            Else
                txtStopTijd1.Text = Microsoft.VisualBasic.Right("0" & SStartHour, 2) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2)
            End If

            ' Each segment's stop time is copied as the next segment's start time.
            txtStartTijd2.Text = txtStopTijd1.Text

            ' Segments 2, 3 and 4 repeat the same conversion with their own sliders.
            SStartHour = trbTijd2.Value \ 4 + 15
            If SStartHour >= 24 Then SStartHour = SStartHour - 24

            SMinutes = (trbTijd2.Value Mod 4) * 15
            If My.Settings.SelectedRegion = 2 Then
                If SStartHour = 0 Then
                    txtStopTijd2.Text = "12:" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                ElseIf SStartHour > 12 Then
                    txtStopTijd2.Text = (SStartHour - 12) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " PM"
                Else
                    txtStopTijd2.Text = SStartHour & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                End If
            Else
                txtStopTijd2.Text = Microsoft.VisualBasic.Right("0" & SStartHour, 2) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2)
            End If

            txtStartTijd3.Text = txtStopTijd2.Text

            SStartHour = trbTijd3.Value \ 4 + 15
            If SStartHour >= 24 Then SStartHour = SStartHour - 24

            SMinutes = (trbTijd3.Value Mod 4) * 15
            If My.Settings.SelectedRegion = 2 Then
                If SStartHour = 0 Then
                    txtStopTijd3.Text = "12:" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                ElseIf SStartHour > 12 Then
                    txtStopTijd3.Text = (SStartHour - 12) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " PM"
                Else
                    txtStopTijd3.Text = SStartHour & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                End If
            Else
                txtStopTijd3.Text = Microsoft.VisualBasic.Right("0" & SStartHour, 2) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2)
            End If

            txtStartTijd4.Text = txtStopTijd3.Text

            SStartHour = trbTijd4.Value \ 4 + 15
            If SStartHour >= 24 Then SStartHour = SStartHour - 24

            SMinutes = (trbTijd4.Value Mod 4) * 15
            If My.Settings.SelectedRegion = 2 Then
                If SStartHour = 0 Then
                    txtStopTijd4.Text = "12:" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                ElseIf SStartHour > 12 Then
                    txtStopTijd4.Text = (SStartHour - 12) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " PM"
                Else
                    txtStopTijd4.Text = SStartHour & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2) & " AM"
                End If
            Else
                txtStopTijd4.Text = Microsoft.VisualBasic.Right("0" & SStartHour, 2) & ":" & Microsoft.VisualBasic.Right("0" & SMinutes, 2)
            End If

            txtStartTijd5.Text = txtStopTijd4.Text

            Call Calculate_Besparing()
        End If

        ' This is also reached when the lookup failed, in which case nothing on the form was
        ' updated. The flag is reset so the next read starts without the error, and the table of
        ' an earlier read is dropped, so that no upgrade is offered for this one.
        If LampTypeError = True Then
            MessageBox.Show(Language(SelectedApplicationLanguage, 82))
            LampTypeError = False
            CurrentDataBaseID = 0
        End If

    End Sub


    ''' <summary>
    ''' Polls the serial port on each tick, ends a connect window that has run too long, and handles
    ''' every complete line in the buffer.
    ''' </summary>
    Private Sub timReceive_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timReceive.Tick

        'Timer will execute every 500ms to receive data from programmer
        'To speed up the program you can do this in a thread.
        Dim msInput As Integer
        Dim ms As String
        ms = ""


        Try
            ' Any read exception is ignored and leaves ms empty, so the tick still works through
            ' lines already in the buffer.
            ms = SerialPort.ReadExisting()
        Catch         'niet doen zoiets, dan is opstarten trager
        End Try
        ' msReceive carries text across ticks, so a line split between two reads is completed on a
        ' later tick.
        If ms <> "" Then msReceive = msReceive + ms

        ' timConnect_Tick sets AllowedToConnect and clears ConnectCount, and each tick then adds
        ' one. The identification line must arrive before the count passes 10, or the window
        ' closes on the twelfth tick with the not-connected title.
        If AllowedToConnect = True Then

            If ConnectCount > 10 Then
                AdjustTitleText(Language(SelectedApplicationLanguage, 38))
                AllowedToConnect = False
                ProgrammerConnected = False
                ConnectCount = 0
            Else
                ConnectCount = ConnectCount + 1
            End If
        End If

        ' TIMER = 500ms !!! = Problemen bij veel data, neem liever 50ms

        ' Beenden der Empfangsschleife; Sonderfall: Empfangsschleife war bereits leer.

        '*** hier schau, dass er Daten enthaelt die mit \r oder ein \n aufhört.

        msInput = InStr(1, msReceive, vbCr)    'instr(start, a$, b$ compare method)
        ' Each pass takes one line up to and including its CR and removes it from the buffer. Text
        ' after the last CR stays there for a later tick.
        While msInput <> 0

            ms = Mid(msReceive, 1, msInput)
            DeleteChar(ms, vbCr)
            DeleteChar(ms, vbLf)

            msReceive = Mid(msReceive, msInput + 1, 9999)

            ' The identification line counts only inside a connect window, and it closes the
            ' window so the timeout branch above cannot fire later.
            If InStr(1, ms, "Dynadimmer flex programmer V0") <> 0 Then
                If AllowedToConnect = True Then  'If connected
                    AdjustTitleText(Language(SelectedApplicationLanguage, 39))
                    AllowedToConnect = False
                    ProgrammerConnected = True
                    ConnectCount = 0
                End If
            End If


            ' A three-character reply containing OK while ProgrammerText is nonzero acknowledges
            ' the last text sent. The counter drops by one and the text for the new value goes
            ' out, so texts are sent from the highest index down to 1, one per reply. The language
            ' entry is always 51 plus the counter, so counter 22 sends entry 73.
            If InStr(ms, "OK") And Not (ProgrammerText = 0) And Len(ms) = 3 Then    'Programmer 'OK' message with error

                ' Turning the timer off and on restarts its interval, which delays the next
                ' connect probe while texts are being exchanged.
                timConnect.Enabled = False   ' Text send to programmer -> no Dynadimmer not connected error send
                timConnect.Enabled = True

                ProgrammerText = ProgrammerText - 1

                Select Case ProgrammerText
                    Case 1
                        SerialPort.Write("TXT_BATM:" & Language(SelectedProgrammerlanguage, 52) & vbCr)
                    Case 2
                        SerialPort.Write("TXT_BATS:" & Language(SelectedProgrammerlanguage, 53) & vbCr)
                    Case 3
                        SerialPort.Write("TXT_BATL:" & Language(SelectedProgrammerlanguage, 54) & vbCr)
                    Case 4
                        SerialPort.Write("TXT_ST3:" & Language(SelectedProgrammerlanguage, 55) & vbCr)
                    Case 5
                        SerialPort.Write("TXT_ST4:" & Language(SelectedProgrammerlanguage, 56) & vbCr)
                    Case 6
                        SerialPort.Write("TXT_GANG:" & Language(SelectedProgrammerlanguage, 57) & vbCr)
                    Case 7
                        SerialPort.Write("TXT_GERR:" & Language(SelectedProgrammerlanguage, 58) & vbCr)
                    Case 8
                        SerialPort.Write("TXT_RFL1:" & Language(SelectedProgrammerlanguage, 59) & vbCr)
                    Case 9
                        SerialPort.Write("TXT_RFL2:" & Language(SelectedProgrammerlanguage, 60) & vbCr)
                    Case 10
                        SerialPort.Write("TXT_CON1:" & Language(SelectedProgrammerlanguage, 61) & vbCr)
                    Case 11
                        SerialPort.Write("TXT_PC1:" & Language(SelectedProgrammerlanguage, 62) & vbCr)
                    Case 12
                        SerialPort.Write("TXT_PC2:" & Language(SelectedProgrammerlanguage, 63) & vbCr)
                    Case 13
                        SerialPort.Write("TXT_PC3:" & Language(SelectedProgrammerlanguage, 64) & vbCr)
                    Case 14
                        SerialPort.Write("TXT_PC4:" & Language(SelectedProgrammerlanguage, 65) & vbCr)
                    Case 15
                        SerialPort.Write("TXT_CIT:" & Language(SelectedProgrammerlanguage, 66) & vbCr)
                    Case 16
                        SerialPort.Write("TXT_WRT:" & Language(SelectedProgrammerlanguage, 67) & vbCr)
                    Case 17
                        SerialPort.Write("TXT_ERR:" & Language(SelectedProgrammerlanguage, 68) & vbCr)
                    Case 18
                        SerialPort.Write("TXT_OK1:" & Language(SelectedProgrammerlanguage, 69) & vbCr)
                    Case 19
                        SerialPort.Write("TXT_SHD1:" & Language(SelectedProgrammerlanguage, 70) & vbCr)
                    Case 20
                        SerialPort.Write("TXT_SHD2:" & Language(SelectedProgrammerlanguage, 71) & vbCr)
                    Case 21
                        SerialPort.Write("TXT_CPY1:" & Language(SelectedProgrammerlanguage, 72) & vbCr)
                    Case 22
                        SerialPort.Write("TXT_CPY2:" & Language(SelectedProgrammerlanguage, 73) & vbCr)
                End Select

                ' timLanguageprogram is restarted while texts remain and stopped once the counter
                ' reaches 0.
                If ProgrammerText <> 0 Then
                    timLanguageprogram.Enabled = False
                    timLanguageprogram.Enabled = True
                Else
                    timLanguageprogram.Enabled = False
                End If
            End If


            ' A 59-character line is treated as a dimming-shape dump from the programmer.
            If Len(ms) = 59 Then
                ' New programmer string was received !!
                If ProgrammerUpToDate = True Then     ' After programming update to the same programmer so there is new data in programmer
                    If LastProgrammedProgrammerStr = ms Then
                        MsgBox(Language(SelectedApplicationLanguage, 27))  ' Our programmer dump is the same as our orginal dimming shape, you may modifying this dimming shape.
                        ' So the working dimming shape is changed to the old dimming shape and the USB file is up to date !!
                    Else
                        MsgBox(Language(SelectedApplicationLanguage, 28))
                    End If

                    LastProgrammedProgrammerStr = ""
                    ProgrammerUpToDate = False
                End If

                ' Dropping the first two characters aligns the string with the positions that
                ' UpdateGraphWithNewValues and CheckDimmingShapeData read.
                ms = Mid(ms, 3)
                txtDimregime.Text = Mid(ms, 1, 16)

                Call UpdateGraphWithNewValues(ms)

                ' CurrentDataBaseID is nonzero here only when the levels matched the Data2 or
                ' Data1 table, since a failed load resets it to 0. Answering Yes reprograms the
                ' same slot with the default table and DimmingCurveConvert set.
                If CurrentDataBaseID <> 0 AndAlso MessageBox.Show("Current dimming shape was generated with an older dynadimmer software version (v1.x or v2.x). It is recommanded to upgrade this dimming shape to latest version. This new dynadimmer software version is using more accurate dim level.", Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    CurrentDataBaseID = 0           ' The programmer used the default database to generate the dimming shape
                    DimmingCurveConvert = True
                    Call Programm(CurrentRetriveProgrammerSlot)

                End If
            End If


            msInput = InStr(1, msReceive, vbCr)    'instr(start, a$, b$ compare method)
        End While

        ' This runs on every tick, including ticks that brought no new line.
        Call Calculate_Besparing()
    End Sub

    ''' <summary>
    ''' Opens a connect window for timReceive_Tick and sends the probe line. The write may block for
    ''' up to 500 ms before timing out.
    ''' </summary>
    Private Sub timConnect_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timConnect.Tick

        ' For check if dynadimmer permit is correct
        Dim SSendString As String

        AllowedToConnect = True
        ConnectCount = 0
        SSendString = "$PROG,0.0" & vbCr
        SerialPort.WriteTimeout = 500  ' 500 ms max

        Call SerialWrite(SSendString)
    End Sub

    ''' <summary>
    ''' Finds a lamp table in which all five received levels appear and records which one in
    ''' CurrentDataBaseID. It relies on LampTypeError being False on entry, which
    ''' UpdateGraphWithNewValues restores after reporting an error.
    ''' </summary>
    Private Sub CheckDimmingShapeData(ByVal vLamptype As Integer, ByVal ReceivedString As String, ByVal DataStart As Integer)

        ' Check: lamp brand and model for all five moment
        Dim vChangedDataBase As Integer = 0
        Dim vCounter1 As Integer
        Dim vCounter2 As Integer
        Dim vCounter As Integer
        Dim vLamptypeValue As Integer

        ' If the lamp type is not found, the method stops at once and no other table is tried.
        For vCounter1 = 1 To 101
            If Data(vCounter1, 1) = vLamptype Then Exit For
        Next
        If vCounter1 > 100 Then
            LampTypeError = True
            Exit Sub
        End If


        For vCounter2 = 1 To 5
            ' Level k is read at DataStart + k*7 as two hex characters, then halved.
            vLamptypeValue = HexToInt(Mid(ReceivedString, DataStart + vCounter2 * 7, 2)) \ 2

            ' The scan stops at column c when Data(row, c) equals the value and the next column
            ' differs, which is the last column of a run. For example, if 40 is in columns 7 and 8
            ' and 41 in column 9, column 7 is skipped and the scan stops at 8. An empty next
            ' column sets the error. A match in column 23, or no match at all, leaves vCounter at
            ' 23 or 24, so only columns 3 to 22 count.
            For vCounter = 3 To 23
                If Data(vCounter1, vCounter + 1) = "" Then
                    LampTypeError = True
                    Exit For
                End If
                If Data(vCounter1, vCounter) = vLamptypeValue And Data(vCounter1, vCounter + 1) <> vLamptypeValue Then Exit For
            Next
            If vCounter > 22 Then LampTypeError = True
            If LampTypeError = True Then Exit For
        Next

        ' Outside region 2 a failure is retried against Data2 for all five levels. The error is
        ' cleared first, and the row index found in Data is reused.
        If My.Settings.SelectedRegion <> 2 And LampTypeError = True Then   'lamptype not found... in normal database
            LampTypeError = False
            vChangedDataBase = 2
            For vCounter2 = 1 To 5
                vLamptypeValue = HexToInt(Mid(ReceivedString, DataStart + vCounter2 * 7, 2)) \ 2
                For vCounter = 3 To 23
                    If Data2(vCounter1, vCounter + 1) = "" Then
                        LampTypeError = True
                        Exit For
                    End If
                    If Data2(vCounter1, vCounter) = vLamptypeValue And Data2(vCounter1, vCounter + 1) <> vLamptypeValue Then Exit For

                Next
                If vCounter > 22 Then LampTypeError = True
                If LampTypeError = True Then Exit For
            Next
        End If
        ' In region 1, after Data2 also failed, Data1 is tried the same way. The last table tried
        ' decides the result.
        If My.Settings.SelectedRegion = 1 And LampTypeError = True Then   ' lamptype not found... in Terra database
            LampTypeError = False
            vChangedDataBase = 1
            For vCounter2 = 1 To 5
                vLamptypeValue = HexToInt(Mid(ReceivedString, DataStart + vCounter2 * 7, 2)) \ 2
                For vCounter = 3 To 23
                    If Data1(vCounter1, vCounter + 1) = "" Then
                        LampTypeError = True
                        Exit For
                    End If
                    If Data1(vCounter1, vCounter) = vLamptypeValue And Data1(vCounter1, vCounter + 1) <> vLamptypeValue Then Exit For
                Next
                If vCounter > 22 Then LampTypeError = True
                If LampTypeError = True Then Exit For
            Next
        End If

        ' Data gives 0, Data2 gives 2 and Data1 gives 1. If every table fails, CurrentDataBaseID
        ' keeps its earlier value.
        If Not LampTypeError Then
            ' Lamp brand en model gevonden.  If calculatevalue then works with the correct database.  <0 = Default>
            '                                                                           <1 = Terra model>
            CurrentDataBaseID = vChangedDataBase
        End If

    End Sub

    ''' <summary>
    ''' Turns a halved level byte into a slider position by scanning the lamp's row in the table
    ''' named by CurrentDataBaseID.
    ''' </summary>
    Private Function CalculateValue(ByVal vLamptype As Integer, ByVal vValue As Integer) As Integer

        Dim vCounter1 As Integer
        Dim vCounter As Integer

        For vCounter1 = 1 To 101
            If Data(vCounter1, 1) = vLamptype Then Exit For
        Next

        ' An unknown lamp returns 20 and sets the error flag.
        If vCounter1 > 100 Then
            CalculateValue = 20
            LampTypeError = True
            Exit Function
        End If

        ' CheckDimmingShapeData has already chosen the table in which every level was found, so
        ' the scan here stops at the same column that passed that check.
        If CurrentDataBaseID = 0 Then   ' use normal data base
            For vCounter = 3 To 23
                If Data(vCounter1, vCounter + 1) = "" Then
                    LampTypeError = True
                    Exit For
                End If

                If Data(vCounter1, vCounter) = vValue And Data(vCounter1, vCounter + 1) <> vValue Then Exit For
            Next
        ElseIf CurrentDataBaseID = 2 Then
            For vCounter = 3 To 23
                If Data2(vCounter1, vCounter + 1) = "" Then
                    LampTypeError = True
                    Exit For
                End If

                If Data2(vCounter1, vCounter) = vValue And Data2(vCounter1, vCounter + 1) <> vValue Then Exit For
            Next
        ElseIf CurrentDataBaseID = 1 Then   'use terra db
            For vCounter = 3 To 23
                If Data1(vCounter1, vCounter + 1) = "" Then
                    LampTypeError = True
                    Exit For
                End If

                If Data1(vCounter1, vCounter) = vValue And Data1(vCounter1, vCounter + 1) <> vValue Then Exit For
            Next
        End If

        If LampTypeError = True Then Exit Function
        ' The column minus 2 is the slider position, so column 3 gives 1 and column 22 gives 20.
        ' If the scan set the error, the function exits before this line and returns 0.
        CalculateValue = vCounter - 2

    End Function

    ''' <summary>
    ''' Removes every occurrence of vChar from vString by splitting around the first hit until none
    ''' is left. Each hit is handled according to whether it sits at the start, in the middle or at
    ''' the end.
    ''' </summary>
    Private Sub DeleteChar(ByVal vString As String, ByVal vChar As String)

        Dim vStringLenght As Long
        Dim vInstrValue As Long
        Dim vLoopParameter As Boolean

        vStringLenght = Len(vString)
        vInstrValue = InStr(1, vString, vChar, CompareMethod.Text)
        ' InStr uses text comparison, so letters match regardless of case.
        vLoopParameter = vStringLenght > 0 And vInstrValue <> 0

        While vLoopParameter
            If vInstrValue = 1 Then   'First char is vChar
                ' When the character is ESC, the character after it is removed along with it.
                If vChar <> Chr(27) Then
                    vString = Microsoft.VisualBasic.Right(vString, vStringLenght - 1)
                Else
                    If vStringLenght > 1 Then vString = Microsoft.VisualBasic.Right(vString, vStringLenght - 2)
                End If
            End If

            ' A middle hit joins the part before it with the part after it, so "AB" & vbCr & "C"
            ' becomes "ABC".
            If vInstrValue > 1 And vInstrValue < vStringLenght Then   'chars from middle are removed
                If vChar <> Chr(27) Then
                    vString = Microsoft.VisualBasic.Left(vString, vInstrValue - 1) & Microsoft.VisualBasic.Right(vString, vStringLenght - vInstrValue)
                Else
                    If vStringLenght - vInstrValue > 1 Then vString = Microsoft.VisualBasic.Left(vString, vInstrValue - 1) & Microsoft.VisualBasic.Right(vString, vStringLenght - vInstrValue - 1)
                End If
            End If

            ' A hit on the last character cuts it off, and a one-character string becomes empty.
            If vInstrValue = vStringLenght Then   'last char is vChar
                If vInstrValue <> 1 Then
                    vString = Microsoft.VisualBasic.Left(vString, vStringLenght - 1)
                Else
                    vString = ""
                End If
            End If

            vStringLenght = Len(vString)
            vInstrValue = InStr(1, vString, vChar, CompareMethod.Text)
            vLoopParameter = vStringLenght > 0 And vInstrValue <> 0
        End While

    End Sub

    ''' <summary>
    ''' Opens the configured port at 9600 baud, 8 data bits and no parity. The receive timer is
    ''' started only after Open succeeds. On failure a message names the port and the timer stays
    ''' off.
    ''' </summary>
    Public Sub OpenComport()
        Try
            SerialPort.BaudRate = 9600
            SerialPort.DataBits = 8
            SerialPort.Parity = IO.Ports.Parity.None
            SerialPort.PortName = My.Settings.SelectedApplicationComport
            SerialPort.Open()
            ' A 1 ms read timeout keeps a read from holding up the UI thread.
            SerialPort.ReadTimeout = 1
            timReceive.Enabled = True

        Catch
            MsgBox(Language(SelectedApplicationLanguage, 34) & " " & My.Settings.SelectedApplicationComport)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The port is closed before the timer stops. If Close throws, the timer keeps running and a
    ''' message is shown.
    ''' </summary>
    Public Sub CloseComport()
        Try
            SerialPort.Close()
            timReceive.Enabled = False
        Catch
            MsgBox(Language(SelectedApplicationLanguage, 35) & My.Settings.SelectedApplicationComport)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the file dialog, then acts on LampTypeError and CurrentDataBaseID as they stand once
    ''' the dialog closes.
    ''' </summary>
    Private Sub cmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        'Displays an Open dialog box
        ofdSelectFile.Multiselect = False
        ofdSelectFile.InitialDirectory = "C:\DynadimmerDimmingshapes"
        ofdSelectFile.ShowDialog()
        ' An error is reported and cleared first, so the upgrade question is not asked after a
        ' failed load.
        If LampTypeError = True Then
            MessageBox.Show(Language(SelectedApplicationLanguage, 82))
            LampTypeError = False
        ElseIf CurrentDataBaseID <> 0 AndAlso MessageBox.Show("Current dimming shape was generated with an older dynadimmer software version (v1.x or v2.x). It is recommanded to upgrade this dimming shape to latest version. This new dynadimmer software version is using more accurate dim level. Do you want to upgrade to latest dimming shape?", Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then ' If the dimming shape is made with an older dynadimmer software version => convert question
            ' Before saving, the default table is selected, the save prompt is turned off and
            ' conversion is flagged, so the file is written again in the new form.
            CurrentDataBaseID = 0  ' New dimming shape will be created => use default database
            SaveIndicator = False  ' Don't show save this file question
            DimmingCurveConvert = True
            Call SaveAllDataToFile()
        End If
    End Sub

End Class
