<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDynaDimmer
    Inherits System.Windows.Forms.Form

#Region "declarations"
    Private Const TitleString As String = "Dynadimmer programmer V3.3.6"

#Region "Fields"

    Dim msReceive As String

    ''' <summary>
    ''' The tables New fills from the data, language and offset files, with the bounds that
    ''' frmChronosense uses.
    ''' </summary>
    Dim Data(201, 45) As String
    Dim Data1(201, 45) As String
    Dim Data2(201, 45) As String
    Dim Language(100, 100) As String
    Dim MidNightOffset(256, 5) As String

    ''' <summary>
    ''' These strings start as Nothing, not as an empty string. VB's = operator treats Nothing as
    ''' "", but calling a member such as Length or Trim on them before assignment throws.
    ''' </summary>
    Dim LastProgrammedProgrammerStr As String      'contains the last programmed display string in programmer language 
    Dim LastWrittenMemorySlot As String            'contains the last written database memory slot

    Dim AllowedToConnect As Boolean      'holds connected relay for TIMER enable disable
    Dim ProgrammerConnected As Boolean ' indicates that the programmer is physically connected and the port is open
    Dim ProgrammerUpToDate As Boolean ' indicates that the programmer is connected, and all dataelements are retreived (only needed for timer so property could be better)

    Dim O As Integer
    Dim ConnectCount As Integer ' used for showing animation when searching for programmer
    Dim ProgrammerText As Integer ' used for showing animation when searching for programmer

    Dim SelectedProgrammerlanguage As Integer
    Dim SelectedApplicationLanguage As Integer
    Dim MinimumDimLevelPercentage As Integer
    Dim OIndex As Integer
    Private cmbUsbtxt As String
#End Region

    ''' <summary>
    ''' This is the only Public field, so code outside the form can change it at any time.
    ''' </summary>
    Public ofilename As String

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form releases its handle and controls even if
        ' disposing the component container throws.
        Try
            ' The container is only touched when disposing is True; on the finalizer path the
            ' objects it holds may already have been collected. It stays Nothing when no designer
            ' component needed it, which the AndAlso guard covers.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pbxGangProgrammingState As System.Windows.Forms.PictureBox
    Friend WithEvents btnUsbRead As System.Windows.Forms.Button
    Friend WithEvents lblLN1Text7 As System.Windows.Forms.Label
    Friend WithEvents lblLN1Text8 As System.Windows.Forms.Label
    Friend WithEvents lblLN1Text6 As System.Windows.Forms.Label
    Friend WithEvents trbTijd1 As System.Windows.Forms.TrackBar
    Friend WithEvents SetUpButton As System.Windows.Forms.Button
    Friend WithEvents rbCOM As System.Windows.Forms.RadioButton
    Friend WithEvents rbUSB As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblTotalSavingCost As System.Windows.Forms.Label
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend WithEvents cmbCurrency As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The text is whatever the user typed, so turning it into a cost needs a parse that copes with
    ''' empty, non-numeric or culture-specific input.
    ''' </summary>
    Friend WithEvents txtCost As System.Windows.Forms.TextBox
    Friend WithEvents lblCurrency As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    ''' <summary>
    ''' PrintPage fires once per page. The handler has to set HasMorePages to True for each page
    ''' that follows, or printing stops after the current one.
    ''' </summary>
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents USBDetection As System.Windows.Forms.Timer
    Friend WithEvents cbReadOnly As System.Windows.Forms.CheckBox

End Class
