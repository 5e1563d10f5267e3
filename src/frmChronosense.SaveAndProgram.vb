' Loads, saves and sends a dimming schedule kept as one fixed-width comma-separated record: a
' 16-character name, a two-letter style, two three-digit hex times, a hex lamp code and a hex
' offset code, then FFFF. The file handler parses that record back into the trackbars, lamp combo
' and style radio buttons, while SaveAllDataToFile and ProgramDimRegimeUSB rebuild it from those
' same controls. ProgramDimRegimeUSB adds a ;PUT, prefix, writes it to the serial port and then
' saves it to disk. A timer polls the device with ;GET and, in multi-program mode, drives a static
' state machine that programs a newly attached unit. Calculate_Besparing turns the lamp table and
' five dim percentages into yearly full, dimmed and saved totals, AdjustForm lays out the graph on
' resize, and shared form state such as O, OIndex, SaveIndicator and DeviceAvailable links these
' paths.
Partial Public Class frmChronosense
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when a file is accepted in the open dialog; the reader is opened before the extension
    ''' test, so each branch below closes it itself.
    ''' </summary>
    Private Sub ofdSelectFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdSelectFile.FileOk
        ' Load Dimming regime  from a file (Single point)

        Dim sRead As IO.StreamReader = New IO.StreamReader(ofdSelectFile.FileName)
        Dim MidnightOffsetCode As Integer
        Dim lampcode As Integer
        Dim sline As String
        Dim style As String
        Dim i, j As Integer
        Dim TimeCount As Integer

        ' Any name containing .dta anywhere passes this test; other files are rejected with
        ' message 50.
        If InStr(ofdSelectFile.FileName, ".dta") <> 0 Then
            ' Only the first line is read: a saved record ends in CR followed by CRLF, so ReadLine
            ' stops at the first CR and returns the 36-character record without any ;PUT, prefix.
            sline = sRead.ReadLine()
            ReadedDimRegime = sline
            sRead.Close()
            ' Two leading spaces make a valid record 38 characters long and shift the fields so
            ' the Mid offsets below fall on name 3-18, style 20-21, first time 23-25, second time
            ' 27-29, lamp code 31-32 and offset code 33-34.
            sline = "  " & sline
            If Len(sline) = 38 Then

                Dim FileInf As IO.FileInfo
                FileInf = New IO.FileInfo(ofdSelectFile.FileName)

                If FileInf.IsReadOnly Then
                    cbReadOnly.Checked = True
                Else
                    cbReadOnly.Checked = False
                End If

                ' The offset code is matched against column 1 of MidNightOffset; reaching an empty
                ' row forces i to 256, and any i at or past the last row selects entry 5 as the
                ' fallback.
                MidnightOffsetCode = HexToInt(Mid(sline, 33, 2))
                For i = 1 To UBound(MidNightOffset)
                    If MidNightOffset(i, 1) Is Nothing Then
                        i = 256
                        Exit For
                    End If
                    If MidNightOffset(i, 1) = MidnightOffsetCode Then
                        Exit For
                    End If
                Next
                If i >= UBound(MidNightOffset) Then
                    MidnightOffsetIndexCount(5)
                Else
                    MidnightOffsetIndexCount(i)
                End If

                lampcode = HexToInt(Mid(sline, 31, 2))
                ' Lamp codes above 100 are replaced by 1 before the lamp-table lookup.
                If lampcode > 100 Then
                    lampcode = 1
                End If

                ' This is the inverse of the save formula 2048 + value*15 - 540 - O and gives a
                ' trackbar step; with O = 0, stored hex 800 (2048) gives (0 + 540) \ 15 = 36, and
                ' step 36 saves back to 2048. A value outside the trackbar range resets the
                ' trackbar to 0.
                TimeCount = ((HexToInt(Mid(sline, 23, 3)) - 2048 + O + 540) \ 15)


                If TimeCount < trbTijd1.Minimum Or TimeCount > trbTijd1.Maximum Then
                    trbTijd1.Value = 0
                Else
                    trbTijd1.Value = TimeCount
                End If

                TimeCount = ((HexToInt(Mid(sline, 27, 3)) - 2048 + O + 540) \ 15)

                If TimeCount < trbTijd2.Minimum Or TimeCount > trbTijd2.Maximum Then
                    trbTijd2.Value = 0
                Else
                    trbTijd2.Value = TimeCount
                End If

                ' The name field is copied as stored, including any trailing space padding.
                txtDimregime.Text = Mid(sline, 3, 16)

                ' Finds the lamp-table row whose code in column 1 matches; if no row up to 100
                ' matches, the lamp combo is blanked.
                For i = 1 To 101
                    If Data(i, 1) = lampcode Then
                        Exit For
                    End If
                Next
                If i > 100 Then
                    cmbLampType.Text = ""
                Else
                    cmbLampType.Text = Data(i, 2)
                End If


                ' The graph helpers run only after both trackbars hold the loaded values.
                AdjustTrackBars()
                AdjustGrafiek()

                ' Each trackbar step is 15 minutes, with step 0 at hour 15, and the hour wraps
                ' past 24. Value 10 gives hour 17 and minutes (10 Mod 4)*15 = 30, shown as 5:30
                ' PM; value 36 gives hour 24, wrapped to 0 and shown as 12:00 AM.
                TimeCount = (trbTijd1.Value \ 4) + 15
                If TimeCount >= 24 Then
                    TimeCount = TimeCount - 24
                End If
                j = (trbTijd1.Value Mod 4) * 15

                If TimeCount = 0 Then
                    txtStopTijd1.Text = "12:" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " AM"
                ElseIf TimeCount > 12 Then
                    txtStopTijd1.Text = CStr(TimeCount - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " PM"
                Else
                    txtStopTijd1.Text = CStr(TimeCount) & ":" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " AM"
                End If

                ' The second period starts where the first one stops, so its start text mirrors
                ' the first stop time.
                txtStartTijd2.Text = txtStopTijd1.Text


                ' Applies the same 12-hour formatting to the second switch point.
                TimeCount = (trbTijd2.Value \ 4) + 15
                If TimeCount >= 24 Then
                    TimeCount = TimeCount - 24
                End If

                j = (trbTijd2.Value Mod 4) * 15

                If TimeCount = 0 Then
                    txtStopTijd2.Text = "12:" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " AM"
                ElseIf TimeCount > 12 Then
                    txtStopTijd2.Text = CStr(TimeCount - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " PM"
                Else
                    txtStopTijd2.Text = CStr(TimeCount) & ":" & Microsoft.VisualBasic.Right("0" & CStr(j), 2) & " AM"
                End If
                ' The two-letter style selects one radio button; an unknown style shows message 40
                ' and leaves none checked, which the save code then writes as TO.
                style = Mid(sline, 20, 2)

                If style = "SO" Then
                    RadioButton1.Checked = True
                ElseIf style = "TS" Then
                    RadioButton2.Checked = True
                ElseIf style = "TO" Then
                    RadioButton3.Checked = True
                Else
                    MsgBox(Language(SelectedApplicationLanguage, 40))
                    RadioButton1.Checked = False
                    RadioButton2.Checked = False
                    RadioButton3.Checked = False
                End If

            Else
                ' A record that is not exactly 36 characters is rejected with message 41 and no
                ' control is changed.
                MsgBox(Language(SelectedApplicationLanguage, 41))
            End If

        Else
            sRead.Close()
            MsgBox(Language(SelectedApplicationLanguage, 50))
        End If

    End Sub


    ''' <summary>
    ''' Returns the lamp-table row whose name in column 2 equals the combo text; an empty combo
    ''' returns 0, and so does a name that is not found, after message 36 is shown.
    ''' </summary>
    Private Function GetLampTypeIndex() As Integer
        Dim i As Integer
        Dim lamptypeindex As Integer

        If Not cmbLampType.Text = "" Then
            For i = 1 To 100
                If Data(i, 2) = cmbLampType.Text Then
                    Exit For
                End If
            Next
            If i > 100 Then
                MsgBox(Language(SelectedApplicationLanguage, 36))
                Exit Function
            Else
                lamptypeindex = i
            End If
        End If

        Return lamptypeindex

    End Function

    ''' <summary>
    ''' Builds the record from the form controls and writes it to a .dta file named after its first
    ''' 16 characters; read-only files are kept, and the user is asked before an overwrite only when
    ''' SaveIndicator is True.
    ''' </summary>
    Private Sub SaveAllDataToFile()
        Dim SingleChar As Char
        Dim i, ASCIIvalue, lamptypeindex As Integer
        Dim style As String

        ' When ValidDataSelected returns False, no file is touched.
        If ValidDataSelected() = False Then
            Exit Sub
        End If

        lamptypeindex = GetLampTypeIndex()

        ' With neither of the first two buttons checked, the style falls back to TO.
        If RadioButton1.Checked Then
            style = "SO"
        ElseIf RadioButton2.Checked Then
            style = "TS"
        Else
            style = "TO"
        End If

        Dim tijd1, tijd2 As Integer

        ' Trackbar steps become three-hex-digit times, the inverse of the loader; with O = 0, step
        ' 36 gives 2048 + 540 - 540 = 2048, written as 800.
        tijd1 = 2048 + trbTijd1.Value * 15 - 540 - O
        tijd2 = 2048 + trbTijd2.Value * 15 - 540 - O

        Dim dta As String

        ' The record is built only when the second time is later than the first, except for style
        ' SO, where the order is not checked; otherwise message 17 is shown.
        If tijd2 > tijd1 Or RadioButton1.Checked Then
            ' The name is padded with spaces and cut to exactly 16 characters, and the codes are
            ' two hex digits each, so the loader's fixed Mid offsets line up; the record ends with
            ' FFFF and a CR.
            dta = Mid(txtDimregime.Text & "                  ", 1, 16) _
             & "," & style _
             & "," & ConvertToHex3(tijd1) _
             & "," & ConvertToHex3(tijd2) _
             & "," & ConvertToHex2(Data(lamptypeindex, 1)) _
             & ConvertToHex2(OIndex) _
             & "FFFF" + vbCr
            ' The form's Name property serves as the file-name buffer. Each of the 16 name
            ' characters that is not a space, digit or ASCII letter becomes a hyphen, so Park/Lane
            ' becomes Park-Lane followed by seven spaces.
            Me.Name = ""
            For i = 1 To 16
                SingleChar = Mid(dta, i, 1)
                ASCIIvalue = Asc(SingleChar)
                Select Case ASCIIvalue
                    Case 32
                        Me.Name = Me.Name + SingleChar
                    Case 48 To 57
                        Me.Name = Me.Name + SingleChar
                    Case 65 To 90
                        Me.Name = Me.Name + SingleChar
                    Case 97 To 122
                        Me.Name = Me.Name + SingleChar
                    Case Else
                        Me.Name = Me.Name + "-"
                End Select
            Next

            Dim FileInf As IO.FileInfo

            FileInf = New IO.FileInfo("C:\DynadimmerDimmingShapes\" & Me.Name & ".dta")


            ' A read-only file is never overwritten; the user must choose another name.
            If FileInf.Exists And FileInf.IsReadOnly Then
                MsgBox("Dimming schedule exists and read only. Please specify a new dimming shape name!")
            ElseIf FileInf.Exists And SaveIndicator Then
                If MessageBox.Show("Dimming schedule exists. Overwrite?", _
                    Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    FileIO.FileSystem.WriteAllText("C:\DynadimmerDimmingShapes\" & Me.Name & ".dta", Mid(dta, 1, 66) & vbCrLf, False)

                    'Set readonly attribute after save
                    If cbReadOnly.Checked Then
                        FileInf.IsReadOnly = True

                    End If

                End If
            Else
                ' This branch handles a new file, or an existing writable file while SaveIndicator
                ' is False, which ProgramDimRegimeUSB sets so that the save after programming
                ' overwrites without asking. The text written is the record with its CR, followed
                ' by CRLF.
                FileIO.FileSystem.WriteAllText("C:\DynadimmerDimmingShapes\" & Me.Name & ".dta", Mid(dta, 1, 66) & vbCrLf, False)
                If cbReadOnly.Checked Then
                    'Set readonly attribute after save
                    Dim FileInfRdonly As IO.FileInfo
                    FileInfRdonly = New IO.FileInfo("C:\DynadimmerDimmingShapes\" & Me.Name & ".dta")

                    FileInfRdonly.IsReadOnly = True

                End If
                ' Later saves through this method will ask before overwriting.
                SaveIndicator = True

            End If

        Else
            MsgBox(Language(SelectedApplicationLanguage, 17))
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        SaveAllDataToFile()

    End Sub

    ''' <summary>
    ''' Uses the selected lamp's row in Data to place the minimum-dim line on the graph and to total
    ''' yearly full, dimmed and saved figures over five periods bounded by the four time trackbars.
    ''' </summary>
    Private Sub Calculate_Besparing()
        Dim a As Integer
        ' r is Static, so the found row persists between calls.
        Static r As Integer
        ' An empty or unknown lamp hides the minimum line and skips every figure.
        If Not cmbLampType.Text = "" Then
            For a = 1 To 100
                If Data(a, 2) = cmbLampType.Text Then
                    Exit For
                End If
            Next
            If a > 100 Then
                pnlMinimum.Visible = False
                Exit Sub
            End If
            r = a
        Else
            pnlMinimum.Visible = False
            Exit Sub
        End If

        pnlMinimum.Height = 1
        pnlMinimum.Left = pnlOmtrek.Left
        pnlMinimum.Width = pnlOmtrek.Width


        'bereken minimum dim procentage
        For a = 3 To 22
            ' Scans columns 3 to 22 and stops at the first column whose next value is larger; a
            ' keeps that column, or runs past 22 when no rise is found.
            If Data(r, a) < Data(r, a + 1) Then
                Exit For
            End If
        Next

        ' With a = 5, for example, the line sits 3/20 of the panel height above its bottom and the
        ' level is ((5 - 2) / 2) * 10 = 15 percent; at 22 or beyond, the line goes one tenth of
        ' the height above the bottom.
        If a >= 22 Then
            pnlMinimum.Top = pnlOmtrek.Top + pnlOmtrek.Height - pnlOmtrek.Height / 10
        Else
            pnlMinimum.Top = pnlOmtrek.Top + pnlOmtrek.Height - pnlOmtrek.Height / 20 * (a - 2)
        End If
        MinimumDimLevelPercentage = ((a - 2) / 2) * 10

        'Bereken besparing
        'Bereken start en stop /dim niveaus
        Dim d1 As Integer = Data(r, 2 + CInt(txtPercentage1.Text) / 5 + 20)
        ' Each percentage, in 5-percent steps, reads column 22 + percent/5 of the lamp row, so 0
        ' percent reads column 22 and 100 percent reads column 42.
        Dim d2 As Integer = Data(r, 2 + CInt(txtPercentage2.Text) / 5 + 20)
        Dim d3 As Integer = Data(r, 2 + CInt(txtPercentage3.Text) / 5 + 20)
        Dim d4 As Integer = Data(r, 2 + CInt(txtPercentage4.Text) / 5 + 20)
        Dim d5 As Integer = Data(r, 2 + CInt(txtPercentage5.Text) / 5 + 20)

        'Bereken "besparing"
        'Bereken maximale standen
        Dim m1 As Integer = Data(r, 42)
        ' Full power for every period is column 42, the 100-percent entry.
        Dim m2 As Integer = Data(r, 42)
        Dim m3 As Integer = Data(r, 42)
        Dim m4 As Integer = Data(r, 42)
        Dim m5 As Integer = Data(r, 42)

        Dim dblBesparing As Double = 0
        Dim dblBasis As Double = 0

        ' Quarter-hour slots 0 to 76 are weighted by C(a). Each slot is added to the period whose
        ' trackbar bounds contain it, adding the dimmed value to dblBesparing and the column 42
        ' value to dblBasis; the last period ends before slot 76.
        For a = 0 To 76
            If a < trbTijd1.Value Then
                dblBesparing += (d1 * C(a))
                dblBasis += (m1 * C(a))
            End If
            If a >= trbTijd1.Value And a < trbTijd2.Value Then
                dblBesparing += (d2 * C(a))
                dblBasis += (m2 * C(a))
            End If
            If a >= trbTijd2.Value And a < trbTijd3.Value Then
                dblBesparing += (d3 * C(a))
                dblBasis += (m3 * C(a))
            End If
            If a >= trbTijd3.Value And a < trbTijd4.Value Then
                dblBesparing += (d4 * C(a))
                dblBasis += (m4 * C(a))
            End If
            If a >= trbTijd4.Value And a < 76 Then
                dblBesparing += (d5 * C(a))
                dblBasis += (m5 * C(a))
            End If
        Next

        ' Both totals are divided by 4 with integer division, multiplied by 365 and divided by
        ' 100.
        dblBesparing = (dblBesparing \ 4) * 365 / 100
        dblBasis = (dblBasis \ 4) * 365 / 100

        ' A zero baseline sets every figure to 0 and exits before the percentage divides by
        ' dblBasis.
        If CInt(dblBasis) = 0 Then
            lblMax.Text = 0
            lblDim.Text = 0
            lblBesparing.Text = 0
            lblProcentueel.Text = 0
            If Not txtCost.Text = "" And Not txtCost.Text = "." Then
                lblTotalSavingCost.Text = 0
            End If
            Exit Sub
        Else
            ' The labels show the totals divided by 100, and the saving as their difference.
            lblMax.Text = CInt(dblBasis \ 100)
            lblDim.Text = CInt(dblBesparing \ 100)
            lblBesparing.Text = CInt((dblBasis - dblBesparing) \ 100)

            Dim strCalc As String
            ' The saving is computed in tenths of a percent, and a point is placed before the last
            ' digit. A basis of 2000 with 1500 dimmed gives 500 * 1000 \ 2000 = 250, shown as
            ' 25.0; a lone digit 7 is shown as 0.7.
            strCalc = CStr(CInt(dblBasis - dblBesparing) * 1000 \ CInt(dblBasis))

            If Len(strCalc) > 1 Then
                lblProcentueel.Text = Microsoft.VisualBasic.Left(strCalc, Len(strCalc) - 1) & "." & Microsoft.VisualBasic.Right(strCalc, 1)
            Else
                lblProcentueel.Text = "0." & Microsoft.VisualBasic.Right(strCalc, 1)
            End If

            ' An empty cost or a lone "." leaves the total as it is.
            If Not txtCost.Text = "" And Not txtCost.Text = "." Then

                ' The label text is converted to a number implicitly and multiplied by the cost.
                lblTotalSavingCost.Text = lblBesparing.Text * Val(txtCost.Text)

            End If
        End If

    End Sub

    Private Sub cmbLampType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLampType.SelectedIndexChanged
        ' Choosing another lamp recomputes all the figures.
        Calculate_Besparing()
    End Sub

    Private Sub frmChronosense_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Every resize lays out the graph again from the group box size.
        AdjustForm()
    End Sub

    ''' <summary>
    ''' Places pnlOmtrek 30 pixels inside grpGrafiek on every side, then positions the percentage
    ''' and hour labels relative to it.
    ''' </summary>
    Private Sub AdjustForm()
        Dim X As Integer = 8
        Dim Y As Integer = 30
        Dim Z As Integer = 30

        pnlOmtrek.Top = Y
        pnlOmtrek.Left = Z
        pnlOmtrek.Width = grpGrafiek.Width - 2 * Z
        pnlOmtrek.Height = grpGrafiek.Height - 2 * Y

        ' Percentage labels sit at each tenth of the panel height, raised by X = 8 pixels to
        ' centre on the line: 100 at the top, 10 one tenth above the bottom.
        lblGL100.Top = pnlOmtrek.Top - X
        lblGL90.Top = pnlOmtrek.Top + pnlOmtrek.Height * 1 \ 10 - X
        lblGL80.Top = pnlOmtrek.Top + pnlOmtrek.Height * 2 \ 10 - X
        lblGL70.Top = pnlOmtrek.Top + pnlOmtrek.Height * 3 \ 10 - X
        lblGL60.Top = pnlOmtrek.Top + pnlOmtrek.Height * 4 \ 10 - X
        lblGL50.Top = pnlOmtrek.Top + pnlOmtrek.Height * 5 \ 10 - X
        lblGL40.Top = pnlOmtrek.Top + pnlOmtrek.Height * 6 \ 10 - X
        lblGL30.Top = pnlOmtrek.Top + pnlOmtrek.Height * 7 \ 10 - X
        lblGL20.Top = pnlOmtrek.Top + pnlOmtrek.Height * 8 \ 10 - X
        lblGL10.Top = pnlOmtrek.Top + pnlOmtrek.Height * 9 \ 10 - X

        ' Hour labels sit X pixels below the panel and 16 pixels left of every second of 19 equal
        ' width steps, from 15 through 09; for a 190-pixel panel at left 30, label 17 lands at 30
        ' - 16 + 20 = 34.
        lblGL15.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL15.Left = pnlOmtrek.Left - X * 2

        lblGL17.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL17.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 2 \ 19

        lblGL19.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL19.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 4 \ 19

        lblGL21.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL21.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 6 \ 19

        lblGL23.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL23.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 8 \ 19

        lblGL01.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL01.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 10 \ 19

        lblGL03.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL03.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 12 \ 19

        lblGL05.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL05.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 14 \ 19

        lblGL07.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL07.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 16 \ 19

        lblGL09.Top = pnlOmtrek.Top + pnlOmtrek.Height + X
        lblGL09.Left = pnlOmtrek.Left - X * 2 + pnlOmtrek.Width * 18 \ 19

    End Sub


    ''' <summary>
    ''' Any exception from the write is discarded, so callers get no sign that a write failed.
    ''' </summary>
    Private Sub SerialWrite(ByVal vText As String)
        Try
            SerialPort.Write(vText)
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Saves the chosen offset to settings and finds it by its display text in column 2 of
    ''' MidNightOffset. O comes from column 3 and shifts the times written and read; OIndex comes
    ''' from column 1 and is written as the record's offset code.
    ''' </summary>
    Private Sub cmbMidnightOffset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMidnightOffset.SelectedIndexChanged


        My.Settings.SelectedApplicationOffset = cmbMidnightOffset.Text
        My.Settings.Save()

        Dim i As Integer
        For i = 1 To UBound(MidNightOffset)
            If cmbMidnightOffset.Text = MidNightOffset(i, 2) Then
                Exit For
            End If
        Next
        ' A search that runs past 254 falls back to row 1.
        If i > 254 Then
            i = 1
        End If
        O = MidNightOffset(i, 3)
        OIndex = MidNightOffset(i, 1)

    End Sub

    ''' <summary>
    ''' The open port is closed before the new name is saved, so OpenComport opens the newly
    ''' selected port.
    ''' </summary>
    Private Sub cmbCompoort_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbCompoort.SelectedValueChanged

        CloseComport()
        My.Settings.SelectedApplicationComport = cmbCompoort.Text
        My.Settings.Save()
        OpenComport()

    End Sub

    ''' <summary>
    ''' Sends the same record that SaveAllDataToFile writes, with a ;PUT, prefix, to the device,
    ''' then keeps the file in step with what was sent.
    ''' </summary>
    Private Sub ProgramDimRegimeUSB()
        Dim dta As String
        Dim SingleChar As Char
        Dim ASCIIvalue As Integer
        Dim FileName As String
        Dim i As Integer
        If ValidDataSelected() = False Then
            Exit Sub
        End If

        Dim style As String

        If RadioButton1.Checked Then
            style = "SO"
        ElseIf RadioButton2.Checked Then
            style = "TS"
        Else
            style = "TO"
        End If


        Dim lamptypeindex As Integer
        lamptypeindex = GetLampTypeIndex()

        Dim tijd1, tijd2 As Integer

        tijd1 = 2048 + trbTijd1.Value * 15 - 540 - O
        tijd2 = 2048 + trbTijd2.Value * 15 - 540 - O


        ' Uses the same time-order rule as the save: SO is sent whatever the order; otherwise
        ' message 17 is shown.
        If tijd2 > tijd1 Or RadioButton1.Checked Then
            dta = ";PUT," & Mid(txtDimregime.Text & "                  ", 1, 16) _
            & "," & style _
             & "," & ConvertToHex3(tijd1) _
             & "," & ConvertToHex3(tijd2) _
             & "," & ConvertToHex2(Data(lamptypeindex, 1)) _
             & ConvertToHex2(OIndex) _
             & "FFFF" + vbCr

            ' The file name is built from the padded name text with the same hyphen substitution
            ' as the save, so both methods use the same file.
            FileName = ""
            For i = 1 To 16
                SingleChar = Mid(txtDimregime.Text & "                ", i, 1)
                ASCIIvalue = Asc(SingleChar)
                Select Case ASCIIvalue
                    Case 32
                        FileName = FileName + SingleChar
                    Case 48 To 57
                        FileName = FileName + SingleChar
                    Case 65 To 90
                        FileName = FileName + SingleChar
                    Case 97 To 122
                        FileName = FileName + SingleChar
                    Case Else
                        FileName = FileName + "-"
                End Select
            Next

            ' Check file on read only attribute

            Dim FileInf As IO.FileInfo
            FileName = "C:\DynadimmerDimmingShapes\" & FileName & ".dta"
            FileInf = New IO.FileInfo(FileName)

            ' A read-only schedule may be sent only unchanged. Its stored first line is compared
            ' with the record minus the five-character ;PUT, prefix and the trailing CR, and any
            ' mismatch stops programming.
            If FileInf.Exists And FileInf.IsReadOnly Then
                Dim tmp As New IO.StreamReader(FileName)
                Dim firstline As String
                firstline = tmp.ReadLine
                tmp.Close()
                If Not firstline = Mid(dta, 6, 36) Then
                    MsgBox("Read only dimming schedule changed. Programming stops! please specify a new dimming schedule name!")
                Else
                    SerialWrite(dta)
                End If
            Else
                SerialWrite(dta)
                ' Clearing SaveIndicator makes SaveAllDataToFile overwrite an existing writable
                ' file without asking, and that method sets the flag back to True.
                SaveIndicator = False
                SaveAllDataToFile()
            End If
        Else
            MsgBox(Language(SelectedApplicationLanguage, 17))
        End If

    End Sub

    Private Sub cbMultiProg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMultiProg.CheckedChanged
        ' Multi-program mode disables the manual program and read buttons; in that mode the timer
        ' programs attached units.
        If cbMultiProg.Checked Then
            btnUsbProgram.Enabled = False
            btnUsbRead.Enabled = False
        Else
            btnUsbProgram.Enabled = True
            btnUsbRead.Enabled = True
        End If

    End Sub

    Private Sub btnUsbProgram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsbProgram.Click
        Try
            If DeviceAvailable = True Then
                If ValidDataSelected() = True Then
                    ' Polling stops during manual programming so that ;GET writes do not
                    ' interleave with the ;PUT. ReadExisting then drops the device's reply before
                    ' polling restarts.
                    timUsbProgramming.Enabled = False
                    System.Threading.Thread.Sleep(100)
                    ProgramDimRegimeUSB()
                    SerialPort.ReadExisting()
                    timUsbProgramming.Enabled = True
                End If
            Else
                MsgBox(Language(SelectedApplicationLanguage, 31))
            End If
        Catch ex As Exception
            ' An exception restarts the timer so polling does not stay off.
            timUsbProgramming.Enabled = True
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each tick polls with ;GET and classifies the reply by length: 43 characters is a schedule,
    ''' 63 counts a read error and 5 counts an empty reply, and three of either in a row triggers a
    ''' message or marks the unit as removed.
    ''' </summary>
    Private Sub timUsbProgramming_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timUsbProgramming.Tick
        Dim ComportResult, SerialString As String

        ' Static across ticks: the state moves from UnitProgrammed to UnitReplaced after three
        ' empty replies, to UnitReadyToProgrammed when a unit then reports a name other than the
        ' form's, and back to UnitProgrammed once that unit is programmed.
        Static GangProgrammingState As GangProgrammingStateEnum = GangProgrammingStateEnum.UnitProgrammed

        ComportResult = ""
        SerialString = ""

        ' The timer stays off for the whole tick, including any Sleep and programming, and
        ' restarts at the end, so ticks never overlap.
        timUsbProgramming.Enabled = False

        If SerialPort.IsOpen = True Then
            Try
                SerialString = ";GET" & Chr(13)
                SerialWrite(SerialString)
                ' ReadExisting returns only what has arrived so far; it does not wait for the
                ' reply to this command.
                ComportResult = SerialPort.ReadExisting()
            Catch
            End Try

            If Len(ComportResult) = 43 Then

                Try
                    'Read dimregime from usb device

                    RetrievedUsbDimRegime = ComportResult
                    ' Skips the first six characters of the reply and keeps the next 16, the
                    ' schedule name, for the title and the comparison.
                    ComportResult = ComportResult.Substring(6)
                    ComportResult = ComportResult.Remove(16)

                    AdjustTitleText(ComportResult)

                    DeviceAvailable = True

                    ' The device name is compared with the form's name padded to 16 characters; a
                    ' match shows green, and a mismatch arms programming only after a unit swap.
                    If Not ComportResult = Mid(txtDimregime.Text & "                ", 1, 16) Then
                        If GangProgrammingState = GangProgrammingStateEnum.UnitReplaced Then
                            GangProgrammingState = GangProgrammingStateEnum.UnitReadyToProgrammed
                        End If
                    Else
                        ' Unit was allready programmed 

                        pbxGangProgrammingState.Image = My.Resources.bullet_green
                    End If

                    ReadErrorCount = 0
                    ReadNoResult = 0
                Catch

                End Try
            Else
                If Len(ComportResult) = 63 Then
                    ReadErrorCount = ReadErrorCount + 1
                    If ReadErrorCount > 2 Then
                        MsgBox(Language(SelectedApplicationLanguage, 28))
                        ReadErrorCount = 0
                    End If
                Else
                    ReadErrorCount = 0
                End If

                If Len(ComportResult) = 5 Then
                    ReadNoResult = ReadNoResult + 1
                    ' After three 5-character replies in a row the device is treated as gone: the
                    ' icon turns yellow and the state waits for a replacement unit.
                    If ReadNoResult > 2 Then

                        AdjustTitleText(Language(SelectedApplicationLanguage, 38))

                        DeviceAvailable = False
                        pbxGangProgrammingState.Image = My.Resources.bullet_yellow

                        GangProgrammingState = GangProgrammingStateEnum.UnitReplaced
                    End If
                Else
                    ReadNoResult = 0
                End If
            End If

            ' Programming runs only in multi-program mode with a device present and the state
            ' armed; the icon shows red while it runs, and the reply is discarded.
            If cbMultiProg.Checked And DeviceAvailable Then

                ' program new device
                If GangProgrammingState = GangProgrammingStateEnum.UnitReadyToProgrammed Then

                    pbxGangProgrammingState.Image = My.Resources.bullet_red
                    System.Threading.Thread.Sleep(200)

                    If ValidDataSelected() = True Then
                        ProgramDimRegimeUSB()
                        SerialPort.ReadExisting()
                    End If

                    GangProgrammingState = GangProgrammingStateEnum.UnitProgrammed

                End If
            End If
        End If
        ' The timer restarts on every path, including when the port is closed.
        timUsbProgramming.Enabled = True

    End Sub
End Class
