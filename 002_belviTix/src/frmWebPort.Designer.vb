<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebPort
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPort1 = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.lblPort2 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPort1
        '
        Me.lblPort1.AutoSize = True
        Me.lblPort1.Location = New System.Drawing.Point(12, 19)
        Me.lblPort1.Name = "lblPort1"
        Me.lblPort1.TabIndex = 0
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(120, 16)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(50, 20)
        Me.txtPort.TabIndex = 1
        '
        'lblPort2
        '
        Me.lblPort2.AutoSize = True
        Me.lblPort2.Location = New System.Drawing.Point(170, 19)
        Me.lblPort2.Name = "lblPort2"
        Me.lblPort2.TabIndex = 2
        Me.lblPort2.Text = "/"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(284, 50)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(57, 26)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'frmWebPort
        '
        Me.AcceptButton = Me.btnOK
        Me.ClientSize = New System.Drawing.Size(353, 88)
        Me.Controls.Add(Me.lblPort1)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.lblPort2)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmWebPort"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HomeSeer Web Port"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPort1 As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblPort2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
