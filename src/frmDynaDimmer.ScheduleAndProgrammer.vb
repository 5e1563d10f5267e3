' Drives the schedule editor and the serial programmer for a five-segment dimming profile. Four
' time trackbars set the boundaries between the five segments, and five level trackbars set each
' segment's brightness. Every scroll handler rewrites its matching text box. AdjustTrackBars then
' keeps the boundaries in ascending order, and AdjustGrafiek redraws the bar chart from the
' trackbar values. Programm turns the same trackbar and text box state into a ";PUT" command for
' slot A, B or C, using the hex helpers to encode each field, and Retrieve sends the matching
' ";GET" request.
Imports System.IO.Ports
Imports System.Math

Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each level trackbar step is 5 percent. The value goes through GetMinimumDimLevelPercentage
    ''' and is written back to the bar before display, so the box always matches the bar. Example: a
    ''' value of 14 shows 70. The five level handlers differ only in which bar and box they touch,
    ''' and each ends by redrawing the chart.
    ''' </summary>
    Private Sub trbNiveau1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbNiveau1.Scroll
        trbNiveau1.Value = GetMinimumDimLevelPercentage(trbNiveau1.Value)
        txtPercentage1.Text = trbNiveau1.Value * 5
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbNiveau2.Scroll
        trbNiveau2.Value = GetMinimumDimLevelPercentage(trbNiveau2.Value)
        txtPercentage2.Text = trbNiveau2.Value * 5
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbNiveau3.Scroll
        trbNiveau3.Value = GetMinimumDimLevelPercentage(trbNiveau3.Value)
        txtPercentage3.Text = trbNiveau3.Value * 5
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau4_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbNiveau4.Scroll
        trbNiveau4.Value = GetMinimumDimLevelPercentage(trbNiveau4.Value)
        txtPercentage4.Text = trbNiveau4.Value * 5
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau5_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbNiveau5.Scroll
        trbNiveau5.Value = GetMinimumDimLevelPercentage(trbNiveau5.Value)
        txtPercentage5.Text = trbNiveau5.Value * 5
        AdjustGrafiek()
    End Sub


    ''' <summary>
    ''' Converts the boundary trackbar value to a clock time in 15-minute steps from 15:00, wrapping
    ''' past midnight. Example: value 37 gives hour 37 \ 4 + 15 = 24, wrapped to 0, and minutes (37
    ''' Mod 4) * 15 = 15, shown as 00:15 or 12:15 AM. The stop time of segment 1 is copied to the
    ''' start box of segment 2 so the two always agree.
    ''' </summary>
    Private Sub trbTijd1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbTijd1.Scroll
        Dim uur As Integer
        Dim minuten As Integer

        uur = (trbTijd1.Value \ 4) + 15
        If uur >= 24 Then uur -= 24
        minuten = (trbTijd1.Value Mod 4) * 15

        ' Region 2 uses a 12-hour clock: hour 0 shows as 12 AM, and hours 13 to 23 lose 12 and get
        ' PM. Every other region shows zero-padded 24-hour time.
        If My.Settings.SelectedRegion = 2 Then
            If uur = 0 Then
                txtStopTijd1.Text = "12" & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            ElseIf uur > 12 Then
                txtStopTijd1.Text = (uur - 12) & ":" & Strings.Right("0" & CStr(minuten), 2) & " PM"
            Else
                txtStopTijd1.Text = uur & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            End If
        Else
            ' Strings.Right on "0" plus the number pads to two digits, so 9 becomes "09" and 15
            ' stays "15".
            txtStopTijd1.Text = Strings.Right("0" & CStr(uur), 2) & ":" & Strings.Right("0" & CStr(minuten), 2)
        End If

        txtStartTijd2.Text = txtStopTijd1.Text

        ' The boundaries are put in order before the chart is drawn, because the chart widths are
        ' differences between consecutive boundaries.
        AdjustTrackBars()
        AdjustGrafiek()
    End Sub


    ''' <summary>
    ''' Same conversion as trbTijd1_Scroll for the second boundary; its stop time feeds the start
    ''' box of segment 3.
    ''' </summary>
    Private Sub trbTijd2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbTijd2.Scroll
        Dim uur As Integer
        Dim minuten As Integer

        uur = (trbTijd2.Value \ 4) + 15
        If uur >= 24 Then uur -= 24
        minuten = (trbTijd2.Value Mod 4) * 15

        If My.Settings.SelectedRegion = 2 Then
            If uur = 0 Then
                txtStopTijd2.Text = "12" & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            ElseIf uur > 12 Then
                txtStopTijd2.Text = (uur - 12) & ":" & Strings.Right("0" & CStr(minuten), 2) & " PM"
            Else
                txtStopTijd2.Text = uur & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            End If
        Else
            txtStopTijd2.Text = Strings.Right("0" & CStr(uur), 2) & ":" & Strings.Right("0" & CStr(minuten), 2)
        End If

        txtStartTijd3.Text = txtStopTijd2.Text

        AdjustTrackBars()
        AdjustGrafiek()
    End Sub


    ''' <summary>
    ''' Same conversion for the third boundary, feeding the start box of segment 4.
    ''' </summary>
    Private Sub trbTijd3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbTijd3.Scroll
        Dim uur As Integer
        Dim minuten As Integer

        uur = (trbTijd3.Value \ 4) + 15

        If uur >= 24 Then uur -= 24

        minuten = (trbTijd3.Value Mod 4) * 15

        If My.Settings.SelectedRegion = 2 Then
            If uur = 0 Then
                txtStopTijd3.Text = "12" & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            ElseIf uur > 12 Then
                txtStopTijd3.Text = (uur - 12) & ":" & Strings.Right("0" & CStr(minuten), 2) & " PM"
            Else
                txtStopTijd3.Text = uur & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            End If
        Else
            txtStopTijd3.Text = Strings.Right("0" & CStr(uur), 2) & ":" & Strings.Right("0" & CStr(minuten), 2)
        End If

        txtStartTijd4.Text = txtStopTijd3.Text

        AdjustTrackBars()
        AdjustGrafiek()
    End Sub

    ''' <summary>
    ''' Same conversion for the last boundary, feeding the start box of segment 5, whose end is
    ''' fixed at the right edge of the chart.
    ''' </summary>
    Private Sub trbTijd4_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trbTijd4.Scroll
        Dim uur As Integer
        Dim minuten As Integer

        uur = (trbTijd4.Value \ 4) + 15
        If uur >= 24 Then uur -= 24

        minuten = (trbTijd4.Value Mod 4) * 15

        If My.Settings.SelectedRegion = 2 Then
            If uur = 0 Then
                txtStopTijd4.Text = "12" & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            ElseIf uur > 12 Then
                txtStopTijd4.Text = (uur - 12) & ":" & Strings.Right("0" & CStr(minuten), 2) & " PM"
            Else
                txtStopTijd4.Text = uur & ":" & Strings.Right("0" & CStr(minuten), 2) & " AM"
            End If
        Else
            txtStopTijd4.Text = Strings.Right("0" & CStr(uur), 2) & ":" & Strings.Right("0" & CStr(minuten), 2)
        End If

        txtStartTijd5.Text = txtStopTijd4.Text

        AdjustTrackBars()
        AdjustGrafiek()
    End Sub

    ''' <summary>
    ''' Keeps the four boundaries non-decreasing by pulling any later bar up to the one before it.
    ''' It copies the stop text forward by hand, because setting Value in code does not raise
    ''' Scroll. The checks run first to last, so one push cascades. Example: moving bar 1 to 30
    ''' while bars 2 and 3 sit at 20 and 25 sets both to 30 in one pass. A bar dragged below its
    ''' predecessor snaps back up to it.
    ''' </summary>
    Private Sub AdjustTrackBars()
        If trbTijd1.Value > trbTijd2.Value Then
            trbTijd2.Value = trbTijd1.Value
            txtStopTijd2.Text = txtStopTijd1.Text
            txtStartTijd3.Text = txtStopTijd2.Text
        End If

        If trbTijd2.Value > trbTijd3.Value Then
            trbTijd3.Value = trbTijd2.Value
            txtStopTijd3.Text = txtStopTijd2.Text
            txtStartTijd4.Text = txtStopTijd3.Text
        End If

        If trbTijd3.Value > trbTijd4.Value Then
            trbTijd4.Value = trbTijd3.Value
            txtStopTijd4.Text = txtStopTijd3.Text
            txtStartTijd5.Text = txtStopTijd4.Text
        End If
    End Sub

    ''' <summary>
    ''' Draws the schedule as five side-by-side column pairs over the outline panel. Each column's
    ''' width is its share of the 76 trackbar steps, and each pair splits the outline height into a
    ''' dim part on top and a lit part below.
    ''' </summary>
    Private Sub AdjustGrafiek()
        'width adjusting
        pnlDim1.Width = pnlOmtrek.Width * trbTijd1.Value / 76
        pnlLicht1.Width = pnlOmtrek.Width * trbTijd1.Value / 76
        ' Example: with an outline 760 pixels wide and boundaries at 20 and 36, segment 2 is 760 *
        ' 16 / 76 = 160 pixels wide. The five spans always add up to 76 steps, so the widths fill
        ' the outline apart from rounding.
        pnlDim2.Width = pnlOmtrek.Width * (trbTijd2.Value - trbTijd1.Value) / 76
        pnlLicht2.Width = pnlOmtrek.Width * (trbTijd2.Value - trbTijd1.Value) / 76
        pnlDim3.Width = pnlOmtrek.Width * (trbTijd3.Value - trbTijd2.Value) / 76
        pnlLicht3.Width = pnlOmtrek.Width * (trbTijd3.Value - trbTijd2.Value) / 76
        pnlDim4.Width = pnlOmtrek.Width * (trbTijd4.Value - trbTijd3.Value) / 76
        pnlLicht4.Width = pnlOmtrek.Width * (trbTijd4.Value - trbTijd3.Value) / 76
        pnlDim5.Width = pnlOmtrek.Width * (76 - trbTijd4.Value) / 76
        pnlLicht5.Width = pnlOmtrek.Width * (76 - trbTijd4.Value) / 76

        'Positioning
        pnlDim1.Top = pnlOmtrek.Top - 30
        pnlDim1.Left = pnlOmtrek.Left - 30
        ' The dim height is the unlit fraction of the outline. With a 200-pixel outline and level
        ' value 14 (70 percent), 200 * 70 \ 100 = 140, so the dim part is 60 pixels tall and the
        ' lit panel starts 60 pixels lower and is 140 tall. Every panel is placed 30 pixels up and
        ' left of the outline's own Top and Left.
        pnlDim1.Height = pnlOmtrek.Height - (pnlOmtrek.Height * trbNiveau1.Value * 5) \ 100
        pnlLicht1.Top = pnlOmtrek.Top - 30 + pnlDim1.Height
        pnlLicht1.Left = pnlOmtrek.Left - 30
        pnlLicht1.Height = pnlOmtrek.Height - pnlDim1.Height

        pnlDim2.Top = pnlOmtrek.Top - 30
        ' Each later pair starts where the widths of all earlier dim panels end, so the columns
        ' sit edge to edge.
        pnlDim2.Left = pnlOmtrek.Left - 30 + pnlDim1.Width
        pnlDim2.Height = pnlOmtrek.Height - (pnlOmtrek.Height * trbNiveau2.Value * 5) \ 100
        pnlLicht2.Top = pnlOmtrek.Top - 30 + pnlDim2.Height
        pnlLicht2.Left = pnlOmtrek.Left - 30 + pnlDim1.Width
        pnlLicht2.Height = pnlOmtrek.Height - pnlDim2.Height

        pnlDim3.Top = pnlOmtrek.Top - 30
        pnlDim3.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width
        pnlDim3.Height = pnlOmtrek.Height - (pnlOmtrek.Height * trbNiveau3.Value * 5) \ 100
        pnlLicht3.Top = pnlOmtrek.Top - 30 + pnlDim3.Height
        pnlLicht3.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width
        pnlLicht3.Height = pnlOmtrek.Height - pnlDim3.Height

        pnlDim4.Top = pnlOmtrek.Top - 30
        pnlDim4.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width
        pnlDim4.Height = pnlOmtrek.Height - (pnlOmtrek.Height * trbNiveau4.Value * 5) \ 100
        pnlLicht4.Top = pnlOmtrek.Top - 30 + pnlDim4.Height
        pnlLicht4.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width
        pnlLicht4.Height = pnlOmtrek.Height - pnlDim4.Height

        pnlDim5.Top = pnlOmtrek.Top - 30
        pnlDim5.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width + pnlDim4.Width
        pnlDim5.Height = pnlOmtrek.Height - (pnlOmtrek.Height * trbNiveau5.Value * 5) \ 100
        pnlLicht5.Top = pnlOmtrek.Top - 30 + pnlDim5.Height
        pnlLicht5.Left = pnlOmtrek.Left - 30 + pnlDim1.Width + pnlDim2.Width + pnlDim3.Width + pnlDim4.Width
        pnlLicht5.Height = pnlOmtrek.Height - pnlDim5.Height

        ' Keeps the picture box in the outline's bottom-right corner with a 5-pixel margin, using
        ' the outline's coordinates without the 30-pixel shift.
        pbxDranovex.Left = pnlOmtrek.Left + pnlOmtrek.Width - pbxDranovex.Width - 5
        pbxDranovex.Top = pnlOmtrek.Top + pnlOmtrek.Height - pbxDranovex.Height - 5

        ' Every chart redraw also runs Calculate_Besparing and AdjustForm, so any trackbar scroll
        ' reaches both.
        Calculate_Besparing()
        AdjustForm()
    End Sub

    ''' <summary>
    ''' Checks the regime name before the lamp type and stops at the first gap, so at most one
    ''' message is shown. Programm aborts when this returns False.
    ''' </summary>
    Private Function ValidDataSelected()
        Dim vBool As Boolean = True

        If txtDimregime.Text = "" Then
            vBool = False
            MsgBox(Language(SelectedApplicationLanguage, 37))
        ElseIf cmbLampType.Text = "" Then
            vBool = False
            MsgBox(Language(SelectedApplicationLanguage, 36))
        End If

        Return vBool

    End Function

    ''' <summary>
    ''' Writes a value as two uppercase hex digits, high nibble first. Example: 200 splits into 12
    ''' and 8, giving "C8". Values from 0 to 255 encode exactly; for larger ones the high part
    ''' exceeds 15 and GetHex turns it into 0.
    ''' </summary>
    Private Function ConvertToHex2(ByVal vWaarde As Integer) As String

        Dim vInteger As Integer
        Dim vHex As String = ""

        vInteger = vWaarde \ 16
        vHex = vHex & GetHex(vInteger)
        vInteger = vWaarde Mod 16
        vHex = vHex & GetHex(vInteger)


        Return vHex
    End Function

    ''' <summary>
    ''' Three hex digits: the value divided by 256 gives the first digit, and the remainder is split
    ''' into two more. Example: 1508 gives 5 with remainder 228, which splits into 14 and 4, so
    ''' "5E4". The result is exact for 0 to 4095.
    ''' </summary>
    Private Function ConvertToHex3(ByVal vWaarde As Integer) As String

        Dim vInteger As Integer
        Dim vHex As String = ""

        vInteger = vWaarde \ 256
        vHex = vHex & GetHex(vInteger)
        vInteger = vWaarde Mod 256
        Dim tEind As Integer
        tEind = vInteger \ 16
        vHex = vHex & GetHex(tEind)
        tEind = vInteger Mod 16
        vHex = vHex & GetHex(tEind)


        Return vHex
    End Function

    ''' <summary>
    ''' Maps 0 to 15 to one uppercase hex digit. Anything outside that range, including negatives,
    ''' gives "0" rather than an error.
    ''' </summary>
    Public Function GetHex(ByVal vI As Integer) As String
        Dim vHex As String = ""
        Select Case vI
            Case 0
                vHex = "0"
            Case 1
                vHex = "1"
            Case 2
                vHex = "2"
            Case 3
                vHex = "3"
            Case 4
                vHex = "4"
            Case 5
                vHex = "5"
            Case 6
                vHex = "6"
            Case 7
                vHex = "7"
            Case 8
                vHex = "8"
            Case 9
                vHex = "9"
            Case 10
                vHex = "A"
            Case 11
                vHex = "B"
            Case 12
                vHex = "C"
            Case 13
                vHex = "D"
            Case 14
                vHex = "E"
            Case 15
                vHex = "F"
            Case Else
                vHex = "0"
        End Select
        Return vHex
    End Function

    ''' <summary>
    ''' Parses up to four hex digits, most significant first. Input is left-padded with zeros to
    ''' four characters, so "1A" becomes "001A" and yields 16 * 1 + 10 = 26. Longer strings return
    ''' 0, any character that is not a hex digit counts as 0, and an exception also returns 0.
    ''' </summary>
    Public Function HexToInt(ByVal vHex As String) As Long
        Dim vStr As String
        Dim tEind1 As String
        Dim tEind2 As String
        Dim tEind3 As String
        Dim tEind4 As String


        Dim vInt1 As Long
        Dim vInt2 As Long
        Dim vInt3 As Long
        Dim vInt4 As Long


        Try
            If Len(vHex) > 4 Then
                HexToInt = 0
            Else
                vStr = "0000" & vHex
                vStr = Strings.Right(vStr, 4)
                tEind4 = Mid(vStr, 4, 1)
                tEind3 = Mid(vStr, 3, 1)
                tEind2 = Mid(vStr, 2, 1)
                tEind1 = Mid(vStr, 1, 1)


                vInt1 = 0 : vInt2 = 0 : vInt3 = 0 : vInt4 = 0
                If "0" <= tEind1 And tEind1 <= "9" Then vInt1 = CInt(tEind1)
                If "A" <= tEind1 And tEind1 <= "F" Then vInt1 = 10 + Asc(tEind1) - Asc("A")
                If "a" <= tEind1 And tEind1 <= "f" Then vInt1 = 10 + Asc(tEind1) - Asc("a")


                If "0" <= tEind2 And tEind2 <= "9" Then vInt2 = CInt(tEind2)
                If "A" <= tEind2 And tEind2 <= "F" Then vInt2 = 10 + Asc(tEind2) - Asc("A")
                If "a" <= tEind2 And tEind2 <= "f" Then vInt2 = 10 + Asc(tEind2) - Asc("a")


                If "0" <= tEind3 And tEind3 <= "9" Then vInt3 = CInt(tEind3)
                If "A" <= tEind3 And tEind3 <= "F" Then vInt3 = 10 + Asc(tEind3) - Asc("A")
                If "a" <= tEind3 And tEind3 <= "f" Then vInt3 = 10 + Asc(tEind3) - Asc("a")


                If "0" <= tEind4 And tEind4 <= "9" Then vInt4 = CInt(tEind4)
                If "A" <= tEind4 And tEind4 <= "F" Then vInt4 = 10 + Asc(tEind4) - Asc("A")
                If "a" <= tEind4 And tEind4 <= "f" Then vInt4 = 10 + Asc(tEind4) - Asc("a")

                HexToInt = 4096 * vInt1 + 256 * vInt2 + 16 * vInt3 + vInt4

            End If

        Catch
            HexToInt = 0
        End Try

    End Function

    ''' <summary>
    ''' Builds and sends the ";PUT" command that stores the current schedule in the given slot.
    ''' Buttons are disabled first. The two early exits re-enable them, while the normal path leaves
    ''' them disabled and enables timCheckProgram.
    ''' </summary>
    Public Sub Programm(ByVal vLocatie As String)

        Dim f As Integer
        Dim vAscii As Integer
        Dim vLampIndex As Integer
        Dim vNiveau1 As Integer
        Dim vNiveau2 As Integer
        Dim vNiveau3 As Integer
        Dim vNiveau4 As Integer
        Dim vNiveau5 As Integer
        Dim vTijd1 As Integer
        Dim vTijd2 As Integer
        Dim vTijd3 As Integer
        Dim vTijd4 As Integer

        'This prevents the user from pressing the program buttons, while the serial port is being initialized. a FIFO is being used at the moment
        DisableProgrammButtons()

        ' Switching Enabled off and back on restarts the timer's interval from zero.
        timConnect.Enabled = False
        timConnect.Enabled = True

        'If the programming device is not connected, inform the user
        If ProgrammerConnected = False Then
            MsgBox(Language(SelectedApplicationLanguage, 40))
            EnableProgrammButtons()
            Exit Sub
        End If

        'When required information is missing, stop here
        If ValidDataSelected() = False Then
            EnableProgrammButtons()
            Exit Sub
        End If

        Dim vFile As IO.FileInfo
        Dim vLine As String

        vLampIndex = GetLampTypeIndex()


        'First calculate the vNiveau to program
        If CurrentDataBaseID = 0 Then
            vNiveau1 = Data(vLampIndex, 2 + CInt(txtPercentage1.Text) / 5) * 2
            vNiveau2 = Data(vLampIndex, 2 + CInt(txtPercentage2.Text) / 5) * 2
            vNiveau3 = Data(vLampIndex, 2 + CInt(txtPercentage3.Text) / 5) * 2
            vNiveau4 = Data(vLampIndex, 2 + CInt(txtPercentage4.Text) / 5) * 2
            vNiveau5 = Data(vLampIndex, 2 + CInt(txtPercentage5.Text) / 5) * 2
        ElseIf CurrentDataBaseID = 2 Then
            vNiveau1 = Data2(vLampIndex, 2 + CInt(txtPercentage1.Text) / 5) * 2
            vNiveau2 = Data2(vLampIndex, 2 + CInt(txtPercentage2.Text) / 5) * 2
            vNiveau3 = Data2(vLampIndex, 2 + CInt(txtPercentage3.Text) / 5) * 2
            vNiveau4 = Data2(vLampIndex, 2 + CInt(txtPercentage4.Text) / 5) * 2
            vNiveau5 = Data2(vLampIndex, 2 + CInt(txtPercentage5.Text) / 5) * 2
        Else
            vNiveau1 = Data1(vLampIndex, 2 + CInt(txtPercentage1.Text) / 5) * 2
            vNiveau2 = Data1(vLampIndex, 2 + CInt(txtPercentage2.Text) / 5) * 2
            vNiveau3 = Data1(vLampIndex, 2 + CInt(txtPercentage3.Text) / 5) * 2
            vNiveau4 = Data1(vLampIndex, 2 + CInt(txtPercentage4.Text) / 5) * 2
            vNiveau5 = Data1(vLampIndex, 2 + CInt(txtPercentage5.Text) / 5) * 2
        End If

        ' Each trackbar step is 15 minutes. Example: value 36 gives 2048 + 540 - 540 -
        ' O = 2048 - O. ConvertToHex3 keeps only three hex digits, so the
        ' result must stay between 0 and 4095.
        vTijd1 = 2048 + (trbTijd1.Value * 15) - 540 - O
        vTijd2 = 2048 + (trbTijd2.Value * 15) - 540 - O
        vTijd3 = 2048 + (trbTijd3.Value * 15) - 540 - O
        vTijd4 = 2048 + (trbTijd4.Value * 15) - 540 - O


        ' Fields in order: slot, then the 16-character regime name cut or padded with dashes, then
        ' level and time pairs for segments 1 to 4 and level 5. Next come the lamp byte from
        ' column 1 of Data, the midnight offset byte for the selected list entry and the fixed
        ' FFFF, closed by a carriage return.
        Dim log As String = ";PUT," & vLocatie & "," & Mid(txtDimregime.Text & "------------------", 1, 16) & "," & ConvertToHex2(vNiveau1) & "," & ConvertToHex3(vTijd1) & "," & ConvertToHex2(vNiveau2) & "," & ConvertToHex3(vTijd2) & "," & ConvertToHex2(vNiveau3) & "," & ConvertToHex3(vTijd3) & "," & ConvertToHex2(vNiveau4) & "," & ConvertToHex3(vTijd4) & "," & ConvertToHex2(vNiveau5) & ","
        log = log & ConvertToHex2(Data(vLampIndex, 1)) & ConvertToHex2(MidNightOffset(cmbMidnightOffset.SelectedIndex + 1, 1))
        log = log & "FFFF" & vbCr
        Dim vChar As Char
        Dim vPath As String = ""

        ' Builds a file name from the same 16 characters. Spaces, digits and ASCII letters are
        ' kept and every other character becomes a dash, so the name is always 16 characters long.
        For f = 1 To 16
            vChar = Mid(txtDimregime.Text & "----------------", f, 1)
            vAscii = Asc(vChar)

            Select Case vAscii
                Case 32, 48 To 57, 65 To 90, 97 To 122
                    vPath = vPath & vChar
                Case Else
                    vPath = vPath & "-"
            End Select

        Next
        vPath = "C:\DynadimmerDimmingShapes\" & vPath & ".dta"

        vFile = New IO.FileInfo(vPath)

        Dim vObjReader As System.IO.StreamReader
        ' A read-only shape file locks the regime: its first line must equal the command payload
        ' before anything is sent. For a one-letter slot, Mid(log, 8, 56) skips ";PUT,A," and
        ' takes 17 characters of name and comma, 28 for the four level and time pairs, 3 for level
        ' 5 and its comma, 4 for the two bytes and 4 for FFFF, leaving out the carriage return.
        ' DimmingCurveConvert set to True skips this check.
        If vFile.Exists = True And vFile.IsReadOnly = True And DimmingCurveConvert = False Then

            vObjReader = New System.IO.StreamReader(vPath)

            vLine = vObjReader.ReadLine()


            vObjReader.Close()
            ' On a mismatch nothing is sent and the last programmed string is cleared.
            If vLine <> Mid(log, 8, 56) Then
                MsgBox(Language(SelectedApplicationLanguage, 88))
                LastProgrammedProgrammerStr = ""
            Else
                SerialWrite(log)
                ' Mid(log, 6, 99) keeps everything from the slot letter on, carriage return
                ' included, since the whole command is 64 characters long.
                LastProgrammedProgrammerStr = Mid(log, 6, 99)
            End If
        Else
            ' This branch covers a missing file, a writable file and DimmingCurveConvert set to
            ' True.
            SerialWrite(log)
            LastProgrammedProgrammerStr = Mid(log, 6, 99)

            'After every 'put' data instruction, the current data is saved to file
            SaveIndicator = False
            SaveAllDataToFile()
        End If
        ' These flags and timCheckProgram are set on every path that got past the two checks, the
        ' mismatch path included.
        ProgrammerUpToDate = True
        LastWrittenMemorySlot = vLocatie
        timCheckProgram.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks the programmer for a slot's contents with a ";GET" command, restarts timConnect and
    ''' stores the requested slot in CurrentRetriveProgrammerSlot. When no programmer is connected,
    ''' it only shows a message.
    ''' </summary>
    Private Sub Retrieve(ByVal Location As String)
        If ProgrammerConnected = True Then
            Dim log As String
            log = ";GET," & Location & vbCr

            SerialWrite(log)

            timConnect.Enabled = False
            timConnect.Enabled = True

            CurrentRetriveProgrammerSlot = Location
        Else
            MsgBox(Language(SelectedApplicationLanguage, 40))
        End If
    End Sub

    ''' <summary>
    ''' The three program buttons map to slots A, B and C, and the retrieve buttons below use the
    ''' same letters.
    ''' </summary>
    Private Sub cmdProgrammeerA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProgrammeerA.Click
        Programm("A")
    End Sub


    Private Sub cmdProgrammeerB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProgrammeerB.Click
        Programm("B")
    End Sub

    Private Sub cmdProgrammeerC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProgrammeerC.Click
        Programm("C")
    End Sub

    'Retrieve Cmds
    Private Sub cmdOphalenA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOphalenA.Click
        Retrieve("A")
    End Sub

    Private Sub cmdOphalenB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOphalenB.Click
        Retrieve("B")
    End Sub

    Private Sub cmdOphalenC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOphalenC.Click
        Retrieve("C")
    End Sub


End Class
