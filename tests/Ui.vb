Imports System.Linq
Imports System.Reflection

''' <summary>
''' Drives the windows as a user would: starts Welcome from the program folder, answers message
''' boxes, runs the form's own event handlers and lets its timers tick.
''' </summary>
Friend Module Ui
    Friend ReadOnly Settings As Global.GarmeTro.My.MySettings = Global.GarmeTro.My.MySettings.Default

    ''' <summary>Welcome as the program starts it, with the given saved choices, already shown.</summary>
    Public Function ShowWelcome(ByVal product As Integer, ByVal region As Integer, ByVal ParamArray args As String()) As Welcome
        CloseAll()
        ProgramFolder.StartAs(args)
        Settings.SelectedApplication = product
        Settings.SelectedRegion = region
        Settings.SelectedApplicationLanguage = "English"
        Settings.SelectedApplicationOffset = ""
        Settings.SelectedApplicationComport = ""
        Dim form = Global.GarmeTro.My.MyProject.Forms.Welcome
        form.Show()
        Return form
    End Function

    ''' <summary>Chooses the language in Welcome and presses OK; returns the window it opened.</summary>
    Public Function OpenFromWelcome(ByVal product As Integer, ByVal region As Integer, Optional ByVal language As String = "English", Optional ByVal args As String() = Nothing) As Form
        Dim welcome = ShowWelcome(product, region, If(args, New String() {}))
        welcome.cmbApplicationLanguage.Text = language
        welcome.OK.PerformClick()
        Pump(100)
        Return Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Visible)
    End Function

    ''' <summary>Runs one of the form's own handlers, as the control's event would.</summary>
    Public Sub Raise(ByVal form As Form, ByVal handler As String, Optional ByVal e As EventArgs = Nothing)
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(form, New Object() {form, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Lets timers and queued messages run for the given time.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>Lets the program run until the condition holds, for five seconds at most.</summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim until = DateTime.Now.AddMilliseconds(milliseconds)
        Do Until condition() Or DateTime.Now > until
            Pump(20)
        Loop
        Return condition()
    End Function

    ''' <summary>The way back: the window asks, closes on Yes, and Welcome is the one window left.</summary>
    Public Sub AssertBackToWelcome(ByVal form As Form, ByVal back As Button)
        Using boxes As New MessageBoxes(DialogResult.Yes)
            back.PerformClick()
            Assert.Equal({"Return to the start window?"}, boxes.Texts)
        End Using
        Assert.True(form.IsDisposed)
        Assert.IsType(Of Welcome)(Application.OpenForms.Cast(Of Form)().Single())
        CloseAll()
    End Sub

    Public Sub CloseAll()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        Application.DoEvents()
    End Sub
End Module

''' <summary>
''' Answers every message box that opens while it lives, and keeps the texts that they showed.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable
    Private WithEvents Poll As New Timer With {.Interval = 30}
    Private ReadOnly Answer As DialogResult
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK)
        Me.Answer = answer
        Poll.Start()
    End Sub

    Private Sub Poll_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Poll.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Poll.Dispose()
    End Sub
End Class
