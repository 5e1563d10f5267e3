' Loads and saves a single-line .dta dimming regime and estimates the yearly energy saving for it.
' The file-open handler cuts a fixed-width line of comma-separated hex fields into the regime
' name, five dim levels, four switch times, a shape code and an offset code, and shows them on
' trackbars, text boxes and clock labels. SaveAllDataToFile rebuilds that same layout from the
' controls and writes it to a fixed shapes folder on drive C. The file name is the cleaned first
' 16 characters of the record. Both directions share the lamp table Data (column 1 shape code,
' column 2 name, later columns level values), the time offset O and the form flags LampTypeError,
' SaveIndicator and DimmingCurveConvert. Calculate_Besparing runs again whenever the lamp type
' selection changes.
Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when a file is picked in the open dialog; the file is opened before its name is
    ''' checked, and only its first line is read.
    ''' </summary>
    Private Sub ofdSelectFile_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ofdSelectFile.FileOk
        Dim InputData As String
        Dim r, r2 As Integer
        Dim Minutes As Integer
        Dim Hours As Integer
        Dim OffsetCode As Integer
        Dim sr As New System.IO.StreamReader(ofdSelectFile.FileName)
        ' The name only has to contain ".dta" somewhere, not end with it; otherwise a
        ' language-table message is shown and nothing is loaded.
        If InStr(ofdSelectFile.FileName, ".dta") = 0 Then
            sr.Close()
            MsgBox(Language(SelectedApplicationLanguage, 91))
        Else
            InputData = sr.ReadLine
            ReadedDimRegime = InputData
            sr.Close()
            ' Prefixing two spaces shifts every field by two, so each Mid position below is the
            ' file column plus 2 (the name starts at 3, the first level at 20).
            InputData = "  " & InputData
            ' A valid record is 56 characters: 16-char name, five 2-digit levels and four 3-digit
            ' times separated by commas, a comma, 2-digit shape code, 2-digit offset code and
            ' "FFFF"; any other length only sets LampTypeError.
            If Len(InputData) = 58 Then
                Dim myFile As New IO.FileInfo(ofdSelectFile.FileName)
                If myFile.IsReadOnly = True Then
                    cbReadOnly.Checked = True
                Else
                    cbReadOnly.Checked = False
                End If
                ' The offset code is matched against column 1 of MidNightOffset; an empty row sets
                ' r to 256 so the search counts as failed.
                OffsetCode = HexToInt(Mid(InputData, 53, 2))
                For r = 1 To UBound(MidNightOffset) 'Check time offset
                    If MidNightOffset(r, 1) Is Nothing Then
                        r = 256
                        Exit For
                    End If
                    If MidNightOffset(r, 1) = OffsetCode Then
                        Exit For
                    End If
                Next
                ' A search that fails, or that ends on the last row, selects the entry from row
                ' 22; otherwise the matched code minus 1 becomes the combo index.
                If r >= UBound(MidNightOffset) Then
                    cmbMidnightOffset.SelectedIndex = MidNightOffset(22, 1) - 1
                Else
                    cmbMidnightOffset.SelectedIndex = MidNightOffset(r, 1) - 1
                End If
                ' Shape codes above 100 fall back to 1 before the lamp name is looked up.
                r2 = HexToInt(Mid(InputData, 51, 2)) 'Check dimming shape code
                If r2 > 100 Then
                    r2 = 1
                End If
                ' Searches Data column 1 for the shape code; a match only counts within rows 1 to
                ' 100, and otherwise the lamp type text is left empty.
                For r = 1 To 101 'Check dimming shape name
                    If Data(r, 1) = r2 Then
                        Exit For
                    End If
                Next
                If r > 100 Then
                    cmbLampType.Text = ""
                Else
                    cmbLampType.Text = Data(r, 2)
                End If
                ' The trackbars are filled only if LampTypeError is still False after this check.
                CheckDimmingShapeData(r2, InputData, 13)
                If LampTypeError = False Then
                    ' Levels are stored doubled, so the hex byte is halved before CalculateValue
                    ' maps it for the shape, e.g. "3C" = 60 gives 30.
                    trbNiveau1.Value = CalculateValue(r2, CInt(HexToInt((Mid(InputData, 20, 2))) \ 2))
                    trbNiveau2.Value = CalculateValue(r2, CInt(HexToInt((Mid(InputData, 27, 2))) \ 2))
                    trbNiveau3.Value = CalculateValue(r2, CInt(HexToInt((Mid(InputData, 34, 2))) \ 2))
                    trbNiveau4.Value = CalculateValue(r2, CInt(HexToInt((Mid(InputData, 41, 2))) \ 2))
                    trbNiveau5.Value = CalculateValue(r2, CInt(HexToInt((Mid(InputData, 48, 2))) \ 2))
                    ' Reverses the save formula: step = (stored - 2048 + O + 540) \ 15; with O = 0
                    ' the stored hex "710" (1808) gives (1808 - 2048 + 540) \ 15 = 20.
                    ' Out-of-range results reset the trackbar to 0.
                    Minutes = (HexToInt((Mid(InputData, 23, 3))) - 2048 + O + 540) \ 15
                    If (Minutes < trbTijd1.Minimum) Or (Minutes > trbTijd1.Maximum) Then
                        trbTijd1.Value = 0
                    Else
                        trbTijd1.Value = Minutes
                    End If

                    Minutes = (HexToInt((Mid(InputData, 30, 3))) - 2048 + O + 540) \ 15
                    If (Minutes < trbTijd2.Minimum) Or (Minutes > trbTijd2.Maximum) Then
                        trbTijd2.Value = 0
                    Else
                        trbTijd2.Value = Minutes
                    End If

                    Minutes = (HexToInt((Mid(InputData, 37, 3))) - 2048 + O + 540) \ 15
                    If (Minutes < trbTijd3.Minimum) Or (Minutes > trbTijd3.Maximum) Then
                        trbTijd3.Value = 0
                    Else
                        trbTijd3.Value = Minutes
                    End If

                    Minutes = (HexToInt((Mid(InputData, 44, 3))) - 2048 + O + 540) \ 15
                    If (Minutes < trbTijd4.Minimum) Or (Minutes > trbTijd4.Maximum) Then
                        trbTijd4.Value = 0
                    Else
                        trbTijd4.Value = Minutes
                    End If
                    ' The name is the first 16 characters of the record, including any dash
                    ' padding added when it was saved.
                    txtDimregime.Text = Mid(InputData, 3, 16)

                    ' Each level step is 5 percent, so step 10 shows as 50.
                    txtPercentage1.Text = trbNiveau1.Value * 5
                    txtPercentage2.Text = trbNiveau2.Value * 5
                    txtPercentage3.Text = trbNiveau3.Value * 5
                    txtPercentage4.Text = trbNiveau4.Value * 5
                    txtPercentage5.Text = trbNiveau5.Value * 5
                    AdjustTrackBars()
                    AdjustGrafiek()
                    ' Each time step is 15 minutes and step 0 is 15:00: step 20 gives hour 20 \ 4
                    ' + 15 = 20 and minutes (20 Mod 4) * 15 = 0, i.e. "20:00"; hours past 23 wrap
                    ' to the next day.
                    Hours = trbTijd1.Value \ 4 + 15
                    If Hours >= 24 Then
                        Hours = Hours - 24
                    End If
                    Minutes = (trbTijd1.Value Mod 4) * 15
                    ' Region 2 uses a 12-hour clock: hour 0 shows as 12 AM, hours above 12 lose 12
                    ' and take PM, and all other hours take AM.
                    If My.Settings.SelectedRegion = 2 Then
                        If Hours = 0 Then
                            txtStopTijd1.Text = "12:" & Strings.Right("0" & Minutes, 2) & " AM"
                        Else
                            If Hours > 12 Then
                                txtStopTijd1.Text = Hours - 12 & ":" & Strings.Right("0" & Minutes, 2) & " PM"
                            Else
                                txtStopTijd1.Text = Hours & ":" & Strings.Right("0" & Minutes, 2) & " AM"
                            End If
                        End If
                    Else
                        txtStopTijd1.Text = Strings.Right("0" & Hours, 2) & ":" & Strings.Right("0" & Minutes, 2)
                    End If
                    ' A period ends where the next one starts, so each stop time is copied as the
                    ' next start time.
                    txtStartTijd2.Text = txtStopTijd1.Text

                    Hours = trbTijd2.Value \ 4 + 15
                    If Hours >= 24 Then
                        Hours = Hours - 24
                    End If
                    Minutes = (trbTijd2.Value Mod 4) * 15
                    If My.Settings.SelectedRegion = 2 Then
                        If Hours = 0 Then
                            txtStopTijd2.Text = "12:" & Strings.Right("0" & Minutes, 2) & " AM"
                        Else
                            If Hours > 12 Then
                                txtStopTijd2.Text = Hours - 12 & ":" & Strings.Right("0" & Minutes, 2) & " PM"
                            Else
                                txtStopTijd2.Text = Hours & ":" & Strings.Right("0" & Minutes, 2) & " AM"
                            End If
                        End If
                    Else
                        txtStopTijd2.Text = Strings.Right("0" & Hours, 2) & ":" & Strings.Right("0" & Minutes, 2)
                    End If
                    txtStartTijd3.Text = txtStopTijd2.Text

                    Hours = trbTijd3.Value \ 4 + 15
                    If Hours >= 24 Then
                        Hours = Hours - 24
                    End If
                    Minutes = (trbTijd3.Value Mod 4) * 15
                    If My.Settings.SelectedRegion = 2 Then
                        If Hours = 0 Then
                            txtStopTijd3.Text = "12:" & Strings.Right("0" & Minutes, 2) & " AM"
                        Else
                            If Hours > 12 Then
                                txtStopTijd3.Text = Hours - 12 & ":" & Strings.Right("0" & Minutes, 2) & " PM"
                            Else
                                txtStopTijd3.Text = Hours & ":" & Strings.Right("0" & Minutes, 2) & " AM"
                            End If
                        End If
                    Else
                        txtStopTijd3.Text = Strings.Right("0" & Hours, 2) & ":" & Strings.Right("0" & Minutes, 2)
                    End If
                    txtStartTijd4.Text = txtStopTijd3.Text

                    Hours = trbTijd4.Value \ 4 + 15
                    If Hours >= 24 Then
                        Hours = Hours - 24
                    End If
                    Minutes = (trbTijd4.Value Mod 4) * 15
                    If My.Settings.SelectedRegion = 2 Then
                        If Hours = 0 Then
                            txtStopTijd4.Text = "12:" & Strings.Right("0" & Minutes, 2) & " AM"
                        Else
                            If Hours > 12 Then
                                txtStopTijd4.Text = Hours - 12 & ":" & Strings.Right("0" & Minutes, 2) & " PM"
                            Else
                                txtStopTijd4.Text = Hours & ":" & Strings.Right("0" & Minutes, 2) & " AM"
                            End If
                        End If
                    Else
                        txtStopTijd4.Text = Strings.Right("0" & Hours, 2) & ":" & Strings.Right("0" & Minutes, 2)
                    End If
                    txtStartTijd5.Text = txtStopTijd4.Text
                End If
            Else
                ' A wrong-length record sets the flag without a message and without changing any
                ' control.
                LampTypeError = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the Data row whose name (column 2) equals the lamp type text, searching rows 1 to
    ''' 100.
    ''' </summary>
    Private Function GetLampTypeIndex() As Integer
        Dim r, LampTypeIndex As Integer
        If cmbLampType.Text <> "" Then
            For r = 1 To 100
                If Data(r, 2) = cmbLampType.Text Then
                    Exit For
                End If
            Next
            ' Running past row 100 counts as not found. Returning early or having empty text gives
            ' index 0.
            If r > 100 Then
                MsgBox(Language(SelectedApplicationLanguage, 36))
                Exit Function
            End If
            LampTypeIndex = r
        End If
        Return LampTypeIndex
    End Function

    'Save data
    Private Sub SaveAllDataToFile()
        ' Nothing is built or written unless ValidDataSelected approves the current input.
        If False = ValidDataSelected() Then Exit Sub
        Dim LampTypeIndex As Integer = GetLampTypeIndex()
        Dim d1, d2, d3, d4, d5 As Integer
        ' Database 0 reads Data, 2 reads Data2, and any other id reads Data1. The column is 2 +
        ' percentage / 5 (50% gives column 12), and the value is doubled to match the halving on
        ' load.
        If CurrentDataBaseID = 0 Then
            d1 = Data(LampTypeIndex, 2 + (CInt(txtPercentage1.Text) / 5)) * 2
            d2 = Data(LampTypeIndex, 2 + (CInt(txtPercentage2.Text) / 5)) * 2
            d3 = Data(LampTypeIndex, 2 + (CInt(txtPercentage3.Text) / 5)) * 2
            d4 = Data(LampTypeIndex, 2 + (CInt(txtPercentage4.Text) / 5)) * 2
            d5 = Data(LampTypeIndex, 2 + (CInt(txtPercentage5.Text) / 5)) * 2
        ElseIf CurrentDataBaseID = 2 Then
            d1 = Data2(LampTypeIndex, 2 + (CInt(txtPercentage1.Text) / 5)) * 2
            d2 = Data2(LampTypeIndex, 2 + (CInt(txtPercentage2.Text) / 5)) * 2
            d3 = Data2(LampTypeIndex, 2 + (CInt(txtPercentage3.Text) / 5)) * 2
            d4 = Data2(LampTypeIndex, 2 + (CInt(txtPercentage4.Text) / 5)) * 2
            d5 = Data2(LampTypeIndex, 2 + (CInt(txtPercentage5.Text) / 5)) * 2
        Else
            d1 = Data1(LampTypeIndex, 2 + (CInt(txtPercentage1.Text) / 5)) * 2
            d2 = Data1(LampTypeIndex, 2 + (CInt(txtPercentage2.Text) / 5)) * 2
            d3 = Data1(LampTypeIndex, 2 + (CInt(txtPercentage3.Text) / 5)) * 2
            d4 = Data1(LampTypeIndex, 2 + (CInt(txtPercentage4.Text) / 5)) * 2
            d5 = Data1(LampTypeIndex, 2 + (CInt(txtPercentage5.Text) / 5)) * 2
        End If
        ' Inverse of the load formula. Step 0 is 15:00 and 540 minutes is nine hours, so the value
        ' is minutes from midnight plus 2048 minus O; step 36 (midnight) stores 2048 - O.
        Dim t1 As Integer = 2048 + trbTijd1.Value * 15 - 540 - O
        Dim t2 As Integer = 2048 + trbTijd2.Value * 15 - 540 - O
        Dim t3 As Integer = 2048 + trbTijd3.Value * 15 - 540 - O
        Dim t4 As Integer = 2048 + trbTijd4.Value * 15 - 540 - O
        ' The name is padded with dashes and cut to 16 characters. The shape code always comes
        ' from Data column 1, whatever database supplied the levels, and the offset index and
        ' "FFFF" close the record.
        Dim MakeBestand = Mid(txtDimregime.Text & "------------------", 1, 16) & "," & ConvertToHex2(d1) & "," & ConvertToHex3(t1) & "," & ConvertToHex2(d2) & "," & ConvertToHex3(t2) & "," & ConvertToHex2(d3) & "," & ConvertToHex3(t3) & "," & ConvertToHex2(d4) & "," & ConvertToHex3(t4) & "," & ConvertToHex2(d5) & "," & ConvertToHex2(Data(LampTypeIndex, 1)) & ConvertToHex2(OIndex) & "FFFF" & vbCr
        Dim Counter As Integer
        Dim SingleChar As Char
        Dim ASCIIvalue As Integer
        ' The file name is the first 16 record characters, with everything except space, digits
        ' and ASCII letters replaced by "-": "Road A/B" becomes "Road A-B--------".
        Name = ""
        For Counter = 1 To 16
            SingleChar = Mid(MakeBestand, Counter, 1)
            ASCIIvalue = Asc(SingleChar)
            Select Case ASCIIvalue
                Case 32, 48 To 57, 65 To 90, 97 To 122
                    Name = Name & SingleChar
                Case Else
                    Name = Name & "-"
            End Select
        Next
        Dim ReadOnlyCheck As New IO.FileInfo("C:\DynadimmerDimmingShapes\" & Name & ".dta")
        ' A read-only file is overwritten only during a curve conversion, by clearing the
        ' attribute, writing and setting it again; otherwise a message is shown and nothing is
        ' written.
        If ReadOnlyCheck.Exists = True And ReadOnlyCheck.IsReadOnly = True Then
            If DimmingCurveConvert = False Then
                MsgBox(Language(SelectedApplicationLanguage, 86))
            Else
                ReadOnlyCheck.IsReadOnly = False
                My.Computer.FileSystem.WriteAllText("C:\DynadimmerDimmingShapes\" & Name & ".dta", Mid(MakeBestand, 1, 66) & vbCrLf, False)
                ReadOnlyCheck.IsReadOnly = True
            End If
        Else
            ' An existing file is overwritten only after a Yes answer, and only while
            ' SaveIndicator is True; with no file, or with SaveIndicator False, the record is
            ' written without asking.
            If ReadOnlyCheck.Exists = True And SaveIndicator = True Then
                If MessageBox.Show(Language(SelectedApplicationLanguage, 87), Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    My.Computer.FileSystem.WriteAllText("C:\DynadimmerDimmingShapes\" & Name & ".dta", Mid(MakeBestand, 1, 66) & vbCrLf, False)
                    If cbReadOnly.Checked = True Then
                        ReadOnlyCheck.IsReadOnly = True
                    End If
                End If
            Else
                ' WriteAllText with append False replaces any earlier content, and Mid(…, 1, 66)
                ' keeps the whole record because it is shorter than 66 characters.
                My.Computer.FileSystem.WriteAllText("C:\DynadimmerDimmingShapes\" & Name & ".dta", Mid(MakeBestand, 1, 66) & vbCrLf, False)
                If cbReadOnly.Checked = True Then
                    Dim Protect As New IO.FileInfo("C:\DynadimmerDimmingShapes\" & Name & ".dta")
                    Protect.IsReadOnly = True
                End If
                ' Setting SaveIndicator here makes later saves to an existing file ask for
                ' confirmation.
                SaveIndicator = True
            End If
        End If
        ' Conversion mode lasts for one save: it reports completion and clears the flag.
        If DimmingCurveConvert = True Then
            MsgBox("Convert Finished!")
            DimmingCurveConvert = False
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        SaveAllDataToFile()
    End Sub

    ''' <summary>
    ''' Finds the selected lamp's Data row and stores it in LampTypeRow, places the minimum-level
    ''' marker, then adds up the dimmed and undimmed yearly consumption into the saving labels.
    ''' </summary>
    Private Sub Calculate_Besparing()
        Dim iLampTypeIndex As Integer
        If cmbLampType.Text = "" Then
            pnlMinimum.Visible = False
            Exit Sub
        Else
            ' Running past row 100 counts as not found, and the minimum-level panel is then hidden.
            For iLampTypeIndex = 1 To 100
                If Data(iLampTypeIndex, 2) = cmbLampType.Text Then
                    Exit For
                End If
            Next
            If iLampTypeIndex > 100 Then
                pnlMinimum.Visible = False
                Exit Sub
            Else
                pnlMinimum.Visible = True
                LampTypeRow = iLampTypeIndex
            End If
        End If
        Dim Minimum, Maximum As Integer
        ' Scans level columns 3 to 22 for the first column whose next value is higher, which marks
        ' the lowest usable dim level.
        pnlMinimum.Height = 1
        pnlMinimum.Left = pnlOmtrek.Left
        pnlMinimum.Width = pnlOmtrek.Width
        For iLampTypeIndex = 3 To 22
            Minimum = Data(LampTypeRow, iLampTypeIndex)
            Maximum = Data(LampTypeRow, iLampTypeIndex + 1)
            If Minimum < Maximum Then
                Exit For
            End If
        Next
        ' If no rise is found, or the rise is at column 22, the marker sits one tenth above the
        ' bottom. Otherwise it rises (column - 2) twentieths; a rise at column 5 gives 3/20 of the
        ' height and 15 percent.
        If iLampTypeIndex >= 22 Then
            pnlMinimum.Top = pnlOmtrek.Top + pnlOmtrek.Height - (pnlOmtrek.Height / 10)
        Else
            pnlMinimum.Top = pnlOmtrek.Top + pnlOmtrek.Height - (pnlOmtrek.Height / 20 * (iLampTypeIndex - 2))
        End If
        MinimumDimLevelPercentage = (iLampTypeIndex - 2) / 2 * 10

        Dim PV1, PV2, PV3, PV4, PV5 As Integer
        Dim PV6, PV7, PV8, PV9, PV10 As Integer
        ' Power values sit 20 columns after the level columns, so 50% reads column 32. Column 42
        ' is used for all five periods as the undimmed reference.
        PV1 = Data(LampTypeRow, 2 + (CInt(txtPercentage1.Text) / 5) + 20)
        PV2 = Data(LampTypeRow, 2 + (CInt(txtPercentage2.Text) / 5) + 20)
        PV3 = Data(LampTypeRow, 2 + (CInt(txtPercentage3.Text) / 5) + 20)
        PV4 = Data(LampTypeRow, 2 + (CInt(txtPercentage4.Text) / 5) + 20)
        PV5 = Data(LampTypeRow, 2 + (CInt(txtPercentage5.Text) / 5) + 20)
        PV6 = Data(LampTypeRow, 42)
        PV7 = Data(LampTypeRow, 42)
        PV8 = Data(LampTypeRow, 42)
        PV9 = Data(LampTypeRow, 42)
        PV10 = Data(LampTypeRow, 42)
        Dim PV11, PV12 As Double
        PV11 = 0
        PV12 = 0
        ' Each step T adds its period's power weighted by C(T). Periods are bounded by the four
        ' time trackbars, and the last period stops before T = 76, so step 76 adds nothing.
        For T = 0 To 76
            If T < trbTijd1.Value Then PV11 = PV11 + (PV1 * C(T)) : PV12 = PV12 + (PV6 * C(T))
            If T >= trbTijd1.Value And T < trbTijd2.Value Then PV11 = PV11 + (PV2 * C(T)) : PV12 = PV12 + (PV7 * C(T))
            If T >= trbTijd2.Value And T < trbTijd3.Value Then PV11 = PV11 + (PV3 * C(T)) : PV12 = PV12 + (PV8 * C(T))
            If T >= trbTijd3.Value And T < trbTijd4.Value Then PV11 = PV11 + (PV4 * C(T)) : PV12 = PV12 + (PV9 * C(T))
            If T >= trbTijd4.Value And T < 76 Then PV11 = PV11 + (PV5 * C(T)) : PV12 = PV12 + (PV10 * C(T))
        Next T
        ' Dividing by 4 turns quarter-hour steps into hours, and multiplying by 365 gives a year;
        ' the further division by 100 happens again when the labels are filled.
        PV11 = (CLng(PV11) \ 4) * 365 / 100
        PV12 = (CLng(PV12) \ 4) * 365 / 100
        ' A zero undimmed total would divide by zero in the percentage below, so every result
        ' label shows 0 instead.
        If CInt(PV12) = 0 Then
            lblMax.Text = 0
            lblDim.Text = 0
            lblBesparing.Text = 0
            lblProcentueel.Text = 0
            If (txtCost.Text = "") = False And (txtCost.Text = ".") = False Then
                lblTotalSavingCost.Text = 0
            End If
        Else
            lblMax.Text = CInt(CLng(PV12) \ 100)
            lblDim.Text = CInt(CLng(PV11) \ 100)
            lblBesparing.Text = CInt(CLng(PV12 - PV11) \ 100)
            ' The saving is computed in tenths of a percent and a decimal point is put before the
            ' last digit: PV12 = 2000 and PV11 = 1500 give 500 * 1000 \ 2000 = 250, shown as
            ' "25.0"; a single digit 7 shows as "0.7".
            Dim Besparing As String = CInt(PV12 - PV11) * 1000 \ CInt(PV12)
            If Len(Besparing) > 1 Then
                lblProcentueel.Text = Strings.Left(Besparing, Len(Besparing) - 1) & "." & Strings.Right(Besparing, 1)
            Else
                lblProcentueel.Text = "0." & Strings.Right(Besparing, 1)
            End If
            ' The cost is applied only when the cost box holds more than an empty string or a lone
            ' ".".
            If (txtCost.Text = "") = False And (txtCost.Text = ".") = False Then
                lblTotalSavingCost.Text = lblBesparing.Text * Val(txtCost.Text)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Choosing a lamp type by hand switches back to the Data table before recalculating the
    ''' saving.
    ''' </summary>
    Private Sub cmbLampType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbLampType.SelectedIndexChanged
        CurrentDataBaseID = 0
        Calculate_Besparing()
    End Sub

    ''' <summary>
    ''' Every resize of the form lays out its controls again through AdjustForm.
    ''' </summary>
    Private Sub frmDynaDimmer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        AdjustForm()
    End Sub

End Class
