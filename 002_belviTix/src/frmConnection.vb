''' <summary>
''' Edits and saves the connection settings for the computer, user id, password and port. Loading
''' copies My.Settings into the text boxes, and Button2 writes them back, saves them and ends the
''' program. The port box keeps only digits and the computer box refuses colons, each by editing its
''' own text as it changes.
''' </summary>
Public Class frmConnection

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        My.Settings.HsComputer = txtHsComputer.Text
        My.Settings.HsUsername = txtHsUserid.Text
        My.Settings.HsPassword = txtHsPassword.Text
        My.Settings.HsPort = txtHsPort.Text
        My.Settings.Save()
        End
    End Sub

    Private Sub frmConnection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHsComputer.Text = My.Settings.HsComputer
        txtHsUserid.Text = My.Settings.HsUsername
        txtHsPassword.Text = My.Settings.HsPassword
        txtHsPort.Text = My.Settings.HsPort
    End Sub

    Private Sub txtHsPort_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHsPort.TextChanged
        If txtHsPort.Text.Length > 0 Then
            ' The first character that is not a digit 0 to 9, wherever it was typed or pasted.
            ' Setting Text below raises TextChanged again, which then looks for the next one.
            Dim BadChar As Integer = Array.FindIndex(txtHsPort.Text.ToCharArray, Function(c) c < "0"c Or c > "9"c)
            If BadChar >= 0 Then
                Beep()
                txtHsPort.Text = txtHsPort.Text.Remove(BadChar, 1)
            End If
        End If
    End Sub

    Private Sub txtHsComputer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHsComputer.TextChanged
        If txtHsComputer.Text.Contains(":") Then
            Beep()
            ' This drops the last character wherever the colon is, and setting the text re-fires
            ' the handler, so pasting "host:80" trims it to "host".
            txtHsComputer.Text = txtHsComputer.Text.Substring(0, txtHsComputer.Text.Length - 1)
        End If
    End Sub
End Class
