' Edits a schedule of five consecutive time segments, each with a level percentage, and draws it
' as side-by-side panel pairs scaled to fit pnlOmtrek. Four time trackbars count quarter-hour
' steps from 3:00 PM, and the shared stop-time formatting turns a step into a 12-hour label. Every
' scroll handler updates its label, calls AdjustTrackBars to keep trbTijd2 from falling behind
' trbTijd1, and then calls AdjustGrafiek to resize the panels. UpdateGraphWithNewValues fills the
' same controls from a fixed-layout received string, using HexToInt and a lamp-type lookup in
' Data. CalculateValue sets the LampTypeError flag, and UpdateGraphWithNewValues and
' cmdBrowse_Click report that flag once and then clear it.
Partial Public Class frmChronosense
    Inherits System.Windows.Forms.Form

    Friend WithEvents pbxDynamicom As System.Windows.Forms.PictureBox

    Private Sub trbNiveau4_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbNiveau4.Scroll
        ' The value goes through GetMinimumDimLevelPercentage before anything else, so both the
        ' label and the graph use the adjusted value.
        trbNiveau4.Value = GetMinimumDimLevelPercentage(trbNiveau4.Value)
        ' Each trackbar step is 5 percent, so a value of 20 shows 100 and a value of 10 shows 50.
        txtPercentage4.Text = trbNiveau4.Value * 5
        AdjustGrafiek()
    End Sub
    Private Sub trbNiveau5_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbNiveau5.Scroll
        trbNiveau5.Value = GetMinimumDimLevelPercentage(trbNiveau5.Value)
        txtPercentage5.Text = trbNiveau5.Value * 5
        AdjustGrafiek()
    End Sub
    Private Sub trbTijd1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTijd1.Scroll
        Dim h As Integer
        Dim minuut As Integer
        ' Each step is a quarter hour counted from 15:00, and 24 is subtracted on wrapping. For
        ' example, a value of 10 gives hour 17 and minute 30, shown as "5:30 PM", and the end
        ' value 76 gives 34 - 24 = 10, shown as "10:00 AM".
        h = trbTijd1.Value \ 4 + 15
        If h >= 24 Then h = h - 24
        minuut = (trbTijd1.Value Mod 4) * 15
        If h = 0 Then
            ' Hour 0 is shown as 12 AM. Strings.Right pads the minute to two digits, so 0 becomes
            ' "00".
            txtStopTijd1.Text = "12:" & Strings.Right("0" & minuut, 2) & " AM"
        ElseIf h > 12 Then
            txtStopTijd1.Text = (h - 12) & ":" & Strings.Right("0" & minuut, 2) & " PM"
        Else
            txtStopTijd1.Text = h & ":" & Strings.Right("0" & minuut, 2) & " AM"
        End If
        ' The end of segment 1 is also the start of segment 2, so the second start label mirrors
        ' this text.
        txtStartTijd2.Text = txtStopTijd1.Text
        ' Moving trbTijd1 past trbTijd2 drags trbTijd2 and its label along, and this must happen
        ' before AdjustGrafiek so the segment 2 width is not computed from a reversed pair.
        AdjustTrackBars()
        AdjustGrafiek()
    End Sub
    Private Sub trbTijd2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTijd2.Scroll
        Dim h As Integer
        Dim minuut As Integer
        h = trbTijd2.Value \ 4 + 15
        If h >= 24 Then h = h - 24
        minuut = (trbTijd2.Value Mod 4) * 15
        If h = 0 Then
            txtStopTijd2.Text = "12:" & Strings.Right("0" & minuut, 2) & " AM"
        ElseIf h > 12 Then
            txtStopTijd2.Text = (h - 12) & ":" & Strings.Right("0" & minuut, 2) & " PM"
        Else
            txtStopTijd2.Text = h & ":" & Strings.Right("0" & minuut, 2) & " AM"
        End If
        ' Moving the second stop time resets the rest of the profile. Level 2 goes to 10 (50
        ' percent) and levels 3 to 5 go to 20 (100 percent). With trbTijd3 and trbTijd4 both at
        ' the end value 76, segments 4 and 5 get zero width and segment 3 runs from trbTijd2 to
        ' the end.
        trbNiveau2.Value = 10
        trbNiveau3.Value = 20
        trbNiveau4.Value = 20
        trbNiveau5.Value = 20
        trbTijd3.Value = 76
        trbTijd4.Value = 76
        AdjustTrackBars()
        AdjustGrafiek()
    End Sub
    Private Sub trbTijd3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTijd3.Scroll
        Dim h As Integer
        Dim minuut As Integer
        h = trbTijd3.Value \ 4 + 15
        If h >= 24 Then h = h - 24
        minuut = (trbTijd3.Value Mod 4) * 15
        If h = 0 Then
            txtStopTijd3.Text = "12:" & Strings.Right("0" & minuut, 2) & " AM"
        ElseIf h > 12 Then
            txtStopTijd3.Text = (h - 12) & ":" & Strings.Right("0" & minuut, 2) & " PM"
        Else
            txtStopTijd3.Text = h & ":" & Strings.Right("0" & minuut, 2) & " AM"
        End If
        AdjustTrackBars()
        AdjustGrafiek()
    End Sub
    Private Sub trbTijd4_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbTijd4.Scroll
        Dim h As Integer
        Dim minuut As Integer
        h = trbTijd4.Value \ 4 + 15
        If h >= 24 Then h = h - 24
        minuut = (trbTijd4.Value Mod 4) * 15
        If h = 0 Then
            txtStopTijd4.Text = "12:" & Strings.Right("0" & minuut, 2) & " AM"
        ElseIf h > 12 Then
            txtStopTijd4.Text = (h - 12) & ":" & Strings.Right("0" & minuut, 2) & " PM"
        Else
            txtStopTijd4.Text = h & ":" & Strings.Right("0" & minuut, 2) & " AM"
        End If
        AdjustTrackBars()
        AdjustGrafiek()
    End Sub
    ''' <summary>
    ''' Only the first two time bars are ordered here. When trbTijd1 exceeds trbTijd2, the second
    ''' bar takes the first bar's value and the copied label, so no new formatting is needed.
    ''' </summary>
    Private Sub AdjustTrackBars()
        If trbTijd1.Value > trbTijd2.Value Then
            trbTijd2.Value = trbTijd1.Value
            txtStopTijd2.Text = txtStopTijd1.Text
        End If
    End Sub
    ''' <summary>
    ''' Each segment's width is its share of the 76-step range times pnlOmtrek.Width, so the five
    ''' widths add up to roughly the full width. For example, with a width of 380 and trbTijd1 at
    ''' 20, segment 1 is 100 pixels wide. Each Left is the running sum of the earlier widths, so
    ''' segments are laid out in order.
    ''' </summary>
    Private Sub AdjustGrafiek()
        ' The / operator yields a Double, which is rounded when assigned to the integer Width.
        ' Because each width is rounded separately, the total can differ by a pixel or so from
        ' pnlOmtrek.Width.
        pnlDim1.Width = pnlOmtrek.Width * trbTijd1.Value / 76
        pnlLicht1.Width = pnlOmtrek.Width * trbTijd1.Value / 76
        pnlDim2.Width = pnlOmtrek.Width * (trbTijd2.Value - trbTijd1.Value) / 76
        pnlLicht2.Width = pnlOmtrek.Width * (trbTijd2.Value - trbTijd1.Value) / 76
        pnlDim3.Width = pnlOmtrek.Width * (trbTijd3.Value - trbTijd2.Value) / 76
        pnlLicht3.Width = pnlOmtrek.Width * (trbTijd3.Value - trbTijd2.Value) / 76
        pnlDim4.Width = pnlOmtrek.Width * (trbTijd4.Value - trbTijd3.Value) / 76
        pnlLicht4.Width = pnlOmtrek.Width * (trbTijd4.Value - trbTijd3.Value) / 76
        pnlDim5.Width = pnlOmtrek.Width * (76 - trbTijd4.Value) / 76
        pnlLicht5.Width = pnlOmtrek.Width * (76 - trbTijd4.Value) / 76
        pnlDim1.Top = pnlOmtrek.Top - 30
        pnlDim1.Left = pnlOmtrek.Left - 30
        ' The Dim panel takes the upper share of the height that is not covered by the level
        ' percentage. The multiply runs before the integer divide, so with a height of 200 and a
        ' level of 10 (50 percent), 200 * 10 * 5 \ 100 = 100 and the Dim panel is 100 pixels high.
        pnlDim1.Height = pnlOmtrek.Height - pnlOmtrek.Height * trbNiveau1.Value * 5 \ 100
        ' The Licht panel starts right under its Dim panel and fills the rest, so the two panels
        ' of a segment together always equal pnlOmtrek.Height.
        pnlLicht1.Top = pnlOmtrek.Top - 30 + pnlDim1.Height
        pnlLicht1.Left = pnlOmtrek.Left - 30
        pnlLicht1.Height = pnlOmtrek.Height - pnlDim1.Height
        pnlDim2.Top = pnlOmtrek.Top - 30
        pnlDim2.Left = pnlOmtrek.Left - 30 + pnlDim1.Width
        pnlDim2.Height = pnlOmtrek.Height - pnlOmtrek.Height * trbNiveau2.Value * 5 \ 100
        pnlLicht2.Top = pnlOmtrek.Top - 30 + pnlDim2.Height
        pnlLicht2.Left = pnlOmtrek.Left - 30 + pnlDim1.Width
        pnlLicht2.Height = pnlOmtrek.Height - pnlDim2.Height
        pnlDim3.Top = pnlOmtrek.Top - 30
        pnlDim3.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width
        pnlDim3.Height = pnlOmtrek.Height - pnlOmtrek.Height * trbNiveau3.Value * 5 \ 100
        pnlLicht3.Top = pnlOmtrek.Top - 30 + pnlDim3.Height
        pnlLicht3.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width
        pnlLicht3.Height = pnlOmtrek.Height - pnlDim3.Height
        pnlDim4.Top = pnlOmtrek.Top - 30
        pnlDim4.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width
        pnlDim4.Height = pnlOmtrek.Height - pnlOmtrek.Height * trbNiveau4.Value * 5 \ 100
        pnlLicht4.Top = pnlOmtrek.Top - 30 + pnlDim4.Height
        pnlLicht4.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width
        pnlLicht4.Height = pnlOmtrek.Height - pnlDim4.Height
        pnlDim5.Top = pnlOmtrek.Top - 30
        pnlDim5.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width + pnlDim4.Width
        pnlDim5.Height = pnlOmtrek.Height - pnlOmtrek.Height * trbNiveau5.Value * 5 \ 100
        pnlLicht5.Top = pnlOmtrek.Top - 30 + pnlDim5.Height
        pnlLicht5.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width + pnlDim4.Width
        pnlLicht5.Height = pnlOmtrek.Height - pnlDim5.Height
        ' The picture box is pinned 5 pixels in from the bottom-right corner of pnlOmtrek, so it
        ' follows the outline whenever the graph is laid out.
        pbxDranovex.Left = pnlOmtrek.Left + pnlOmtrek.Width - pbxDranovex.Width - 5
        pbxDranovex.Top = pnlOmtrek.Top + pnlOmtrek.Height - pbxDranovex.Height - 5
        ' Calculate_Besparing and AdjustForm run after every redraw, so they see the trackbar
        ' values that were just applied.
        Calculate_Besparing()
        AdjustForm()
    End Sub

    ''' <summary>
    ''' The checks run in order and only the first failure shows its message. The result is True
    ''' only when the regime text is not empty, a lamp type is chosen and one of the three radio
    ''' buttons is checked.
    ''' </summary>
    Private Function ValidDataSelected()
        Dim ValidationOnLampTypeAndAddress As Boolean
        ValidationOnLampTypeAndAddress = True
        If txtDimregime.Text = "" Then
            ValidationOnLampTypeAndAddress = False
            MsgBox(Language(SelectedApplicationLanguage, 37))
        ElseIf cmbLampType.Text = "" Then
            ValidationOnLampTypeAndAddress = False
            MsgBox(Language(SelectedApplicationLanguage, 36))
        ElseIf RadioButton1.Checked = False And RadioButton2.Checked = False And RadioButton3.Checked = False Then
            ValidationOnLampTypeAndAddress = False
            MsgBox(Language(SelectedApplicationLanguage, 39))
        End If
        Return ValidationOnLampTypeAndAddress
    End Function

    ''' <summary>
    ''' Gives two hex digits for 0 to 255. For example, 200 gives 12 and 8, which become "C8". A
    ''' high nibble of 16 or more falls to the Case Else of GetHex and becomes "0".
    ''' </summary>
    Private Function ConvertToHex2(ByVal vWaarde As Integer) As String
        Dim RestWaarde As Integer
        Dim HelpString As String
        HelpString = ""
        RestWaarde = vWaarde \ 16
        HelpString = HelpString & GetHex(RestWaarde)
        RestWaarde = vWaarde Mod 16
        HelpString = HelpString & GetHex(RestWaarde)
        Return HelpString
    End Function
    ''' <summary>
    ''' Gives three hex digits for 0 to 4095 by splitting the value into the part above 256 and two
    ''' nibbles of the remainder. For example, 2748 gives 10, 11 and 12, which become "ABC".
    ''' </summary>
    Private Function ConvertToHex3(ByVal vWaarde As Integer) As String
        Dim RestWaarde1 As Integer
        Dim RestWaarde2 As Integer
        Dim HelpString As String
        HelpString = ""
        RestWaarde1 = vWaarde \ 256
        HelpString = HelpString & GetHex(RestWaarde1)
        RestWaarde1 = vWaarde Mod 256
        RestWaarde2 = RestWaarde1 \ 16
        HelpString = HelpString & GetHex(RestWaarde2)
        RestWaarde2 = RestWaarde1 Mod 16
        HelpString = HelpString & GetHex(RestWaarde2)
        Return HelpString
    End Function
    ''' <summary>
    ''' Maps 0 to 15 to one uppercase hex digit. Any other value, including negatives, becomes "0".
    ''' </summary>
    Public Function GetHex(ByVal vI As Integer) As String
        Dim Temphex As String
        Temphex = ""
        Select Case vI
            Case 0
                Temphex = "0"
            Case 1
                Temphex = "1"
            Case 2
                Temphex = "2"
            Case 3
                Temphex = "3"
            Case 4
                Temphex = "4"
            Case 5
                Temphex = "5"
            Case 6
                Temphex = "6"
            Case 7
                Temphex = "7"
            Case 8
                Temphex = "8"
            Case 9
                Temphex = "9"
            Case 10
                Temphex = "A"
            Case 11
                Temphex = "B"
            Case 12
                Temphex = "C"
            Case 13
                Temphex = "D"
            Case 14
                Temphex = "E"
            Case 15
                Temphex = "F"
            Case Else
                Temphex = "0"
        End Select
        Return Temphex
    End Function
    Public Function HexToInt(ByVal vHex As String) As Long
        Dim pHexString, pChar0, pChar1, pChar2, pChar3 As String
        Dim pInt0, pInt1, pInt2, pInt3 As Long
        Try

            ' Input longer than four characters returns 0 instead of being truncated.
            If Len(vHex) > 4 Then
                HexToInt = 0
                Exit Function
            End If
            ' Left-padding with zeros and keeping the last four characters lines every input up as
            ' four digits. For example, "1A" becomes "001A", which gives 16 * 1 + 10 = 26.
            pHexString = "0000" + vHex
            pHexString = Strings.Right(pHexString, 4)
            pChar3 = Mid(pHexString, 4, 1)
            pChar2 = Mid(pHexString, 3, 1)
            pChar1 = Mid(pHexString, 2, 1)
            pChar0 = Mid(pHexString, 1, 1)
            pInt0 = 0 : pInt1 = 0 : pInt2 = 0 : pInt3 = 0
            ' Each digit is checked against 0-9, A-F and a-f, so both cases are accepted. A
            ' character outside those ranges leaves its digit at 0 instead of raising an error.
            If "0" <= pChar0 And pChar0 <= "9" Then pInt0 = CInt(pChar0)
            If "A" <= pChar0 And pChar0 <= "F" Then pInt0 = 10 + Asc(pChar0) - 65
            If "a" <= pChar0 And pChar0 <= "f" Then pInt0 = 10 + Asc(pChar0) - 97
            If "0" <= pChar1 And pChar1 <= "9" Then pInt1 = CInt(pChar1)
            If "A" <= pChar1 And pChar1 <= "F" Then pInt1 = 10 + Asc(pChar1) - 65
            If "a" <= pChar1 And pChar1 <= "f" Then pInt1 = 10 + Asc(pChar1) - 97
            If "0" <= pChar2 And pChar2 <= "9" Then pInt2 = CInt(pChar2)
            If "A" <= pChar2 And pChar2 <= "F" Then pInt2 = 10 + Asc(pChar2) - 65
            If "a" <= pChar2 And pChar2 <= "f" Then pInt2 = 10 + Asc(pChar2) - 97
            If "0" <= pChar3 And pChar3 <= "9" Then pInt3 = CInt(pChar3)
            If "A" <= pChar3 And pChar3 <= "F" Then pInt3 = 10 + Asc(pChar3) - 65
            If "a" <= pChar3 And pChar3 <= "f" Then pInt3 = 10 + Asc(pChar3) - 97


            HexToInt = 4096 * pInt0 + 256 * pInt1 + 16 * pInt2 + pInt3
        Catch
            HexToInt = 0
        End Try
    End Function
    Private Sub UpdateGraphWithNewValues(ByVal ReceivedString As String)
        Dim lHelpCount As Integer
        Dim lLampType As Integer
        Dim lHelpTime1 As Integer
        Dim lHelpTime2 As Integer
        Dim lModeString As String
        Dim lHelpval As Integer
        ' The received string is read at fixed 1-based positions: the regime text at 1 to 16, the
        ' mode at 18 to 19, two three-digit hex times at 21 and 25, the lamp type at 29 to 30 and
        ' the value for MidnightOffsetIndexCount at 31 to 32. A lamp type above 100 is replaced by
        ' 1.
        lLampType = HexToInt(Mid(ReceivedString, 29, 2))
        If lLampType > 100 Then
            lLampType = 1
        End If
        If HexToInt(Mid(ReceivedString, 31, 2)) <= 255 Then
            MidnightOffsetIndexCount(HexToInt(Mid(ReceivedString, 31, 2)))
        Else
            MidnightOffsetIndexCount(5)
        End If
        ' The hex time is shifted by 2048, O and 540 and divided into 15-minute steps. A result
        ' outside the trackbar range sets the bar to 0 instead of throwing on assignment.
        lHelpval = (HexToInt(Mid(ReceivedString, 21, 3)) - 2048 + O + 540) \ 15
        If lHelpval < trbTijd1.Minimum Or lHelpval > trbTijd1.Maximum Then
            trbTijd1.Value = 0
        Else
            trbTijd1.Value = lHelpval
        End If
        lHelpval = (HexToInt(Mid(ReceivedString, 25, 3)) - 2048 + O + 540) \ 15
        If lHelpval < trbTijd2.Minimum Or lHelpval > trbTijd2.Maximum Then
            trbTijd2.Value = 0
        Else
            trbTijd2.Value = lHelpval
        End If
        ' The first 16 characters of the received string are shown as the regime text.
        txtDimregime.Text = Mid(ReceivedString, 1, 16)

        ' Only a match in rows 1 to 100 of Data fills the lamp-type box. With no match the counter
        ' ends past 100, and a match in row 101 is also treated as not found, so both cases leave
        ' the box empty.
        For lHelpCount = 1 To 101
            If Data(lHelpCount, 1) = lLampType Then
                Exit For
            End If
        Next
        If lHelpCount > 100 Then
            cmbLampType.Text = ""
        Else
            cmbLampType.Text = Data(lHelpCount, 2)
        End If

        ' The bars are ordered and drawn before the labels are formatted, so the labels show any
        ' value that AdjustTrackBars changed.
        AdjustTrackBars()
        AdjustGrafiek()
        lHelpTime1 = trbTijd1.Value \ 4 + 15
        If lHelpTime1 >= 24 Then lHelpTime1 = lHelpTime1 - 24
        lHelpTime2 = (trbTijd1.Value Mod 4) * 15
        If lHelpTime1 = 0 Then
            txtStopTijd1.Text = "12:" & Strings.Right("0" & lHelpTime2, 2) & " AM"
        ElseIf lHelpTime1 > 12 Then
            txtStopTijd1.Text = (lHelpTime1 - 12) & ":" & Strings.Right("0" & lHelpTime2, 2) & " PM"
        Else
            txtStopTijd1.Text = lHelpTime1 & ":" & Strings.Right("0" & lHelpTime2, 2) & " AM"
        End If
        txtStartTijd2.Text = txtStopTijd1.Text

        lHelpTime1 = trbTijd2.Value \ 4 + 15
        If lHelpTime1 >= 24 Then lHelpTime1 = lHelpTime1 - 24
        lHelpTime2 = (trbTijd2.Value Mod 4) * 15
        If lHelpTime1 = 0 Then
            txtStopTijd2.Text = "12:" & Strings.Right("0" & lHelpTime2, 2) & " AM"
        ElseIf lHelpTime1 > 12 Then
            txtStopTijd2.Text = (lHelpTime1 - 12) & ":" & Strings.Right("0" & lHelpTime2, 2) & " PM"
        Else
            txtStopTijd2.Text = lHelpTime1 & ":" & Strings.Right("0" & lHelpTime2, 2) & " AM"
        End If

        ' The two mode characters select one of three radio buttons. Any other code shows a
        ' message and clears all three, which later makes ValidDataSelected fail.
        lModeString = Mid(ReceivedString, 18, 2)
        If lModeString = "SO" Then
            RadioButton1.Checked = True
        ElseIf lModeString = "TS" Then
            RadioButton2.Checked = True
        ElseIf lModeString = "TO" Then
            RadioButton3.Checked = True
        Else
            MsgBox(Language(SelectedApplicationLanguage, 40))
            RadioButton1.Checked = False
            RadioButton2.Checked = False
            RadioButton3.Checked = False
        End If
        Calculate_Besparing()

        ' LampTypeError can be set by CalculateValue during the work above. It is reported once
        ' here and then reset, so a later check does not repeat the message.
        If Me.LampTypeError = True Then
            MessageBox.Show(Language(SelectedApplicationLanguage, 82)) 'Cannot find LampType in lookup database!
            Me.LampTypeError = False
        End If


    End Sub
    ''' <summary>
    ''' Finds the lamp type's row in Data and scans columns 3 to 23 for the last column equal to
    ''' vValue before the next column differs, returning that column minus 2. For example, a match
    ''' at column 5 returns 3. If the row is not found, or the scan runs past column 22, the result
    ''' is 20 and LampTypeError is set.
    ''' </summary>
    Private Function CalculateValue(ByVal vLamptype As Integer, ByVal vValue As Integer) As Integer
        Dim lHelpNumber As Integer
        Dim lLampTypeRowCount As Integer

        For lLampTypeRowCount = 1 To 101
            If Data(lLampTypeRowCount, 1) = vLamptype Then
                Exit For
            End If
        Next
        If lLampTypeRowCount > 100 Then
            CalculateValue = 20
            Me.LampTypeError = True
        Else
            For lHelpNumber = 3 To 23
                ' An empty next column ends the scan and sets LampTypeError, but the current
                ' column is still used for the result unless it is beyond 22.
                If Data(lLampTypeRowCount, lHelpNumber + 1) = "" Then
                    Me.LampTypeError = True
                    Exit For
                ElseIf Data(lLampTypeRowCount, lHelpNumber) = vValue And Data(lLampTypeRowCount, lHelpNumber + 1) <> vValue Then
                    Exit For
                End If
            Next
            If lHelpNumber > 22 Then
                CalculateValue = 20
                Me.LampTypeError = True
            Else
                CalculateValue = lHelpNumber - 2
            End If
        End If
    End Function

    ''' <summary>
    ''' Removes every occurrence of vChar from vString in place, using a text compare so case is
    ''' ignored. When vChar is Chr(27), the character after each occurrence is removed as well,
    ''' except when the occurrence is the last character.
    ''' </summary>
    Private Sub DeleteChar(ByRef vString As String, ByVal vChar As String)
        Dim lWaarde As Boolean
        Dim lposSpace As Long
        Dim lStringlength As Long

        lStringlength = Len(vString)
        lposSpace = InStr(1, vString, vChar, vbTextCompare)
        lWaarde = (lStringlength > 0) And (Not (lposSpace = 0))

        Do While lWaarde
            If lposSpace = 1 Then
                If vChar <> Chr(27) Then
                    vString = Strings.Right(vString, lStringlength - 1)
                ElseIf lStringlength > 1 Then
                    vString = Strings.Right(vString, lStringlength - 2)
                End If
            End If
            ' A match strictly inside the string is cut out by joining the part before it with the
            ' part after it. For Chr(27), one more character is dropped from the right-hand part.
            If (lposSpace > 1) And (lposSpace < lStringlength) Then
                If vChar <> Chr(27) Then
                    vString = Strings.Left(vString, lposSpace - 1) + Strings.Right(vString, lStringlength - lposSpace)
                Else
                    vString = Strings.Left(vString, lposSpace - 1) + Strings.Right(vString, lStringlength - lposSpace - 1)
                End If
            End If
            ' A match at the last position drops only that character. A one-character string
            ' becomes empty.
            If lposSpace = lStringlength Then
                If lposSpace <> 1 Then
                    vString = Strings.Left(vString, lStringlength - 1)
                Else
                    vString = ""
                End If
            End If
            ' Length and position are recomputed after each removal, so the loop ends once no
            ' occurrence is left or the string is empty.
            lStringlength = Len(vString)
            lposSpace = InStr(1, vString, vChar, vbTextCompare)
            lWaarde = (lStringlength > 0) And (Not (lposSpace = 0))
        Loop
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
        With ofdSelectFile
            ' Only one file can be picked, and the dialog opens in a fixed folder.
            .Multiselect = False
            .InitialDirectory = "C:\DynadimmerDimmingshapes"
            .ShowDialog()
        End With
        ' The same report-and-reset step as in UpdateGraphWithNewValues, so a flag left set by
        ' earlier lookups is shown here once.
        If Me.LampTypeError = True Then
            MessageBox.Show(Language(SelectedApplicationLanguage, 82)) 'Cannot find LampType in lookup database!
            Me.LampTypeError = False
        End If
    End Sub

End Class
