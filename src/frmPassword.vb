''' <summary>
''' Asks for the factory password before frmChronosense switches to its command panel. The password
''' is the application setting FactoryPassword, which service staff set in GarmeTro.exe.config; an
''' empty setting matches nothing.
''' </summary>
Public Class frmPassword

  ''' <summary>
  ''' The caller sets this after Show, so it writes straight into the label.
  ''' </summary>
  Public Property warningmessage() As String
    Get
      Return lblMessage.Text
    End Get
    Set(ByVal value As String)
      lblMessage.Text = value
    End Set
  End Property

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
    If My.Settings.FactoryPassword <> "" And txtPassword.Text = My.Settings.FactoryPassword Then
      ' Factory mode: the reverse of the unchecked branch of cbSpecialCmd_CheckedChanged.
      frmChronosense.grpSpecialCmd.Visible = True
      frmChronosense.grpGrafiek.Visible = False
      frmChronosense.timUsbProgramming.Enabled = False
      frmChronosense.cbMultiProg.Enabled = False
      frmChronosense.btnUsbProgram.Enabled = False
      frmChronosense.btnUsbRead.Enabled = False
      ' The last poll's reply would otherwise come before the first command's in rtbCmdMonitor.
      If frmChronosense.SerialPort.IsOpen Then frmChronosense.SerialPort.DiscardInBuffer()
      frmChronosense.Enabled = True
      Me.Close()
    Else
      lblMessage.Text = "Wrong password, please try again."
      txtPassword.Clear()
      txtPassword.Focus()
    End If
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Unchecking raises cbSpecialCmd_CheckedChanged, which restores the chart and the buttons.
    frmChronosense.cbSpecialCmd.Checked = False
    frmChronosense.Enabled = True
    Me.Close()
  End Sub
End Class
