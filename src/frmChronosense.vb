#Region "Imports"


Imports System.Security.Permissions
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmChronosense
    Inherits System.Windows.Forms.Form

#Region "Constants"

    ''' <summary>
    ''' Being a Const, this text, version included, is fixed at compile time, and changing it needs
    ''' a rebuild.
    ''' </summary>
    Private Const TitleString As String = "Chronosense programmer V1.1.4"
#End Region


#Region "Variables"
    Private msReceive As String

    Private LastProgrammedProgrammerStr As String
    Private LastWrittenMemorySlot As String

    Private AllowedToConnect As Boolean
    Private ProgrammerConnected As Boolean

    Private ProgrammerUpToDate As Boolean

    Private O As Integer
    Private ConnectCount As Integer
    Private ProgrammerText As Integer
    Private SelectedProgrammerlanguage As Integer
    Private SelectedApplicationLanguage As Integer
    Private MinimumDimLevelPercentage As Integer

    'indexes for tables
    Private OIndex As Integer
    Private cmbUsbtxt As String

    ' Several
    ''' <summary>
    ''' Unlike the other fields this one is Public, so code outside the form can read and change it
    ''' at any time.
    ''' </summary>
    Public ofilename As String


#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container holds the non-visual components only, and it is Nothing when the form
            ' has none. When disposing is False the call comes from the finalizer, and other
            ' managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form still releases its window handle and child
            ' controls even if disposing a component throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents grpSpecialCmd As System.Windows.Forms.GroupBox
    Friend WithEvents cmbSpecialCmd As System.Windows.Forms.ComboBox
    Friend WithEvents rtbCmdMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents btSendCommand As System.Windows.Forms.Button
    Friend WithEvents cbSpecialCmd As System.Windows.Forms.CheckBox
    Friend WithEvents cbReadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument

End Class
