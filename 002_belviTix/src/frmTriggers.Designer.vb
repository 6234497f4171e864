<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTriggers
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.grdTriggers = New System.Windows.Forms.DataGridView
        Me.pnlAdd = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.txtParms = New System.Windows.Forms.TextBox
        Me.cboMethod = New System.Windows.Forms.ComboBox
        Me.cboScript = New System.Windows.Forms.ComboBox
        Me.cboFile = New System.Windows.Forms.ComboBox
        Me.cboCondition = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Device = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Condition = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.File = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Script = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Method = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Parms = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.grdTriggers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAdd.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(656, 39)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "Use this panel to maintain a list of Device Triggers.  If Device Triggers are enabled" & _
            ", then scripts will be run whenever a Device Status or Value changes per the t" & _
            "able below."
        '
        'grdTriggers
        '
        Me.grdTriggers.AllowUserToAddRows = False
        Me.grdTriggers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.grdTriggers.BackgroundColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTriggers.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTriggers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdTriggers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Device, Me.Condition, Me.File, Me.Script, Me.Method, Me.Parms})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.grdTriggers.DefaultCellStyle = DataGridViewCellStyle2
        Me.grdTriggers.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdTriggers.Location = New System.Drawing.Point(12, 57)
        Me.grdTriggers.MultiSelect = False
        Me.grdTriggers.Name = "grdTriggers"
        Me.grdTriggers.ReadOnly = True
        Me.grdTriggers.RowHeadersVisible = False
        Me.grdTriggers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTriggers.Size = New System.Drawing.Size(656, 159)
        Me.grdTriggers.TabIndex = 1
        '
        'pnlAdd
        '
        Me.pnlAdd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAdd.Controls.Add(Me.Label7)
        Me.pnlAdd.Controls.Add(Me.btnAdd)
        Me.pnlAdd.Controls.Add(Me.txtParms)
        Me.pnlAdd.Controls.Add(Me.cboMethod)
        Me.pnlAdd.Controls.Add(Me.cboScript)
        Me.pnlAdd.Controls.Add(Me.cboFile)
        Me.pnlAdd.Controls.Add(Me.cboCondition)
        Me.pnlAdd.Controls.Add(Me.Label6)
        Me.pnlAdd.Controls.Add(Me.Label5)
        Me.pnlAdd.Controls.Add(Me.Label4)
        Me.pnlAdd.Controls.Add(Me.Label3)
        Me.pnlAdd.Controls.Add(Me.Label2)
        Me.pnlAdd.Controls.Add(Me.Label1)
        Me.pnlAdd.Controls.Add(Me.txtDevice)
        Me.pnlAdd.Location = New System.Drawing.Point(12, 232)
        Me.pnlAdd.Name = "pnlAdd"
        Me.pnlAdd.Size = New System.Drawing.Size(346, 264)
        Me.pnlAdd.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(95, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(157, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Add a New Device Trigger"
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(122, 217)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(130, 35)
        Me.btnAdd.TabIndex = 12
        Me.btnAdd.Text = "Add Trigger"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'txtParms
        '
        Me.txtParms.Location = New System.Drawing.Point(67, 175)
        Me.txtParms.Multiline = True
        Me.txtParms.Name = "txtParms"
        Me.txtParms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParms.Size = New System.Drawing.Size(260, 36)
        Me.txtParms.TabIndex = 11
        '
        'cboMethod
        '
        Me.cboMethod.FormattingEnabled = True
        Me.cboMethod.Location = New System.Drawing.Point(67, 147)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(260, 21)
        Me.cboMethod.TabIndex = 10
        '
        'cboScript
        '
        Me.cboScript.FormattingEnabled = True
        Me.cboScript.Location = New System.Drawing.Point(67, 120)
        Me.cboScript.Name = "cboScript"
        Me.cboScript.Size = New System.Drawing.Size(260, 21)
        Me.cboScript.TabIndex = 9
        '
        'cboFile
        '
        Me.cboFile.FormattingEnabled = True
        Me.cboFile.Location = New System.Drawing.Point(67, 92)
        Me.cboFile.Name = "cboFile"
        Me.cboFile.Size = New System.Drawing.Size(260, 21)
        Me.cboFile.TabIndex = 8
        '
        'cboCondition
        '
        Me.cboCondition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCondition.FormattingEnabled = True
        Me.cboCondition.Items.AddRange(New Object() {"Status Change", "Value Change"})
        Me.cboCondition.Location = New System.Drawing.Point(67, 65)
        Me.cboCondition.Name = "cboCondition"
        Me.cboCondition.Size = New System.Drawing.Size(121, 21)
        Me.cboCondition.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(36, 13)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Parms"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(18, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Method"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(27, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Script"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(38, 95)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(23, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "File"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Condition"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Device"
        '
        'txtDevice
        '
        Me.txtDevice.Location = New System.Drawing.Point(67, 39)
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(31, 20)
        Me.txtDevice.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(593, 475)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(403, 251)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(225, 37)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Delete Selected Trigger"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Device
        '
        Me.Device.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Device.DataPropertyName = "Device"
        Me.Device.HeaderText = "Device"
        Me.Device.Name = "Device"
        Me.Device.ReadOnly = True
        Me.Device.Width = 66
        '
        'Condition
        '
        Me.Condition.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Condition.DataPropertyName = "Condition"
        Me.Condition.HeaderText = "Condition"
        Me.Condition.Name = "Condition"
        Me.Condition.ReadOnly = True
        Me.Condition.Width = 76
        '
        'File
        '
        Me.File.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.File.DataPropertyName = "File"
        Me.File.HeaderText = "File"
        Me.File.Name = "File"
        Me.File.ReadOnly = True
        Me.File.Width = 48
        '
        'Script
        '
        Me.Script.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Script.DataPropertyName = "Script"
        Me.Script.HeaderText = "Script"
        Me.Script.Name = "Script"
        Me.Script.ReadOnly = True
        Me.Script.Width = 59
        '
        'Method
        '
        Me.Method.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Method.DataPropertyName = "Method"
        Me.Method.HeaderText = "Method"
        Me.Method.Name = "Method"
        Me.Method.ReadOnly = True
        Me.Method.Width = 68
        '
        'Parms
        '
        Me.Parms.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Parms.DataPropertyName = "Parms"
        Me.Parms.HeaderText = "Parms"
        Me.Parms.Name = "Parms"
        Me.Parms.ReadOnly = True
        Me.Parms.Width = 61
        '
        'frmTriggers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 510)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.pnlAdd)
        Me.Controls.Add(Me.grdTriggers)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "frmTriggers"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "belviTix Device Triggers"
        CType(Me.grdTriggers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAdd.ResumeLayout(False)
        Me.pnlAdd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents grdTriggers As System.Windows.Forms.DataGridView
    Friend WithEvents pnlAdd As System.Windows.Forms.Panel
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCondition As System.Windows.Forms.ComboBox
    Friend WithEvents cboMethod As System.Windows.Forms.ComboBox
    Friend WithEvents cboScript As System.Windows.Forms.ComboBox
    Friend WithEvents cboFile As System.Windows.Forms.ComboBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtParms As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Device As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Condition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents File As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Script As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Method As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parms As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
