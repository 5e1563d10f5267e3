' Loads a dimming regime from the first line of a .dta file named by ofilename into the form's
' controls. The line gets two leading spaces and must then be 58 characters long. Fixed positions
' in it hold hexadecimal fields for a midnight offset, a lamp code, five levels and four switch
' times; these are matched against the MidNightOffset and Data tables or turned into trackbar
' positions. The trackbars must be set before AdjustTrackBars, AdjustGrafiek and the rebuild of
' the time boxes, all of which read them. Failures flagged in LampTypeError end in one message,
' and a nonzero CurrentDataBaseID leads to an offer to re-save through SaveAllDataToFile.
Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

    Private LampTypeRow As Integer

    Public Sub OpenExistingFile()

        Dim k As Integer
        Dim a As Integer
        Dim Hours As Integer
        Dim TimeStep As Integer
        Dim Minutes As Integer
        Dim LampCode As Integer
        Dim OriginalDimRegime As String

        ' An empty ofilename makes the method do nothing, with no message.
        If ofilename <> "" Then
            Dim SR As New IO.StreamReader(ofilename)
            ' InStr returns a position, so any path containing ".dta" anywhere passes, not only
            ' one ending in it.
            If InStr(ofilename, ".dta") Then ' For *.dta files
                ' Only the first line is read, and the reader is closed before any parsing, so the
                ' file is not held open while the controls are filled.
                OriginalDimRegime = SR.ReadLine()
                ReadedDimRegime = OriginalDimRegime
                SR.Close()
                ' The two padding spaces shift every Mid position below by two, so the
                ' 58-character check means the stored line must be 56 characters.
                OriginalDimRegime = "  " & OriginalDimRegime
                If Len(OriginalDimRegime) <> 58 Then
                    LampTypeError = True
                Else
                    Dim OriginalFileInfo As New IO.FileInfo(ofilename)
                    ' The Read-only checkbox copies the file's own attribute.
                    If OriginalFileInfo.IsReadOnly Then  ' check the file attributes on read only
                        cbReadOnly.Checked = True
                    Else
                        cbReadOnly.Checked = False
                    End If

                    ' Characters 53-54 of the padded line, which are file characters 51-52, are
                    ' read as hex and looked up in column 1 of MidNightOffset.
                    k = CInt(HexToInt(Mid(OriginalDimRegime, 53, 2)))

                    For a = 1 To UBound(MidNightOffset, 1)
                        ' A Nothing row ends the search and pushes a to 256, which sends it to the
                        ' fallback below.
                        If MidNightOffset(a, 1) Is Nothing Then
                            a = 256
                            Exit For
                        Else
                            If CDbl(MidNightOffset(a, 1)) = k Then Exit For
                        End If
                    Next

                    ' Row 22 is used whenever the search reached the last row or beyond. The
                    ' stored value minus one is the combo index, so a stored 5 selects index 4.
                    If a >= UBound(MidNightOffset, 1) Then
                        cmbMidnightOffset.SelectedIndex = CInt(CDbl(MidNightOffset(22, 1)) - 1)
                    Else
                        cmbMidnightOffset.SelectedIndex = CInt(CDbl(MidNightOffset(a, 1)) - 1)
                    End If

                    ' Codes above 100 are replaced by 1 before the table lookup.
                    LampCode = CInt(HexToInt(Mid(OriginalDimRegime, 51, 2)))
                    If LampCode > 100 Then LampCode = 1

                    ' With no match the loop leaves a at 102. The test below only fills the lamp
                    ' name for rows 1 to 100.
                    For a = 1 To 101
                        If CDbl(Data(a, 1)) = LampCode Then
                            Exit For
                        End If
                    Next

                    If a > 100 Then
                        cmbLampType.Text = ""
                    Else
                        cmbLampType.Text = Data(a, 2)
                    End If

                    ' The level and time parsing only runs if LampTypeError is still False after
                    ' this call.
                    Call CheckDimmingShapeData(LampCode, OriginalDimRegime, 13) 'check data used generate dimming shape
                    If LampTypeError = False Then
                        If LampCode > 100 Then LampCode = 1
                        ' Level fields are two hex digits at 20, 27, 34, 41 and 48, seven
                        ' characters apart, halved by integer division. For example "28" is 40,
                        ' which becomes 20 before CalculateValue.
                        trbNiveau1.Value = CalculateValue(LampCode, CInt(HexToInt(Mid(OriginalDimRegime, 20, 2)) \ 2))
                        trbNiveau2.Value = CalculateValue(LampCode, CInt(HexToInt(Mid(OriginalDimRegime, 27, 2)) \ 2))
                        trbNiveau3.Value = CalculateValue(LampCode, CInt(HexToInt(Mid(OriginalDimRegime, 34, 2)) \ 2))
                        trbNiveau4.Value = CalculateValue(LampCode, CInt(HexToInt(Mid(OriginalDimRegime, 41, 2)) \ 2))
                        trbNiveau5.Value = CalculateValue(LampCode, CInt(HexToInt(Mid(OriginalDimRegime, 48, 2)) \ 2))

                        ' Each time field is the three hex digits just after a level field, at 23,
                        ' 30, 37 and 44. It is shifted by -2048 + O + 540 and divided into
                        ' 15-minute steps. A raw 2048 with O at 0 gives 540 \ 15 = 36. A step
                        ' outside the trackbar range becomes 0.
                        TimeStep = CInt((HexToInt(Mid(OriginalDimRegime, 23, 3)) - 2048 + O + 540) \ 15)
                        If TimeStep < trbTijd1.Minimum Or TimeStep > trbTijd1.Maximum Then
                            trbTijd1.Value = 0
                        Else
                            trbTijd1.Value = TimeStep
                        End If

                        TimeStep = CInt((HexToInt(Mid(OriginalDimRegime, 30, 3)) - 2048 + O + 540) \ 15)
                        If TimeStep < trbTijd2.Minimum Or TimeStep > trbTijd2.Maximum Then
                            trbTijd2.Value = 0
                        Else
                            trbTijd2.Value = TimeStep
                        End If

                        TimeStep = CInt((HexToInt(Mid(OriginalDimRegime, 37, 3)) - 2048 + O + 540) \ 15)
                        If TimeStep < trbTijd3.Minimum Or TimeStep > trbTijd3.Maximum Then
                            trbTijd3.Value = 0
                        Else
                            trbTijd3.Value = TimeStep
                        End If

                        TimeStep = CInt((HexToInt(Mid(OriginalDimRegime, 44, 3)) - 2048 + O + 540) \ 15)
                        If TimeStep < trbTijd4.Minimum Or TimeStep > trbTijd4.Maximum Then
                            trbTijd4.Value = 0
                        Else
                            trbTijd4.Value = TimeStep
                        End If

                        ' Position 3 for 16 characters is the first 16 characters of the file
                        ' line.
                        txtDimregime.Text = Mid(OriginalDimRegime, 3, 16)
                        ' The shown percentage is the trackbar value times five, so 20 shows 100.
                        txtPercentage1.Text = trbNiveau1.Value * 5
                        txtPercentage2.Text = trbNiveau2.Value * 5
                        txtPercentage3.Text = trbNiveau3.Value * 5
                        txtPercentage4.Text = trbNiveau4.Value * 5
                        txtPercentage5.Text = trbNiveau5.Value * 5

                        Call AdjustTrackBars()
                        Call AdjustGrafiek()
                        ' Step 0 stands for 15:00 and each step adds 15 minutes, wrapping past
                        ' midnight. Step 37 gives 9 + 15 = 24, which wraps to 0, with minutes 1 *
                        ' 15, so "00:15", or "12:15 AM" in region 2.
                        Hours = (trbTijd1.Value \ 4) + 15
                        If Hours >= 24 Then Hours = Hours - 24
                        Minutes = (trbTijd1.Value Mod 4) * 15
                        ' Region 2 uses a 12-hour clock: hour 0 shows as 12 AM and hours above 12
                        ' drop by 12 with PM.
                        If My.Settings.SelectedRegion = 2 Then
                            If Hours = 0 Then
                                txtStopTijd1.Text = "12" & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            ElseIf Hours > 12 Then
                                txtStopTijd1.Text = CStr(Hours - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " PM"
                            Else
                                txtStopTijd1.Text = CStr(Hours) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            End If
                        Else
                            txtStopTijd1.Text = Microsoft.VisualBasic.Right("0" & CStr(Hours), 2) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2)
                        End If

                        ' Each segment starts where the previous one stops, so its start box
                        ' copies the stop text. The same formatting repeats for trackbars 2 to 4.
                        txtStartTijd2.Text = txtStopTijd1.Text
                        Hours = (trbTijd2.Value \ 4) + 15
                        If Hours >= 24 Then Hours = Hours - 24
                        Minutes = (trbTijd2.Value Mod 4) * 15
                        If My.Settings.SelectedRegion = 2 Then
                            If Hours = 0 Then
                                txtStopTijd2.Text = "12" & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            ElseIf Hours > 12 Then
                                txtStopTijd2.Text = CStr(Hours - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " PM"
                            Else
                                txtStopTijd2.Text = CStr(Hours) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            End If
                        Else
                            txtStopTijd2.Text = Microsoft.VisualBasic.Right("0" & CStr(Hours), 2) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2)
                        End If
                        txtStartTijd3.Text = txtStopTijd2.Text
                        Hours = (trbTijd3.Value \ 4) + 15
                        If Hours >= 24 Then Hours = Hours - 24
                        Minutes = (trbTijd3.Value Mod 4) * 15
                        If My.Settings.SelectedRegion = 2 Then
                            If Hours = 0 Then
                                txtStopTijd3.Text = "12" & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            ElseIf Hours > 12 Then
                                txtStopTijd3.Text = CStr(Hours - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " PM"
                            Else
                                txtStopTijd3.Text = CStr(Hours) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            End If
                        Else
                            txtStopTijd3.Text = Microsoft.VisualBasic.Right("0" & CStr(Hours), 2) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2)
                        End If

                        txtStartTijd4.Text = txtStopTijd3.Text
                        Hours = (trbTijd4.Value \ 4) + 15
                        If Hours >= 24 Then Hours = Hours - 24
                        Minutes = (trbTijd4.Value Mod 4) * 15
                        If My.Settings.SelectedRegion = 2 Then
                            If Hours = 0 Then
                                txtStopTijd4.Text = "12" & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            ElseIf Hours > 12 Then
                                txtStopTijd4.Text = CStr(Hours - 12) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " PM"
                            Else
                                txtStopTijd4.Text = CStr(Hours) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2) & " AM"
                            End If
                        Else
                            txtStopTijd4.Text = Microsoft.VisualBasic.Right("0" & CStr(Hours), 2) & ":" & Microsoft.VisualBasic.Right("0" & CStr(Minutes), 2)
                        End If
                        txtStartTijd5.Text = txtStopTijd4.Text

                    End If
                End If

                ' The error is shown once and then cleared, so the next open does not inherit it.
                If LampTypeError Then
                    MessageBox.Show(Language(SelectedApplicationLanguage, 82))
                    LampTypeError = False
                Else
                    ' CurrentDataBaseID is not assigned in this method; it arrives from earlier
                    ' state or from the calls above.
                    If CurrentDataBaseID <> 0 Then
                        If MessageBox.Show("Current dimming shape was generated with an older dynadimmer software version (v1.x or v2.x). It is recommanded to upgrade this dimming shape to latest version. This new dynadimmer software version is using more accurate dim level.", Language(SelectedApplicationLanguage, 81), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                            ' On Yes the ID and flags are reset before the file is written again,
                            ' so the condition that raised this prompt no longer holds afterwards.
                            CurrentDataBaseID = 0
                            SaveIndicator = False
                            DimmingCurveConvert = True
                            Call SaveAllDataToFile()
                        End If
                    End If
                End If
            Else
                ' A path without ".dta" still opened a reader, so it is closed here before the
                ' language message is shown.
                SR.Close()
                MsgBox(Language(SelectedApplicationLanguage, 91))
            End If
        End If
    End Sub

End Class
