''' <summary>
''' Edits the debug logging switch and log path, writing both to My.Settings when Button1 is clicked
''' and showing the path box and label only while the checkbox is ticked.
''' </summary>
Public Class frmDebugSettings

  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    My.Settings.DebugLoggingEnabled = chkEnableDebugLog.Checked
    My.Settings.DebugLogPath = txtDebugLogPath.Text
    ' Without Save, the new values would last only until the application exits.
    My.Settings.Save()
    Me.Close()
  End Sub

  Private Sub chkEnableDebugLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnableDebugLog.CheckedChanged
    txtDebugLogPath.Visible = chkEnableDebugLog.Checked
    lblDebugLogPath.Visible = chkEnableDebugLog.Checked
  End Sub

End Class
