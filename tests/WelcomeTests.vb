Imports System.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Parallel tests are switched off for the whole assembly because every test here shares the saved
''' settings and the open windows of one process.
''' </summary>
Public Class WelcomeTests
    ''' <summary>Job: the start window reads the three language files and offers the choices.</summary>
    <Fact>
    Public Sub WelcomeListsApplicationsRegionsAndLanguages()
        ProgramFolder.StartAs()
        ' Index 1 and the saved language are read back below as the selected entries: Dynadimmer,
        ' Europe and Nederlands.
        Global.GarmeTro.My.MySettings.Default.SelectedApplication = 1
        Global.GarmeTro.My.MySettings.Default.SelectedRegion = 1
        Global.GarmeTro.My.MySettings.Default.SelectedApplicationLanguage = "Nederlands"
        Using form As New Welcome()
            form.Show()
            Assert.Equal({"Chronosense", "Dynadimmer"}, form.cmbApplication.Items.Cast(Of String)())
            Assert.Equal("Dynadimmer", form.cmbApplication.Text)
            Assert.Equal({"Asia Pacific", "Europe", "North America"}, form.cmbProgrammerRegion.Items.Cast(Of String)())
            Assert.Equal("Europe", form.cmbProgrammerRegion.Text)
            ' Blank entries in the language list are dropped before comparing.
            Dim languages = form.cmbApplicationLanguage.Items.Cast(Of String)().Where(Function(s) s <> "").ToArray()
            Assert.Equal({"English", "Nederlands"}, languages)
            Assert.Equal("Nederlands", form.cmbApplicationLanguage.Text)
            ' Another product resets the programmer language and leaves the offset alone.
            Global.GarmeTro.My.MySettings.Default.SelectedProgrammerLanguage = "Nederlands"
            Global.GarmeTro.My.MySettings.Default.SelectedApplicationOffset = "Amsterdam"
            ' Index 0 is Chronosense; the assertion after it shows the programmer language set
            ' back to English while the offset keeps Amsterdam.
            form.cmbApplication.SelectedIndex = 0
            Assert.Equal({"English", "Amsterdam"}, {Global.GarmeTro.My.MySettings.Default.SelectedProgrammerLanguage, Global.GarmeTro.My.MySettings.Default.SelectedApplicationOffset})
        End Using
    End Sub
End Class
