' Loads three checksummed text tables (lamp data, language texts, midnight offsets) when the form
' is built, then localises the controls, builds a solar curve and fills the country and serial
' port lists. After that the user can open a saved .dta file and move the dim-level trackbars. The
' constructor's steps must run in this order, because later steps look up rows in Data, Language
' and MidNightOffset. OpenExistingFile depends on those tables and on the O value the constructor
' sets. Opening a file decodes fixed positions of its first line into trackbar, combo and radio
' button settings, then derives the clock texts from the trackbars.
Partial Public Class frmChronosense

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the raw first line of the last opened .dta file, without the two padding spaces added
    ''' afterwards.
    ''' </summary>
    Dim ReadedDimRegime As String = ""
    Dim RetrievedUsbDimRegime As String = ""
    ''' <summary>
    ''' One row per line of the lamp data file, with fields in 1-based columns; column 1 is matched
    ''' against a file's lamp type code and column 2 is the display name.
    ''' </summary>
    Dim Data(201, 45) As String
    ''' <summary>
    ''' One row per language; column 2 is matched against the saved language, and the fixed column
    ''' numbers used below select each caption or message.
    ''' </summary>
    Dim Language(100, 100) As String
    ''' <summary>
    ''' Column 1 holds the code matched against a file's offset field and column 2 the text shown in
    ''' the offset list; an empty column 1 marks the end of the table.
    ''' </summary>
    Dim MidNightOffset(256, 5) As String
    ''' <summary>
    ''' Filled by LocationCountAdjust; non-empty entries in column 1 become the country list.
    ''' </summary>
    Dim LocationCount(10, 2) As Object
    Dim TemperatureTable(,) As Integer = {{35, 0}, {44, 5}, {55, 10}, {67, 15}, {80, 20}, {93, 25}, {107, 30}, {121, 35}, {136, 40}, {148, 45}, {160, 50}, {171, 55}, {182, 60}, {191, 65}, {199, 70}, {206, 75}, {213, 80}, {218, 85}, {223, 90}, {227, 95}, {231, 100}, {234, 105}, {236, 110}, {239, 115}}
    ''' <summary>
    ''' Curve points 0 to 76, filled once in the constructor.
    ''' </summary>
    Dim C(76) As Double
    Dim LampTypeError As Boolean = False
    Dim SaveIndicator As Boolean = True
    Dim DeviceAvailable As Boolean = False
    Dim ReadErrorCount As Integer = 0
    Dim ReadNoResult As Integer = 0

    ''' <summary>
    ''' Reads only the first line of the file named by ofilename; after padding it must be 38
    ''' characters, with the name at 3-18, mode at 20-21, two hex times at 23-25 and 27-29, lamp
    ''' code at 31-32 and offset code at 33-34.
    ''' </summary>
    Sub OpenExistingFile()
        Dim infile As System.IO.StreamReader
        Dim ReadedLine, AppendText As String
        Dim TimeCount, R, Regel, LampTypeCode As Integer
        Dim OffsetIndex As Integer

        If ofilename <> "" Then
            infile = New System.IO.StreamReader(ofilename)
            ' InStr returns the match position, so any name containing .dta passes; position 0
            ' converts to False and leads to the extension message.
            If InStr(ofilename, ".dta") Then
                ReadedLine = infile.ReadLine()
                ReadedDimRegime = ReadedLine
                ' The reader is closed before validation, so no later branch of this case touches
                ' it.
                infile.Close()
                ReadedLine = "  " & ReadedLine 'To force to start at position 1

                If Microsoft.VisualBasic.Len(ReadedLine) = 38 Then
                    Dim oFileInfo As System.IO.FileInfo

                    'Check for write protection
                    oFileInfo = New System.IO.FileInfo(ofilename)
                    If oFileInfo.IsReadOnly Then
                        cbReadOnly.Checked = True
                    Else
                        cbReadOnly.Checked = False
                    End If


                    OffsetIndex = HexToInt(Mid(ReadedLine, 33, 2))
                    ' The loop stops at the first empty code by forcing R to 256; if every row is
                    ' filled and none match, R ends at 257; both cases reach the default below.
                    For R = 1 To UBound(MidNightOffset)
                        If MidNightOffset(R, 1) Is Nothing Then
                            R = 256
                            Exit For
                        End If
                        If MidNightOffset(R, 1) = OffsetIndex Then
                            Exit For
                        End If
                    Next R
                    ' Unknown codes fall back to row 5, the same row the constructor uses as the
                    ' region 3 default.
                    If R >= UBound(MidNightOffset) Then
                        'Error, index not recognized, take default model 
                        MidnightOffsetIndexCount(5)
                    Else
                        MidnightOffsetIndexCount(R) 'Set midnight offset
                    End If

                    LampTypeCode = HexToInt(Mid(ReadedLine, 31, 2))
                    If LampTypeCode > 100 Then LampTypeCode = 1 'Prevent error readings

                    ' The stored count is shifted by 2048, by O and by 540, then split into
                    ' 15-unit trackbar steps: with O at 38, a raw 2048 gives 578 \ 15 = 38.
                    ' Out-of-range results set the trackbar to 0 instead of throwing.
                    TimeCount = ((HexToInt(Mid(ReadedLine, 23, 3)) - 2048 + O + 540) \ 15) 'start & stop lamp
                    If TimeCount < trbTijd1.Minimum Or TimeCount > trbTijd1.Maximum Then
                        trbTijd1.Value = 0
                    Else
                        trbTijd1.Value = TimeCount
                    End If

                    TimeCount = ((HexToInt(Mid(ReadedLine, 27, 3)) - 2048 + O + 540) \ 15) 'start & stop lamp
                    If TimeCount < trbTijd2.Minimum Or TimeCount > trbTijd2.Maximum Then
                        trbTijd2.Value = 0
                    Else
                        trbTijd2.Value = TimeCount
                    End If

                    txtDimregime.Text = Mid(ReadedLine, 3, 16) 'Omit first 2 positions 

                    ' With no match the loop runs on to 102, and a match on row 101 also counts as
                    ' not found because of the > 100 test.
                    For R = 1 To 101
                        If Data(R, 1) = LampTypeCode Then
                            Exit For
                        End If
                    Next
                    If R > 100 Then
                        'Lamp type not found in table
                        cmbLampType.Text = ""
                    Else
                        cmbLampType.Text = Data(R, 2)
                    End If

                    ' Trackbars and graph are refreshed first, because the time texts below are
                    ' read back from the trackbar values.
                    AdjustTrackBars()
                    AdjustGrafiek()
                    ' Change Numbers to Start- and Stop-times
                    TimeCount = trbTijd1.Value \ 4 + 15
                    ' Each step is 15 minutes counted from 15:00 and wrapped past midnight: value
                    ' 38 gives 38 \ 4 + 15 = 24, wrapped to 0, and 38 Mod 4 = 2 gives 30 minutes,
                    ' shown as 12:30 AM; value 0 shows 3:00 PM.
                    If TimeCount >= 24 Then TimeCount = TimeCount - 24
                    Regel = (trbTijd1.Value Mod 4) * 15
                    If TimeCount = 0 Then
                        txtStopTijd1.Text = "12:" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " AM"
                    Else
                        If TimeCount > 12 Then
                            txtStopTijd1.Text = CStr(TimeCount - 12) & ":" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " PM"
                        Else
                            txtStopTijd1.Text = CStr(TimeCount) & ":" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " AM"
                        End If
                    End If
                    ' The second period starts where the first stops, so its start text is copied
                    ' rather than computed.
                    txtStartTijd2.Text = txtStopTijd1.Text

                    TimeCount = trbTijd2.Value \ 4 + 15
                    If TimeCount >= 24 Then TimeCount = TimeCount - 24
                    Regel = (trbTijd2.Value Mod 4) * 15
                    If TimeCount = 0 Then
                        txtStopTijd2.Text = "12:" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " AM"
                    Else
                        If TimeCount > 12 Then
                            txtStopTijd2.Text = CStr(TimeCount - 12) & ":" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " PM"
                        Else
                            txtStopTijd2.Text = CStr(TimeCount) & ":" & Microsoft.VisualBasic.Right("0" & Regel, 2) & " AM"
                        End If
                    End If
                    ' Mode settings
                    AppendText = Mid(ReadedLine, 20, 2)

                    ' Two letters choose the mode; any other pair clears all three buttons, so
                    ' none appears active.
                    If AppendText = "SO" Then
                        RadioButton1.Checked = True 'Solar simulation
                    ElseIf AppendText = "TS" Then
                        RadioButton2.Checked = True 'Timer Shift
                    ElseIf AppendText = "TO" Then
                        RadioButton3.Checked = True 'Timer Off
                    Else
                        MsgBox(Language(SelectedApplicationLanguage, 40)) ' "Please verify mode setting, simulation mode is unknown."
                        RadioButton1.Checked = False
                        RadioButton2.Checked = False
                        RadioButton3.Checked = False
                    End If
                Else
                    MsgBox(Language(SelectedApplicationLanguage, 41)) ' Bestand is waarschijnlijk beschadigd.
                End If
            Else
                infile.Close()
                MsgBox(Language(SelectedApplicationLanguage, 50)) ' File needs a .dta extension.
            End If
        End If
    End Sub

    ''' <summary>
    ''' A checksum mismatch, or a missing checksum line, in any of the three files shows a message
    ''' and ends the whole application with End.
    ''' </summary>
    Public Sub New()
        Dim LineText As String
        Dim ItemIndex, Index, LineNumber As Integer
        Dim Reader As System.IO.StreamReader
        Dim CheckSum As Double
        Dim CheckLine As String
        Dim ScreenHeight, ScreenWidth As Integer
        Dim DirectoryError As Exception

        InitializeComponent()

        AdjustTitleText("")
        ScreenHeight = Screen.PrimaryScreen.Bounds.Height
        ScreenWidth = Screen.PrimaryScreen.Bounds.Width
        ' The form only ever shrinks. A tall but narrow form keeps its position and loses height;
        ' a form larger than the screen both ways is placed manually and shrunk on both sides.
        If Size.Height > ScreenHeight - 30 And Size.Width < ScreenWidth Then
            Me.Height = ScreenHeight - 30
        ElseIf Size.Height > ScreenHeight And Size.Width > ScreenWidth Then
            StartPosition = FormStartPosition.Manual
            Me.Height = ScreenHeight - 48
            Me.Width = ScreenWidth - 15
        End If
        cmbCurrency.SelectedIndex = 0
        ' The time offset that OpenExistingFile uses when turning stored times into trackbar
        ' steps.
        O = 38
        AdjustGrafiek()

        ' Lamp data
        Reader = New System.IO.StreamReader("ChronosenseDataFile_NA.txt", System.Text.Encoding.Default)
        LineText = Reader.ReadLine()
        LineNumber = 1
        CheckSum = 0
        CheckLine = ""
        Do While LineText IsNot Nothing
            ' The sum covers the untrimmed line: its length plus each character code times its
            ' 1-based position, reduced by 1e9 whenever it passes that. For the line ab this is 2
            ' + 97*1 + 98*2 = 295.
            CheckSum += Len(LineText)
            For Index = 1 To Len(LineText)
                CheckSum += Asc(Mid(LineText, Index, 1)) * Index
                If CheckSum > 1000000000.0 Then
                    CheckSum -= 1000000000.0
                End If
            Next
            LineText = LineText.Trim()
            ItemIndex = 1
            ' Splits on commas into columns 1, 2, and so on; no quoting is handled, so any comma
            ' starts a new column.
            Index = InStr(1, LineText, ",")
            Do While Index <> 0
                Data(LineNumber, ItemIndex) = Mid(LineText, 1, Index - 1)
                ItemIndex = ItemIndex + 1
                LineText = Mid(LineText, Index + 1, 999)
                Index = InStr(1, LineText, ",")
            Loop
            ' The last field is capped at 99 characters, and the text after each comma at 999.
            Data(LineNumber, ItemIndex) = Mid(LineText, 1, 99)
            ' Only rows that have a 42nd column become selectable lamp types, but every row stays
            ' in Data for code lookups.
            If Data(LineNumber, 42) <> Nothing Then
                cmbLampType.Items.Add(Data(LineNumber, 2))
            End If
            LineText = Reader.ReadLine()
            ' A following line shorter than 15 characters, or end of file (Len of Nothing is 0),
            ' is taken as the checksum line and ends the loop; that line is not summed.
            If Len(LineText) < 15 Then
                CheckLine = LineText
                LineText = Nothing
            End If
            LineNumber = LineNumber + 1
        Loop
        Reader.Close()
        If Len(CheckLine) > 0 Then
            ' Only the first 14 characters are converted and compared with the sum.
            If CDbl(Mid(CheckLine, 1, 14)) <> CheckSum Then
                MsgBox("Data file error, application stopped.")
                End
            End If
        Else
            MsgBox("Data file error, application stopped.")
            End
        End If

        ' Language texts
        CheckSum = 0
        CheckLine = ""
        ' Read as UTF-16 and summed with AscW, so characters above 255 count at their full code.
        Reader = New System.IO.StreamReader("ChronosenseLanguageFile_NA.txt", System.Text.Encoding.Unicode)
        LineText = Reader.ReadLine()
        LineNumber = 1
        Do While LineText IsNot Nothing
            CheckSum += Len(LineText)
            For Index = 1 To Len(LineText)
                CheckSum += AscW(Mid(LineText, Index, 1)) * Index
                If CheckSum > 1000000000.0 Then
                    CheckSum -= 1000000000.0
                End If
            Next
            LineText = LineText.Trim()
            ItemIndex = 1
            Index = InStr(1, LineText, ",")
            Do While Index <> 0
                Language(LineNumber, ItemIndex) = Mid(LineText, 1, Index - 1)
                ItemIndex = ItemIndex + 1
                LineText = Mid(LineText, Index + 1, 9999)
                Index = InStr(1, LineText, ",")
            Loop
            Language(LineNumber, ItemIndex) = Mid(LineText, 1, 99)
            LineText = Reader.ReadLine()
            If Len(LineText) < 15 Then
                CheckLine = LineText
                LineText = Nothing
            End If
            LineNumber = LineNumber + 1
        Loop
        Reader.Close()
        If Len(CheckLine) > 0 Then
            If CDbl(Mid(CheckLine, 1, 14)) <> CheckSum Then
                MsgBox("Language file error, application stopped.")
                End
            End If
        Else
            MsgBox("Language file error, application stopped.")
            End
        End If

        ' Midnight offsets
        CheckSum = 0
        CheckLine = ""
        ' Parsed and summed like the language file, but every row is added to the offset list.
        Reader = New System.IO.StreamReader("ChronosenseOffsetFile_NA.txt", System.Text.Encoding.Unicode)
        LineText = Reader.ReadLine()
        LineNumber = 1
        Do While LineText IsNot Nothing
            CheckSum += Len(LineText)
            For Index = 1 To Len(LineText)
                CheckSum += AscW(Mid(LineText, Index, 1)) * Index
                If CheckSum > 1000000000.0 Then
                    CheckSum -= 1000000000.0
                End If
            Next
            LineText = LineText.Trim()
            ItemIndex = 1
            Index = InStr(1, LineText, ",")
            Do While Index <> 0
                MidNightOffset(LineNumber, ItemIndex) = Mid(LineText, 1, Index - 1)
                ItemIndex = ItemIndex + 1
                LineText = Mid(LineText, Index + 1, 9999)
                Index = InStr(1, LineText, ",")
            Loop
            MidNightOffset(LineNumber, ItemIndex) = Mid(LineText, 1, 99)
            ' Every row is listed, so a list position equals the row number minus one; the
            ' constructor relies on this further down.
            cmbMidnightOffset.Items.Add(MidNightOffset(LineNumber, 2))
            LineText = Reader.ReadLine()
            ' The offset file's checksum line is recognised by being shorter than 11 characters,
            ' not 15.
            If Len(LineText) < 11 Then
                CheckLine = LineText
                LineText = Nothing
            End If
            LineNumber = LineNumber + 1
        Loop
        Reader.Close()
        If Len(CheckLine) > 0 Then
            If CDbl(Mid(CheckLine, 1, 14)) <> CheckSum Then
                MsgBox("Offset file error, application stopped.")
                End
            End If
        Else
            MsgBox("Offset file error, application stopped.")
            End
        End If

        For Index = 1 To UBound(Language)
            If Language(Index, 1) = My.Settings.SelectedApplicationLanguage Then
                Exit For
            End If
        Next
        If Index >= UBound(Language) Then
            Index = 1
        End If

        For Index = 1 To UBound(Language)
            If Language(Index, 1) = My.Settings.SelectedProgrammerLanguage Then
                Exit For
            End If
        Next
        If Index >= UBound(Language) Then
            Index = 1
        End If

        ' The saved offset is the text shown, so it is looked up in column 2.
        For Index = 1 To UBound(MidNightOffset)
            If MidNightOffset(Index, 2) = My.Settings.SelectedApplicationOffset Then
                Exit For
            End If
        Next
        ' With no match the loop ends at 257, and anything above 254 falls back to row 1.
        If Index > 254 Then
            Index = 1
        End If
        cmbMidnightOffset.SelectedItem = MidNightOffset(Index, 2)
        ' An empty saved offset overrides the selection: row 5 for region 3, row 1 otherwise.
        If My.Settings.SelectedApplicationOffset = "" Then
            If My.Settings.SelectedRegion = 3 Then
                cmbMidnightOffset.Text = MidNightOffset(5, 2)
            Else
                cmbMidnightOffset.Text = MidNightOffset(1, 2)
            End If
        End If

        ' With no match this falls back to row 1; the chosen row drives every caption below and
        ' later messages through SelectedApplicationLanguage.
        For ItemIndex = 1 To UBound(Language)
            If My.Settings.SelectedApplicationLanguage = Language(ItemIndex, 2) Then
                Exit For
            End If
        Next
        If ItemIndex >= UBound(Language) Then
            ItemIndex = 1
        End If
        SelectedApplicationLanguage = ItemIndex
        grpInstellingen.Text = Language(ItemIndex, 3)
        grpLampSelectie.Text = Language(ItemIndex, 74)
        lblDimregime.Text = Language(ItemIndex, 5)
        lblLamp.Text = Language(ItemIndex, 4)
        cmdBrowse.Text = Language(ItemIndex, 6)
        cmdSave.Text = Language(ItemIndex, 7)
        grpGrafiek.Text = Language(ItemIndex, 8)
        grpLichtNiveau1.Text = Language(ItemIndex, 9)
        grpLichtNiveau2.Text = Language(ItemIndex, 10)
        lblStop_1.Text = Language(ItemIndex, 14)
        lblStop_2.Text = Language(ItemIndex, 15)
        btnUsbProgram.Text = Language(ItemIndex, 45)
        btnUsbRead.Text = Language(ItemIndex, 47)
        grpBesparing.Text = Language(ItemIndex, 22)
        lblText.Text = Language(ItemIndex, 23)
        Label1.Text = Language(ItemIndex, 24)
        Label7.Text = Language(ItemIndex, 25)
        Label4.Text = Language(ItemIndex, 26)
        lblCompoort.Text = Language(ItemIndex, 33)
        grpTaal.Text = Language(ItemIndex, 43)
        lblLocatie.Text = Language(ItemIndex, 44)
        cbMultiProg.Text = Language(ItemIndex, 46)
        PrintButton.Text = Language(ItemIndex, 75)
        SetUpButton.Text = Language(ItemIndex, 76)
        Label6.Text = Language(ItemIndex, 77)
        Label12.Text = Language(ItemIndex, 78)
        RadioButton1.Text = Language(ItemIndex, 12)
        RadioButton2.Text = Language(ItemIndex, 13)
        RadioButton3.Text = Language(ItemIndex, 11)
        GroupBox1.Text = Language(ItemIndex, 16)
        RadioButton4.Text = Language(ItemIndex, 79)
        cbSpecialCmd.Text = Language(ItemIndex, 27)

        ' In percent; GetMinimumDimLevelPercentage keeps the level trackbars at or above it.
        MinimumDimLevelPercentage = 10

        ' Solar curve
        For Index = 0 To 76
            C(Index) = 1
        Next
        ' The curve is 0 at points 0-6 and 71-76. It rises as a sine from 0 at point 7 to 1 at
        ' point 30, stays 1 up to 46, then falls as a cosine from 1 at 47 to 0 at 70. Point 19 is
        ' sin(pi/2 * 12/23), about 0.73.
        C(0) = 0
        C(1) = 0
        C(2) = 0
        C(3) = 0
        C(4) = 0
        C(5) = 0
        C(6) = 0
        For Index = 7 To 30
            C(Index) = Math.Sin(Math.PI / 2 * ((Index - 7) / 23))
        Next
        For Index = 47 To 70
            C(Index) = Math.Cos(Math.PI / 2 * ((Index - 47) / 23))
        Next
        C(71) = 0
        C(72) = 0
        C(73) = 0
        C(74) = 0
        C(75) = 0
        C(76) = 0

        LocationCountAdjust()
        ' Empty entries are skipped, so the country list holds only filled names.
        For Index = 1 To UBound(LocationCount)
            If LocationCount(Index, 1) <> "" Then
                cmbCountryList.Items.Add(LocationCount(Index, 1))
            End If
        Next
        ' The list still holds every offset, so its position is the offset's row: its country and
        ' the offset are selected.
        MidnightOffsetIndexCount(cmbMidnightOffset.SelectedIndex + 1)

        Try
            ' GetPortNames is called again for each item. With no ports UBound is -1, so nothing
            ' is added and no error is raised. Any exception shows text 42 and ends the
            ' application.
            For Index = 0 To UBound(System.IO.Ports.SerialPort.GetPortNames())
                cmbCompoort.Items.Add(System.IO.Ports.SerialPort.GetPortNames()(Index))
            Next
            cmbCompoort.Text = My.Settings.SelectedApplicationComport
        Catch ex As Exception
            MsgBox(Language(SelectedApplicationLanguage, 42))
            End
        End Try

        Try
            ' Any failure here is ignored; CreateDirectory does nothing if the folder already
            ' exists.
            System.IO.Directory.CreateDirectory("C:\DynadimmerDimmingShapes")
        Catch DirectoryError
        End Try
    End Sub

    ''' <summary>
    ''' Appends the extra text in parentheses after TitleString, or shows TitleString alone when it
    ''' is empty.
    ''' </summary>
    Private Sub AdjustTitleText(ByVal SomeExtraText As String)
        If SomeExtraText <> "" Then
            Me.Text = TitleString & "   (" & SomeExtraText & ")"
        Else
            Me.Text = TitleString
        End If
    End Sub

    ''' <summary>
    ''' Any resize of the outer panel lays out the form again through AdjustForm.
    ''' </summary>
    Private Sub pnlOmtrek_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlOmtrek.Resize
        AdjustForm()
    End Sub

    ''' <summary>
    ''' Each trackbar unit is 5 percent. A value at or below the minimum percentage is raised to
    ''' minimum \ 5, so with 10 percent the values 0, 1 and 2 all become 2 and 3 stays 3. The result
    ''' is an Object and is converted when assigned.
    ''' </summary>
    Private Function GetMinimumDimLevelPercentage(ByVal NewValue As Integer) As Object
        If NewValue * 5 <= MinimumDimLevelPercentage Then
            GetMinimumDimLevelPercentage = MinimumDimLevelPercentage \ 5
        Else
            GetMinimumDimLevelPercentage = NewValue
        End If
    End Function

    Private Sub trbNiveau1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbNiveau1.Scroll
        ' Writing Value back inside Scroll moves the thumb to the clamped position before the text
        ' and graph use it.
        trbNiveau1.Value = GetMinimumDimLevelPercentage(trbNiveau1.Value)
        txtPercentage1.Text = CStr(trbNiveau1.Value * 5)
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau2_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbNiveau2.Scroll
        ' Same clamping as level 1, applied to the second trackbar before its percentage text and
        ' the graph update.
        trbNiveau2.Value = GetMinimumDimLevelPercentage(trbNiveau2.Value)
        txtPercentage2.Text = CStr(trbNiveau2.Value * 5)
        AdjustGrafiek()
    End Sub

    Private Sub trbNiveau3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trbNiveau3.Scroll
        ' Same clamping for the third level trackbar.
        trbNiveau3.Value = GetMinimumDimLevelPercentage(trbNiveau3.Value)
        txtPercentage3.Text = CStr(trbNiveau3.Value * 5)
        AdjustGrafiek()
    End Sub

End Class
