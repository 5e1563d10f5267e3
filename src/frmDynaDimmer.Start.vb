' Builds the main programming form at startup: it fits the window to the primary screen and
' switches time captions to 12-hour text for region 2. It then loads region-specific
' comma-separated data, language and offset files into shared tables, checking each one against a
' trailing checksum line and ending the application if any check fails. After loading it restores
' the saved language, offset and COM-port choices from My.Settings, applies the chosen language's
' captions to controls and fills the C weight table. Small helpers set the window title per
' region, toggle the three program buttons, close the port on exit and clamp a dim level to the
' minimum.
Imports System.Text
Imports System.IO
Imports System.IO.Ports

Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

    Private ReadedDimRegime As String = ""
    Private RetrievedUsbDimRegime As String = ""

    ''' <summary>
    ''' The constructor must call InitializeComponent first, because every later step reads or
    ''' writes designer controls. Its steps run in a fixed order: files are loaded before any saved
    ''' setting is matched against the tables they fill.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AdjustTitleText("")

        Dim TextLine As String
        Dim Idx, i, Row As Integer
        Dim Reader As StreamReader
        Dim Checksum As Double
        Dim ChecksumLine As String
        Dim ScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height
        Dim ScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width

        ' The first branch handles a form that is too tall but narrower than the screen, and only
        ' trims the height. The second handles a form that is both taller and wider than the
        ' screen, and trims both sides with margins. Example: on a 1920x1080 screen, a form 1100
        ' high and 1000 wide becomes 1050 high.
        If Me.Size.Height > ScreenHeight - 30 And Me.Size.Width < ScreenWidth Then
            Me.Height = ScreenHeight - 30
        ElseIf Me.Size.Height > ScreenHeight And Me.Size.Width > ScreenWidth Then
            StartPosition = FormStartPosition.Manual
            Me.Height = ScreenHeight - 48
            Me.Width = ScreenWidth - 15
        End If

        ' Region 2 gets 12-hour captions on the start and stop boxes and on the graph axis labels.
        ' Other regions keep the designer text.
        If My.Settings.SelectedRegion = 2 Then
            txtStartTijd1.Text = "3:00 PM"
            txtStartTijd2.Text = "3:00 PM"
            txtStartTijd3.Text = "3:00 PM"
            txtStartTijd4.Text = "3:00 PM"
            txtStartTijd5.Text = "3:00 PM"
            txtStopTijd1.Text = "3:00 PM"
            txtStopTijd2.Text = "3:00 PM"
            txtStopTijd3.Text = "3:00 PM"
            txtStopTijd4.Text = "3:00 PM"
            lblGL15.Text = "3 pm"
            lblGL17.Text = "5 pm"
            lblGL19.Text = "7 pm"
            lblGL21.Text = "9 pm"
            lblGL23.Text = "11 pm"
            lblGL01.Text = "1 am"
            lblGL03.Text = "3 am"
            lblGL05.Text = "5 am"
            lblGL07.Text = "7 am"
            lblGL09.Text = "9 am"
            lblLN1Text6.Text = "3:00 PM"
            lblLN1Text8.Text = "10:00 AM"
            lblLN1Text7.Text = "12:00 AM"
            Label11.Text = "3:00 PM"
            Label10.Text = "10:00 AM"
            Label9.Text = "12:00 AM"
            Label19.Text = "3:00 PM"
            Label18.Text = "10:00 AM"
            Label17.Text = "12:00 AM"
            Label27.Text = "3:00 PM"
            Label26.Text = "10:00 AM"
            Label25.Text = "12:00 AM"
        End If

        ' Currency starts on the first item. Region 0 later adds a yen entry and moves the
        ' selection to it.
        cmbCurrency.SelectedIndex = 0
        O = 38
        AdjustGrafiek()

        ' The file is chosen by region, and any value other than 0 or 1 falls to the NA file. The
        ' relative file name resolves against the current working directory.
        If My.Settings.SelectedRegion = 0 Then
            Reader = New StreamReader("DynadimmerDataFile_AP.txt", Encoding.Default)
        ElseIf My.Settings.SelectedRegion = 1 Then
            Reader = New StreamReader("DynadimmerDataFile_EU.txt", Encoding.Default)
        Else
            Reader = New StreamReader("DynadimmerDataFile_NA.txt", Encoding.Default)
        End If
        ' The checksum covers each raw line before trimming. It adds the line length plus each
        ' character code times its 1-based position, and subtracts 1e9 whenever the total passes
        ' 1e9. Example: "AB" gives 2 + 65*1 + 66*2 = 199.
        TextLine = Reader.ReadLine()
        Row = 1
        Checksum = 0
        ChecksumLine = ""
        Do While TextLine IsNot Nothing
            Checksum += Len(TextLine)
            For i = 1 To Len(TextLine)
                Checksum += Asc(Mid(TextLine, i, 1)) * i
                If Checksum > 1000000000.0 Then Checksum -= 1000000000.0
            Next
            TextLine = TextLine.Trim()
            Idx = 1
            ' The trimmed line is split at every comma into Data(Row, 1), Data(Row, 2) and so on.
            ' Example: "1,LED-X,5" fills columns 1 to 3. There is no quoting, so a comma always
            ' starts a new field, and the last field keeps at most 99 characters.
            i = InStr(1, TextLine, ",")
            Do While i <> 0
                Data(Row, Idx) = Mid(TextLine, 1, i - 1)
                Idx = Idx + 1
                TextLine = Mid(TextLine, i + 1, 999)
                i = InStr(1, TextLine, ",")
            Loop
            Data(Row, Idx) = Mid(TextLine, 1, 99)
            ' Only rows with a non-empty 42nd field add their column-2 name to the lamp list. A VB
            ' string compared with Nothing treats Nothing as "", so rows with fewer fields are
            ' skipped too.
            If Data(Row, 42) <> Nothing Then
                cmbLampType.Items.Add(Data(Row, 2))
            End If
            TextLine = Reader.ReadLine()
            ' A following line shorter than 15 characters is taken as the checksum trailer and
            ' ends the loop, so data lines must be at least 15 characters long. At end of file the
            ' trailer stays empty.
            If Len(TextLine) < 15 Then
                ChecksumLine = TextLine
                TextLine = Nothing
            End If
            Row = Row + 1
        Loop
        Reader.Close()
        ' The first 14 characters of the trailer must equal the computed checksum exactly. A
        ' missing trailer or a mismatch shows a message, and End stops the process at once.
        If Len(ChecksumLine) > 0 Then
            If CDbl(Mid(ChecksumLine, 1, 14)) <> Checksum Then
                MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
                End
            End If
        Else
            MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
            End
        End If

        ' Regions 0 and 1 also load the "_v2.x" file into Data2, using the same parsing and
        ' checksum rules. This pass adds nothing to the lamp list.
        If My.Settings.SelectedRegion <> 2 Then
            If My.Settings.SelectedRegion = 0 Then
                Reader = New StreamReader("DynadimmerDataFile_AP_v2.x.txt", Encoding.Default)
            ElseIf My.Settings.SelectedRegion = 1 Then
                Reader = New StreamReader("DynadimmerDataFile_EU_v2.x.txt", Encoding.Default)
            End If
            TextLine = Reader.ReadLine()
            Row = 1
            Checksum = 0
            ChecksumLine = ""
            Do While TextLine IsNot Nothing
                Checksum += Len(TextLine)
                For i = 1 To Len(TextLine)
                    Checksum += Asc(Mid(TextLine, i, 1)) * i
                    If Checksum > 1000000000.0 Then Checksum -= 1000000000.0
                Next
                TextLine = TextLine.Trim()
                Idx = 1
                i = InStr(1, TextLine, ",")
                Do While i <> 0
                    Data2(Row, Idx) = Mid(TextLine, 1, i - 1)
                    Idx = Idx + 1
                    TextLine = Mid(TextLine, i + 1, 999)
                    i = InStr(1, TextLine, ",")
                Loop
                Data2(Row, Idx) = Mid(TextLine, 1, 99)
                TextLine = Reader.ReadLine()
                If Len(TextLine) < 15 Then
                    ChecksumLine = TextLine
                    TextLine = Nothing
                End If
                Row = Row + 1
            Loop
            Reader.Close()
            If Len(ChecksumLine) > 0 Then
                If CDbl(Mid(ChecksumLine, 1, 14)) <> Checksum Then
                    MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
                    End
                End If
            Else
                MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
                End
            End If
        End If

        ' Only region 1 loads the "_v1.3" file into Data1, again with the same checksum and
        ' trailer rules.
        If My.Settings.SelectedRegion = 1 Then
            Reader = New StreamReader("DynadimmerDataFile_EU_v1.3.txt", Encoding.Default)
            TextLine = Reader.ReadLine()
            Row = 1
            Checksum = 0
            ChecksumLine = ""
            Do While TextLine IsNot Nothing
                Checksum += Len(TextLine)
                For i = 1 To Len(TextLine)
                    Checksum += Asc(Mid(TextLine, i, 1)) * i
                    If Checksum > 1000000000.0 Then Checksum -= 1000000000.0
                Next
                TextLine = TextLine.Trim()
                Idx = 1
                i = InStr(1, TextLine, ",")
                Do While i <> 0
                    Data1(Row, Idx) = Mid(TextLine, 1, i - 1)
                    Idx = Idx + 1
                    TextLine = Mid(TextLine, i + 1, 999)
                    i = InStr(1, TextLine, ",")
                Loop
                Data1(Row, Idx) = Mid(TextLine, 1, 99)
                TextLine = Reader.ReadLine()
                If Len(TextLine) < 15 Then
                    ChecksumLine = TextLine
                    TextLine = Nothing
                End If
                Row = Row + 1
            Loop
            Reader.Close()
            If Len(ChecksumLine) > 0 Then
                If CDbl(Mid(ChecksumLine, 1, 14)) <> Checksum Then
                    MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
                    End
                End If
            Else
                MsgBox("Data file error, application stopped.", MsgBoxStyle.OkOnly)
                End
            End If
        End If

        Checksum = 0
        ChecksumLine = ""
        If My.Settings.SelectedRegion = 0 Then
            ' Language files are read as UTF-16, and AscW feeds UTF-16 code units into the same
            ' checksum formula. Here the remainder is kept up to 9999 characters, for long
            ' translated lines.
            Reader = New StreamReader("DynadimmerLanguageFile_AP.txt", Encoding.Unicode)
        ElseIf My.Settings.SelectedRegion = 1 Then
            Reader = New StreamReader("DynadimmerLanguageFile_EU.txt", Encoding.Unicode)
        Else
            Reader = New StreamReader("DynadimmerLanguageFile_NA.txt", Encoding.Unicode)
        End If
        TextLine = Reader.ReadLine()
        Row = 1
        Do While TextLine IsNot Nothing
            Checksum += Len(TextLine)
            For i = 1 To Len(TextLine)
                Checksum += AscW(Mid(TextLine, i, 1)) * i
                If Checksum > 1000000000.0 Then Checksum -= 1000000000.0
            Next
            TextLine = TextLine.Trim()
            Idx = 1
            i = InStr(1, TextLine, ",")
            Do While i <> 0
                Language(Row, Idx) = Mid(TextLine, 1, i - 1)
                Idx = Idx + 1
                TextLine = Mid(TextLine, i + 1, 9999)
                i = InStr(1, TextLine, ",")
            Loop
            Language(Row, Idx) = Mid(TextLine, 1, 99)
            ' Every language name goes into the application-language list. The Chinese entry is
            ' left out of the programmer-language list.
            cmbApplicatieLanguage.Items.Add(Language(Row, 2))
            If Language(Row, 2) <> "中文" Then
                cmbProgrammerLanguage.Items.Add(Language(Row, 2))
            End If
            TextLine = Reader.ReadLine()
            If Len(TextLine) < 15 Then
                ChecksumLine = TextLine
                TextLine = Nothing
            End If
            Row = Row + 1
        Loop
        Reader.Close()
        If Len(ChecksumLine) > 0 Then
            If CDbl(Mid(ChecksumLine, 1, 14)) <> Checksum Then
                MsgBox("Language file error, application stopped.", MsgBoxStyle.OkOnly)
                End
            End If
        Else
            MsgBox("Language file error, application stopped.", MsgBoxStyle.OkOnly)
            End
        End If

        Checksum = 0
        ChecksumLine = ""
        ' The offset file uses the default encoding for region 1 and UTF-16 for the other regions.
        ' Its trailer limit is 11 characters, so offset lines must be at least 11 characters long.
        If My.Settings.SelectedRegion = 0 Then
            Reader = New StreamReader("DynadimmerOffsetFile_AP.txt", Encoding.Unicode)
        ElseIf My.Settings.SelectedRegion = 1 Then
            Reader = New StreamReader("DynadimmerOffsetFile_EU.txt", Encoding.Default)
        Else
            Reader = New StreamReader("DynadimmerOffsetFile_NA.txt", Encoding.Unicode)
        End If
        TextLine = Reader.ReadLine()
        Row = 1
        Do While TextLine IsNot Nothing
            Checksum += Len(TextLine)
            For i = 1 To Len(TextLine)
                Checksum += AscW(Mid(TextLine, i, 1)) * i
                If Checksum > 1000000000.0 Then Checksum -= 1000000000.0
            Next
            TextLine = TextLine.Trim()
            Idx = 1
            i = InStr(1, TextLine, ",")
            Do While i <> 0
                MidNightOffset(Row, Idx) = Mid(TextLine, 1, i - 1)
                Idx = Idx + 1
                TextLine = Mid(TextLine, i + 1, 9999)
                i = InStr(1, TextLine, ",")
            Loop
            MidNightOffset(Row, Idx) = Mid(TextLine, 1, 99)
            ' When the saved language is Chinese, the offset list shows column 5 of each row
            ' instead of column 2.
            If My.Settings.SelectedApplicationLanguage = "中文" Then
                cmbMidnightOffset.Items.Add(MidNightOffset(Row, 5))
            Else
                cmbMidnightOffset.Items.Add(MidNightOffset(Row, 2))
            End If
            TextLine = Reader.ReadLine()
            If Len(TextLine) < 11 Then
                ChecksumLine = TextLine
                TextLine = Nothing
            End If
            Row = Row + 1
        Loop
        Reader.Close()
        If Len(ChecksumLine) > 0 Then
            If CDbl(Mid(ChecksumLine, 1, 14)) <> Checksum Then
                MsgBox("Offset file error, application stopped.", MsgBoxStyle.OkOnly)
                End
            End If
        Else
            MsgBox("Offset file error, application stopped.", MsgBoxStyle.OkOnly)
            End
        End If

        ' The search matches the saved language against column 1. If the loop ends without a
        ' match, i is UBound + 1, and the >= test sends that case, and a stop on the last row,
        ' back to row 1.
        For i = 1 To UBound(Language, 1)
            If Language(i, 1) = My.Settings.SelectedApplicationLanguage Then Exit For
        Next
        If i >= UBound(Language, 1) Then i = 1
        cmbApplicatieLanguage.SelectedItem = i
        ' With no saved language, the list text shows the name of the first row.
        If My.Settings.SelectedApplicationLanguage = "" Then
            cmbApplicatieLanguage.Text = Language(1, 2)
        End If

        For i = 1 To UBound(Language, 1)
            If Language(i, 1) = My.Settings.SelectedProgrammerLanguage Then Exit For
        Next
        If i >= UBound(Language, 1) Then i = 1
        cmbProgrammerLanguage.SelectedItem = i
        If My.Settings.SelectedProgrammerLanguage = "" Then
            cmbProgrammerLanguage.Text = Language(1, 2)
        End If

        ' The offset row is found by comparing column 1, converted with CDbl, against the saved
        ' numeric offset. Any index above 254 falls back to row 1.
        For i = 1 To UBound(MidNightOffset, 1)
            If CDbl(MidNightOffset(i, 1)) = My.Settings.ApplicationOffset Then Exit For
        Next
        If i > 254 Then i = 1
        ' With no saved offset text, a default is shown: row 5 for region 2, column 5 of row 1 for
        ' Chinese, otherwise column 2 of row 1. Otherwise i - 1 is used, because list positions
        ' start at 0 while table rows start at 1 and were added in row order. Example: row 3
        ' selects index 2.
        If My.Settings.SelectedApplicationOffset = "" Then
            If My.Settings.SelectedRegion = 2 Then
                cmbMidnightOffset.Text = MidNightOffset(5, 2)
            ElseIf My.Settings.SelectedApplicationLanguage = "中文" Then
                cmbMidnightOffset.Text = MidNightOffset(1, 5)
            Else
                cmbMidnightOffset.Text = MidNightOffset(1, 2)
            End If
        Else
            cmbMidnightOffset.SelectedIndex = i - 1
        End If

        ' Region 0 adds the yen entry and selects index 2, the position it takes when the list
        ' already holds two items.
        If My.Settings.SelectedRegion = 0 Then
            cmbCurrency.Items.Add("￥")
            cmbCurrency.SelectedIndex = 2
        End If

        ' This second language search matches column 2, the display name, and keeps the row in
        ' SelectedApplicationLanguage for later text lookups. Each caption below comes from a
        ' fixed column of that row.
        For Idx = 1 To UBound(Language, 1)
            If My.Settings.SelectedApplicationLanguage = Language(Idx, 2) Then Exit For
        Next
        If Idx >= UBound(Language, 1) Then Idx = 1
        SelectedApplicationLanguage = Idx
        grpInstellingen.Text = Language(Idx, 3)
        grpLampSelectie.Text = Language(Idx, 74)
        lblDimregime.Text = Language(Idx, 5)
        lblLamp.Text = Language(Idx, 4)
        cmdBrowse.Text = Language(Idx, 6)
        cmdSave.Text = Language(Idx, 7)
        grpGrafiek.Text = Language(Idx, 8)
        grpLichtNiveau1.Text = Language(Idx, 9)
        grpLichtNiveau2.Text = Language(Idx, 10)
        grpLichtNiveau3.Text = Language(Idx, 11)
        grpLichtNiveau4.Text = Language(Idx, 12)
        grpLichtNiveau5.Text = Language(Idx, 13)
        lblStart_1.Text = Language(Idx, 14)
        lblStop_1.Text = Language(Idx, 15)
        lblStart_2.Text = Language(Idx, 14)
        lblStop_2.Text = Language(Idx, 15)
        lblStart_3.Text = Language(Idx, 14)
        lblStop_3.Text = Language(Idx, 15)
        lblStart_4.Text = Language(Idx, 14)
        lblStop_4.Text = Language(Idx, 15)
        lblStart_5.Text = Language(Idx, 14)
        cmdOphalenA.Text = Language(Idx, 16)
        cmdProgrammeerA.Text = Language(Idx, 17)
        cmdOphalenB.Text = Language(Idx, 18)
        cmdProgrammeerB.Text = Language(Idx, 19)
        cmdOphalenC.Text = Language(Idx, 20)
        cmdProgrammeerC.Text = Language(Idx, 21)
        btnUsbProgram.Text = Language(Idx, 45)
        btnUsbRead.Text = Language(Idx, 47)
        grpBesparing.Text = Language(Idx, 22)
        lblText.Text = Language(Idx, 23)
        Label1.Text = Language(Idx, 24)
        Label7.Text = Language(Idx, 25)
        Label4.Text = Language(Idx, 26)
        lblApplicatieTaal.Text = Language(Idx, 30)
        lblProgrammeerTaal.Text = Language(Idx, 31)
        lblCompoort.Text = Language(Idx, 33)
        grpTaal.Text = Language(Idx, 43)
        lblLocatie.Text = Language(Idx, 44)
        cbMultiProg.Text = Language(Idx, 46)
        PrintButton.Text = Language(Idx, 75)
        SetUpButton.Text = Language(Idx, 76)
        Label6.Text = Language(Idx, 77)
        Label12.Text = Language(Idx, 78)
        rbUSB.Text = Language(Idx, 79)
        rbCOM.Text = Language(Idx, 83)
        cbReadOnly.Text = Language(Idx, 84)

        MinimumDimLevelPercentage = 10

        ' C gets 77 weights. Indexes 0-6 and 71-76 are 0, indexes 31-46 stay 1, indexes 7-30 rise
        ' on a quarter sine and indexes 47-70 fall on a quarter cosine, each over 23 steps.
        ' Example: C(18) = sin(pi/2 * 11/23), about 0.683.
        For i = 0 To 76
            C(i) = 1
        Next
        C(0) = 0
        C(1) = 0
        C(2) = 0
        C(3) = 0
        C(4) = 0
        C(5) = 0
        C(6) = 0
        For i = 7 To 30
            C(i) = Math.Sin(1.5707963267948966 * ((i - 7) / 23))
        Next
        For i = 47 To 70
            C(i) = Math.Cos(1.5707963267948966 * ((i - 47) / 23))
        Next
        C(71) = 0
        C(72) = 0
        C(73) = 0
        C(74) = 0
        C(75) = 0
        C(76) = 0
        If My.Settings.SelectedRegion = 2 Then
            cmbLampType.Text = "LED-INTA-0700C-210-DNM"
        End If

        Try
            ' Each available serial port name is listed, then the saved port is restored. With no
            ' ports the loop does not run. Any exception shows the message from language column 42
            ' and ends the application.
            For i = 0 To UBound(SerialPort.GetPortNames())
                cmbCompoort.Items.Add(SerialPort.GetPortNames()(i))
            Next
            cmbCompoort.Text = My.Settings.SelectedApplicationComport
        Catch ex As Exception
            MsgBox(Language(SelectedApplicationLanguage, 42), MsgBoxStyle.OkOnly)
            End
        End Try

        Try
            ' CreateDirectory does nothing when the folder already exists. Any other failure is
            ' ignored, so startup continues.
            Directory.CreateDirectory("C:\DynadimmerDimmingShapes")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds the title from TitleString plus a region suffix, with the extra text in parentheses
    ''' when it is non-empty. Regions other than 0 and 1 show North America. Example: region 1 with
    ''' "a.txt" gives TitleString &amp; " - Europe   (a.txt)".
    ''' </summary>
    Private Sub AdjustTitleText(ByVal SomeExtraText As String)
        If My.Settings.SelectedRegion = 0 Then
            If SomeExtraText <> "" Then
                Me.Text = TitleString & " - Asia Pacific   (" + SomeExtraText + ")"
            Else
                Me.Text = TitleString & " - Asia Pacific"
            End If
        ElseIf My.Settings.SelectedRegion = 1 Then
            If SomeExtraText <> "" Then
                Me.Text = TitleString & " - Europe   (" + SomeExtraText + ")"
            Else
                Me.Text = TitleString & " - Europe"
            End If
        Else
            If SomeExtraText <> "" Then
                Me.Text = TitleString & " - North America   (" + SomeExtraText + ")"
            Else
                Me.Text = TitleString & " - North America"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables the three program buttons together; DisableProgrammButtons below is its counterpart.
    ''' </summary>
    Private Sub EnableProgrammButtons()
        cmdProgrammeerA.Enabled = True
        cmdProgrammeerB.Enabled = True
        cmdProgrammeerC.Enabled = True
    End Sub

    Private Sub DisableProgrammButtons()
        cmdProgrammeerA.Enabled = False
        cmdProgrammeerB.Enabled = False
        cmdProgrammeerC.Enabled = False
    End Sub

    ''' <summary>
    ''' Releases the serial port through CloseComport when the form closes.
    ''' </summary>
    Private Sub frmDynaDimmer_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CloseComport()
    End Sub

    Private CurrentDataBaseID As Integer = 0
    Private CurrentRetriveProgrammerSlot As String = "A" ' Only a string "A", "B", "C" is allowed to assign!
    Private DimmingCurveConvert As Boolean = False
    ''' <summary>
    ''' Filled in the constructor with the rising, flat and falling weights for indexes 0 to 76.
    ''' </summary>
    Private C(76) As Double
    Dim LampTypeError As Boolean = False
    Private SaveIndicator As Boolean = True

    Private Sub pnlOmtrek_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlOmtrek.Resize
        'Category: ==============================================
        'Component: Dynadimmer Programmer
        'Name: PICTUREBOX-RESIZE
        'Task: RESHAPING OF GRAFIX WHEN CHANGING WINDOW SHAPE
        AdjustForm()

    End Sub

    ''' <summary>
    ''' NewValue times 5 is compared with MinimumDimLevelPercentage. At or below it, the minimum
    ''' divided by 5 (integer division) is returned; otherwise NewValue is returned unchanged.
    ''' Example: with the minimum 10, inputs 1 and 2 return 2 and input 3 returns 3.
    ''' </summary>
    Private Function GetMinimumDimLevelPercentage(ByVal NewValue As Integer)
        If (NewValue * 5) <= MinimumDimLevelPercentage Then Return (MinimumDimLevelPercentage \ 5)
        Return NewValue
    End Function

End Class
