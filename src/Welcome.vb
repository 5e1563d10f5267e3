' Welcome dialog for picking the application, programmer region and application language before
' opening a programming form. The constructor reads three region language files and fills the
' matching Language arrays, checking each file against a checksum stored on its last line and
' ending the program on a mismatch. Load sets cmbApplication.SelectedIndex, which triggers a chain
' of handlers: the application handler picks the region list and index, and the region handler
' fills the language list. Default_Flag marks these program-driven changes so that saved settings
' are not reset. OK checks the region's data and offset files, shows the chosen form and passes it
' any file named on the command line.
Imports System.IO

Public Class Welcome
    Const TitleString As String = "Stand-alone Controls Programming"
    ''' <summary>
    ''' Each language array has indexes 0 to 100, so one file can supply at most 101 language lines;
    ''' unused slots stay Nothing and are filtered out when a list is bound.
    ''' </summary>
    Dim Language_Asia(100) As String
    Dim Language_Euro(100) As String
    Dim Language_NA(100) As String
    ''' <summary>
    ''' The order here matters: OK_Click and the region handler treat index 0 as Asia Pacific, 1 as
    ''' Europe and 2 as North America.
    ''' </summary>
    Dim Region_Dynadimmer() As String
    Dim Region_Chronosense() As String
    ''' <summary>
    ''' True while handlers change the region combo from code; the region handler resets the stored
    ''' offset and programmer language only when this is False.
    ''' </summary>
    Dim Default_Flag As Boolean = False
    ''' <summary>
    ''' Language that the region handler writes into cmbApplicationLanguage after rebinding; reset
    ''' to English when the application or region changes.
    ''' </summary>
    Dim templanguage As String = "English"
    Public OpenFileName As String = ""

    ''' <summary>
    ''' The three region blocks below are identical apart from file name and target array. A missing
    ''' file only shows a message and leaves its array empty. A checksum failure calls End, which
    ''' stops the whole application before the form is shown.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Region_Dynadimmer = {"Asia Pacific", "Europe", "North America"}
        Region_Chronosense = {"North America"}

        Dim InputString As String
        Dim i As Integer
        Dim Index As Integer
        Dim Reader As StreamReader
        Dim CheckSum As Double
        Dim TempString As String

        Directory.SetCurrentDirectory(Application.StartupPath)

        ' Build a check sum
        ' Europe region
        If File.Exists("DynadimmerLanguageFile_EU.txt") Then       'Check language file existence

            Reader = New StreamReader("DynadimmerLanguageFile_EU.txt", System.Text.Encoding.Unicode)
            CheckSum = 0        'Reset checksum accumulate
            TempString = ""
            InputString = Reader.ReadLine
            Index = 0

            Do Until InputString Is Nothing

                ' Checksum per line is its length plus each character code times its 1-based
                ' position; for the line "ab" that is 2 + 97*1 + 98*2 = 295. When the running
                ' total goes above 1e9, 1e9 is subtracted so the sum stays bounded.
                CheckSum = CheckSum + Len(InputString)

                For i = 1 To Len(InputString)         'Add more weight to the location of characters in the language file
                    CheckSum = CheckSum + AscW(Mid(InputString, i, 1)) * i
                    If CheckSum > 1000000000 Then CheckSum = CheckSum - 1000000000     'Prevent value out of range
                Next

                ' Keeps the second comma-separated field, so "1,English,x" yields "English". With
                ' no first comma, InStr returns 0 and the whole line is searched. With no second
                ' comma, Mid gets a length of -1 and throws.
                InputString = InputString.Trim
                'Find the 2nd comma
                i = InStr(1, InputString, ",")
                InputString = Mid(InputString, i + 1, 9999)
                i = InStr(1, InputString, ",")
                Language_Euro(Index) = Mid(InputString, 1, i - 1)

                ' The next line is read before the length test, so the first line is always
                ' treated as data. Any later line under 15 characters, including a blank line or
                ' end of file (Nothing has length 0), ends the loop and is kept as the checksum
                ' record. That record is not added to the sum.
                InputString = Reader.ReadLine

                If Len(InputString) < 15 Then      'Stop reading the rest because InputString is the present CRC
                    TempString = InputString
                    InputString = Nothing
                End If

                Index = Index + 1
            Loop

            Reader.Close()

            ' At end of file TempString is Nothing, so a file without a short final line fails
            ' here. Only the first 14 characters are parsed, and a non-numeric record makes CDbl
            ' throw.
            If Len(TempString) > 0 Then         'Check if EOF or checksum record appears
                If CDbl(Mid(TempString, 1, 14)) <> CheckSum Then
                    MsgBox("EU Language file error, application stopped.")
                    End
                End If
            Else
                MsgBox("EU Language file error, application stopped.")
                End
            End If

        Else
            MsgBox("Europe language file not exist!")
        End If

        ' Asia Pacific region
        If File.Exists("DynadimmerLanguageFile_AP.txt") Then
            Reader = New StreamReader("DynadimmerLanguageFile_AP.txt", System.Text.Encoding.Unicode)
            CheckSum = 0        'Reset checksum accumulate
            TempString = ""
            InputString = Reader.ReadLine
            Index = 0
            Do Until InputString Is Nothing

                CheckSum = CheckSum + Len(InputString)

                For i = 1 To Len(InputString)         'Add more weight to the location of characters in the language file
                    CheckSum = CheckSum + AscW(Mid(InputString, i, 1)) * i
                    If CheckSum > 1000000000 Then CheckSum = CheckSum - 1000000000     'Prevent value out of range
                Next

                InputString = InputString.Trim
                'Find the 2nd comma
                i = InStr(1, InputString, ",")
                InputString = Mid(InputString, i + 1, 9999)
                i = InStr(1, InputString, ",")
                Language_Asia(Index) = Mid(InputString, 1, i - 1)

                InputString = Reader.ReadLine

                If Len(InputString) < 15 Then      'Stop reading the rest because InputString is the present CRC
                    TempString = InputString
                    InputString = Nothing
                End If

                Index = Index + 1
            Loop

            Reader.Close()

            If Len(TempString) > 0 Then
                If CDbl(Mid(TempString, 1, 14)) <> CheckSum Then
                    MsgBox("AP Language file error, application stopped.")
                    End
                End If
            Else
                MsgBox("AP Language file error, application stopped.")
                End
            End If
        Else
            MsgBox("Aisa Pacific language file not exist!")
        End If

        ' North America region
        If File.Exists("DynadimmerLanguageFile_NA.txt") Then
            Reader = New StreamReader("DynadimmerLanguageFile_NA.txt", System.Text.Encoding.Unicode)
            CheckSum = 0        'Reset checksum accumulate
            TempString = ""
            InputString = Reader.ReadLine
            Index = 0
            Do Until InputString Is Nothing

                CheckSum = CheckSum + Len(InputString)

                For i = 1 To Len(InputString)         'Add more weight to the location of characters in the language file
                    CheckSum = CheckSum + AscW(Mid(InputString, i, 1)) * i
                    If CheckSum > 1000000000 Then CheckSum = CheckSum - 1000000000     'Prevent value out of range
                Next

                InputString = InputString.Trim
                'Find the 2nd comma
                i = InStr(1, InputString, ",")
                InputString = Mid(InputString, i + 1, 9999)
                i = InStr(1, InputString, ",")
                Language_NA(Index) = Mid(InputString, 1, i - 1)

                InputString = Reader.ReadLine

                If Len(InputString) < 15 Then      'Stop reading the rest because InputString is the present CRC
                    TempString = InputString
                    InputString = Nothing
                End If

                Index = Index + 1
            Loop

            Reader.Close()

            If Len(TempString) > 0 Then
                If CDbl(Mid(TempString, 1, 14)) <> CheckSum Then
                    MsgBox("NA Language file error, application stopped.")
                    End
                End If
            Else
                MsgBox("NA Language file error, application stopped.")
                End
            End If
        Else
            MsgBox("North America Language file not exist!")
        End If
    End Sub

    Private Sub OK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK.Click

        ' An empty language text blocks continuing, which happens when the region's language file
        ' was missing and the list is empty.
        If cmbApplicationLanguage.Text = "" Then
            MsgBox("Please select a valid application language!")
            Return
        End If

        ' The region is looked up in Region_Dynadimmer order: Asia Pacific, Europe, North America,
        ' so Chronosense's only region checks the North America files. End stops the whole
        ' application, not just this dialog.
        Select Case Array.IndexOf(Region_Dynadimmer, cmbProgrammerRegion.Text)
            ' Each region needs both its data file and its offset file. Any text not in
            ' Region_Dynadimmer gives -1 and falls to Case Else, which checks the North America
            ' files.
            Case 0
                If Not File.Exists("DynadimmerDataFile_AP.txt") Then
                    MsgBox("AP data file not exists!")
                    End
                End If

                If Not File.Exists("DynadimmerOffsetFile_AP.txt") Then
                    MsgBox("AP offset file not exists!")
                    End
                End If

            Case 1

                If Not File.Exists("DynadimmerDataFile_EU.txt") Then
                    MsgBox("EU data file not exists!")
                    End
                End If

                If Not File.Exists("DynadimmerOffsetFile_EU.txt") Then
                    MsgBox("EU offset file not exists!")
                    End
                End If

            Case Else

                If Not File.Exists("DynadimmerDataFile_NA.txt") Then
                    MsgBox("NA data file not exists!")
                    End
                End If

                If Not File.Exists("DynadimmerOffsetFile_NA.txt") Then
                    MsgBox("NA offset file not exists!")
                    End
                End If

        End Select

        ' Index 0 is Chronosense and any other index is Dynadimmer, matching the region lists
        ' chosen in cmbApplication_SelectedIndexChanged.
        If cmbApplication.SelectedIndex = 0 Then

            frmChronosense.Show()

            If OpenFileName <> "" Then
                ' Drops the first and last characters of the command-line text (the quotes around
                ' a path) before the form opens that file. OpenFileName is then cleared so the
                ' file is opened only once.
                frmChronosense.ofilename = Mid(OpenFileName, 2, OpenFileName.Length - 2)
                frmChronosense.OpenExistingFile()
                OpenFileName = ""
            Else
                frmChronosense.ofilename = ""
            End If


        Else

            frmDynaDimmer.Show()

            If OpenFileName <> "" Then
                frmDynaDimmer.ofilename = Mid(OpenFileName, 2, OpenFileName.Length - 2)             'Get rid of the surrounding quotes
                frmDynaDimmer.OpenExistingFile()
                OpenFileName = ""
            Else
                frmDynaDimmer.ofilename = ""
            End If

        End If
        Me.Close()

    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles [Cancel].Click
        ' Closes the dialog without opening either form or checking any files.
        Me.Close()
    End Sub

    Private Sub Welcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Command() returns the whole command-line argument string, which OK_Click later unquotes
        ' and passes to the chosen form.
        OpenFileName = Command()
        '---------------------------------------------------------------------------------------------- 
        ' ApplicationTitle()        
        '---------------------------------------------------------------------------------------------- 
        ' If our project title is specified in the VisualBasicProjectPanel, we'll use it,
        ' like to see   [Project Menu/Properties/Application/Title]
        '
        Dim StrProjectTitle As String
        StrProjectTitle = My.Application.Info.Title
        If StrProjectTitle <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' If the project title is not given, we'll strip the entire path off the assembly name
            ' and use what is left.
            '
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        '---------------------------------------------------------------------------------------------- 
        ' Version and Copyright()       
        '---------------------------------------------------------------------------------------------- 
        ' The copyright specified in the VisualBasicProjectPanel is used.
        '
        Version.Text = "( v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & " )"
        Copyright.Text = My.Application.Info.Copyright
        ' Set before the application index is assigned below, so the region change caused by that
        ' assignment does not reset the stored settings.
        Default_Flag = True

        If My.MySettings.Default.SelectedApplicationLanguage = "" Then
            My.MySettings.Default.SelectedApplicationLanguage = "English"
        End If

        templanguage = My.MySettings.Default.SelectedApplicationLanguage
        ' This assignment fires cmbApplication_SelectedIndexChanged, which binds the region list
        ' and selects the saved region, which in turn fills the language list.
        cmbApplication.SelectedIndex = My.MySettings.Default.SelectedApplication

    End Sub

    Private Sub cmbProgrammerRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProgrammerRegion.SelectedIndexChanged

        ' Runs only for a user-made region change: it saves the new region and resets the offset
        ' and programmer language to their defaults.
        If (cmbProgrammerRegion.SelectedIndex <> My.MySettings.Default.SelectedRegion) And (Default_Flag = False) Then
            My.MySettings.Default.SelectedRegion = cmbProgrammerRegion.SelectedIndex
            templanguage = "English"
            My.MySettings.Default.SelectedApplicationOffset = ""
            My.MySettings.Default.ApplicationOffset = 1
            My.MySettings.Default.SelectedProgrammerLanguage = "English"
            My.MySettings.Default.Save()
        End If

        ' Asia Pacific languages are used only for Dynadimmer. The single Chronosense region sits
        ' at index 0 and falls through to the North America list, as does Dynadimmer's index 2.
        If cmbProgrammerRegion.SelectedIndex = 0 And cmbApplication.SelectedIndex = 1 Then
            cmbApplicationLanguage.DataSource = Array.FindAll(Language_Asia, Function(l) l IsNot Nothing)
        ElseIf cmbProgrammerRegion.SelectedIndex = 1 Then
            cmbApplicationLanguage.DataSource = Array.FindAll(Language_Euro, Function(l) l IsNot Nothing)
        Else
            cmbApplicationLanguage.DataSource = Array.FindAll(Language_NA, Function(l) l IsNot Nothing)
        End If

        ' Selects the matching item if the bound list contains it, which also saves it through the
        ' language handler.
        cmbApplicationLanguage.Text = templanguage

    End Sub

    Private Sub cmbApplication_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbApplication.SelectedIndexChanged

        ' A change of application resets the saved region to 1 (Europe) for Dynadimmer or 0 (North
        ' America, the only entry) for Chronosense, and resets the languages to English.
        If My.MySettings.Default.SelectedApplication <> cmbApplication.SelectedIndex Then
            My.MySettings.Default.SelectedApplication = cmbApplication.SelectedIndex
            If cmbApplication.SelectedIndex = 1 Then
                My.MySettings.Default.SelectedRegion = 1
            Else
                My.MySettings.Default.SelectedRegion = 0
            End If

            My.MySettings.Default.SelectedProgrammerLanguage = "English"
            templanguage = "English"
            My.MySettings.Default.Save()
            Default_Flag = True
        End If

        If cmbApplication.SelectedIndex = 0 Then
            ' Assigning a new DataSource can fire the region handler while Default_Flag is still
            ' True.
            cmbProgrammerRegion.DataSource = Region_Chronosense
        Else
            cmbProgrammerRegion.DataSource = Region_Dynadimmer
        End If

        ' Skips a stored region that is out of range for the current list, e.g. index 2 when only
        ' the one Chronosense region is listed.
        If My.MySettings.Default.SelectedRegion < cmbProgrammerRegion.Items.Count Then
            cmbProgrammerRegion.SelectedIndex = My.MySettings.Default.SelectedRegion
        End If
        ' From here on, region changes count as user changes and reset the dependent settings.
        Default_Flag = False
    End Sub

    Private Sub cmbApplicationLanguage_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbApplicationLanguage.SelectedIndexChanged
        ' Saves on every selection change, including those caused by rebinding the list or by
        ' setting Text from code.
        My.MySettings.Default.SelectedApplicationLanguage = cmbApplicationLanguage.Text
        My.MySettings.Default.Save()
    End Sub
End Class
