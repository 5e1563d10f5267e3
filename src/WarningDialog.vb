''' <summary>
''' Dismisses a warning and returns control to one of two main forms, chosen by the
''' SelectedApplication setting, re-enabling it and switching on its USB detection and USB
''' programming timer.
''' </summary>
Public Class WarningDialog

  Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

  Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
    ' A value of 1 selects frmDynaDimmer; any other value goes to frmChronosense.
    If My.Settings.SelectedApplication = 1 Then
      frmDynaDimmer.Enabled = True
      frmDynaDimmer.cbMultiProg.Enabled = True
      frmDynaDimmer.cbMultiProg.Visible = True
      frmDynaDimmer.GroupBoxRS232Programmer.Visible = False
      frmDynaDimmer.GroupBoxUSB.Visible = True
      frmDynaDimmer.lblProgrammeerTaal.Visible = False
      frmDynaDimmer.cmbProgrammerLanguage.Visible = False
      frmDynaDimmer.timConnect.Enabled = True
      frmDynaDimmer.timReceive.Enabled = True
      frmDynaDimmer.timUsbProgramming.Enabled = False
      ' Only the last assignment counts, so timConnect and timReceive end disabled and
      ' timUsbProgramming enabled.
      frmDynaDimmer.timConnect.Enabled = False
      frmDynaDimmer.timReceive.Enabled = False
      frmDynaDimmer.timUsbProgramming.Enabled = True
      frmDynaDimmer.USBDetection.Enabled = True
    Else
      frmChronosense.Enabled = True
      frmChronosense.grpTaal.Visible = True
      frmChronosense.USBDetection.Enabled = True
      frmChronosense.timUsbProgramming.Enabled = True
    End If
    ' No DialogResult is assigned before closing.
    Me.Close()
  End Sub
End Class
