<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtParms = New System.Windows.Forms.TextBox()
        Me.AboutBelviTix010ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetHomeSeerWebPortToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BelviTixWebSiteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeSeerHelpFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomeSeerSDKToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnRunSubMain = New System.Windows.Forms.Button()
        Me.lstLog = New System.Windows.Forms.ListBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.CFFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHsLogSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportScriptsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblConnected = New System.Windows.Forms.Label()
        Me.cboMethods = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lstChanges = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstHomeseerLog = New System.Windows.Forms.ListBox()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.btnFreeze = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboFiles = New System.Windows.Forms.ComboBox()
        Me.cboClasses = New System.Windows.Forms.ComboBox()
        Me.lblClickToRun = New System.Windows.Forms.Label()
        Me.lblScriptRunning = New System.Windows.Forms.Label()
        Me.btnFreezeLog = New System.Windows.Forms.Button()
        Me.btnScriptingLog = New System.Windows.Forms.Button()
        Me.picHS = New System.Windows.Forms.PictureBox()
        Me.btnDebugLogs = New System.Windows.Forms.Button()
        Me.btnTriggers = New System.Windows.Forms.Button()
        Me.chkTriggers = New System.Windows.Forms.CheckBox()
        Me.tmrTriggers = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(483, 49)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(121, 13)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "Optional Parameters"
        '
        'txtParms
        '
        Me.txtParms.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtParms.Location = New System.Drawing.Point(486, 66)
        Me.txtParms.Margin = New System.Windows.Forms.Padding(2)
        Me.txtParms.Multiline = True
        Me.txtParms.Name = "txtParms"
        Me.txtParms.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtParms.Size = New System.Drawing.Size(251, 44)
        Me.txtParms.TabIndex = 37
        '
        'AboutBelviTix010ToolStripMenuItem
        '
        Me.AboutBelviTix010ToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AboutBelviTix010ToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ButtonShadow
        Me.AboutBelviTix010ToolStripMenuItem.Name = "AboutBelviTix010ToolStripMenuItem"
        Me.AboutBelviTix010ToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.AboutBelviTix010ToolStripMenuItem.Text = "About: belviTix 1.3.0"
        '
        'tmrStartup
        '
        Me.tmrStartup.Interval = 1000
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetHomeSeerWebPortToolStripMenuItem, Me.ToolStripSeparator1, Me.BelviTixWebSiteToolStripMenuItem, Me.HomeSeerHelpFileToolStripMenuItem, Me.HomeSeerSDKToolStripMenuItem, Me.ToolStripSeparator2, Me.AboutBelviTix010ToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(58, 41)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'SetHomeSeerWebPortToolStripMenuItem
        '
        Me.SetHomeSeerWebPortToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.SetHomeSeerWebPortToolStripMenuItem.Name = "SetHomeSeerWebPortToolStripMenuItem"
        Me.SetHomeSeerWebPortToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.SetHomeSeerWebPortToolStripMenuItem.Text = "Set HomeSeer Web Port"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(242, 6)
        '
        'BelviTixWebSiteToolStripMenuItem
        '
        Me.BelviTixWebSiteToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BelviTixWebSiteToolStripMenuItem.Name = "BelviTixWebSiteToolStripMenuItem"
        Me.BelviTixWebSiteToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.BelviTixWebSiteToolStripMenuItem.Text = "belviTix Web Site"
        '
        'HomeSeerHelpFileToolStripMenuItem
        '
        Me.HomeSeerHelpFileToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HomeSeerHelpFileToolStripMenuItem.Name = "HomeSeerHelpFileToolStripMenuItem"
        Me.HomeSeerHelpFileToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.HomeSeerHelpFileToolStripMenuItem.Text = "HomeSeer Help File"
        '
        'HomeSeerSDKToolStripMenuItem
        '
        Me.HomeSeerSDKToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 10.0!, System.Drawing.FontStyle.Bold)
        Me.HomeSeerSDKToolStripMenuItem.Name = "HomeSeerSDKToolStripMenuItem"
        Me.HomeSeerSDKToolStripMenuItem.Size = New System.Drawing.Size(245, 24)
        Me.HomeSeerSDKToolStripMenuItem.Text = "HomeSeer SDK"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(242, 6)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(11, 555)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Homeseer Log"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 387)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "belviTix Log"
        '
        'btnRunSubMain
        '
        Me.btnRunSubMain.Enabled = False
        Me.btnRunSubMain.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRunSubMain.Location = New System.Drawing.Point(116, 148)
        Me.btnRunSubMain.Margin = New System.Windows.Forms.Padding(2)
        Me.btnRunSubMain.Name = "btnRunSubMain"
        Me.btnRunSubMain.Size = New System.Drawing.Size(621, 53)
        Me.btnRunSubMain.TabIndex = 26
        Me.btnRunSubMain.Text = "Run Sub Main()"
        Me.btnRunSubMain.UseVisualStyleBackColor = True
        '
        'lstLog
        '
        Me.lstLog.FormattingEnabled = True
        Me.lstLog.HorizontalExtent = 2000
        Me.lstLog.HorizontalScrollbar = True
        Me.lstLog.Location = New System.Drawing.Point(14, 402)
        Me.lstLog.Margin = New System.Windows.Forms.Padding(2)
        Me.lstLog.Name = "lstLog"
        Me.lstLog.ScrollAlwaysVisible = True
        Me.lstLog.Size = New System.Drawing.Size(734, 134)
        Me.lstLog.TabIndex = 25
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CFFToolStripMenuItem, Me.ConnectionToolStripMenuItem, Me.mnuHsLogSettings, Me.ExportScriptsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(4, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(759, 45)
        Me.MenuStrip1.TabIndex = 39
        Me.MenuStrip1.Text = "MenuStrip1"
        Me.MenuStrip1.Visible = False
        '
        'CFFToolStripMenuItem
        '
        Me.CFFToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CFFToolStripMenuItem.Image = My.Resources.Resources.top_CFFlogo
        Me.CFFToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CFFToolStripMenuItem.Name = "CFFToolStripMenuItem"
        Me.CFFToolStripMenuItem.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.CFFToolStripMenuItem.Size = New System.Drawing.Size(107, 41)
        Me.CFFToolStripMenuItem.Text = "CFF"
        '
        'ConnectionToolStripMenuItem
        '
        Me.ConnectionToolStripMenuItem.Name = "ConnectionToolStripMenuItem"
        Me.ConnectionToolStripMenuItem.Size = New System.Drawing.Size(110, 41)
        Me.ConnectionToolStripMenuItem.Text = "Connection"
        '
        'mnuHsLogSettings
        '
        Me.mnuHsLogSettings.Name = "mnuHsLogSettings"
        Me.mnuHsLogSettings.Size = New System.Drawing.Size(130, 41)
        Me.mnuHsLogSettings.Text = "HS Debug Log"
        '
        'ExportScriptsToolStripMenuItem
        '
        Me.ExportScriptsToolStripMenuItem.Name = "ExportScriptsToolStripMenuItem"
        Me.ExportScriptsToolStripMenuItem.Size = New System.Drawing.Size(127, 41)
        Me.ExportScriptsToolStripMenuItem.Text = "&Export Scripts"
        '
        'lblConnected
        '
        Me.lblConnected.AutoSize = True
        Me.lblConnected.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.lblConnected.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnected.ForeColor = System.Drawing.Color.Red
        Me.lblConnected.Location = New System.Drawing.Point(608, 13)
        Me.lblConnected.Name = "lblConnected"
        Me.lblConnected.Size = New System.Drawing.Size(129, 20)
        Me.lblConnected.TabIndex = 40
        Me.lblConnected.Text = "Not Connected"
        '
        'cboMethods
        '
        Me.cboMethods.FormattingEnabled = True
        Me.cboMethods.Location = New System.Drawing.Point(67, 112)
        Me.cboMethods.Name = "cboMethods"
        Me.cboMethods.Size = New System.Drawing.Size(374, 21)
        Me.cboMethods.TabIndex = 41
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "Method"
        '
        'lstChanges
        '
        Me.lstChanges.BackColor = System.Drawing.SystemColors.Window
        Me.lstChanges.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChanges.FormattingEnabled = True
        Me.lstChanges.HorizontalScrollbar = True
        Me.lstChanges.Location = New System.Drawing.Point(14, 235)
        Me.lstChanges.Name = "lstChanges"
        Me.lstChanges.ScrollAlwaysVisible = True
        Me.lstChanges.Size = New System.Drawing.Size(734, 134)
        Me.lstChanges.TabIndex = 43
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 220)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "HomeSeer Events"
        '
        'lstHomeseerLog
        '
        Me.lstHomeseerLog.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.lstHomeseerLog.FormattingEnabled = True
        Me.lstHomeseerLog.HorizontalExtent = 2000
        Me.lstHomeseerLog.HorizontalScrollbar = True
        Me.lstHomeseerLog.Location = New System.Drawing.Point(14, 571)
        Me.lstHomeseerLog.Name = "lstHomeseerLog"
        Me.lstHomeseerLog.ScrollAlwaysVisible = True
        Me.lstHomeseerLog.Size = New System.Drawing.Size(734, 134)
        Me.lstHomeseerLog.TabIndex = 45
        '
        'lblDeviceName
        '
        Me.lblDeviceName.AutoSize = True
        Me.lblDeviceName.Location = New System.Drawing.Point(274, 216)
        Me.lblDeviceName.Name = "lblDeviceName"
        Me.lblDeviceName.Size = New System.Drawing.Size(0, 13)
        Me.lblDeviceName.TabIndex = 46
        '
        'btnFreeze
        '
        Me.btnFreeze.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFreeze.Location = New System.Drawing.Point(672, 212)
        Me.btnFreeze.Name = "btnFreeze"
        Me.btnFreeze.Size = New System.Drawing.Size(75, 21)
        Me.btnFreeze.TabIndex = 47
        Me.btnFreeze.Text = "Freeze"
        Me.btnFreeze.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 13)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "File"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(13, 83)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Script"
        '
        'cboFiles
        '
        Me.cboFiles.FormattingEnabled = True
        Me.cboFiles.Location = New System.Drawing.Point(67, 54)
        Me.cboFiles.Name = "cboFiles"
        Me.cboFiles.Size = New System.Drawing.Size(374, 21)
        Me.cboFiles.TabIndex = 50
        '
        'cboClasses
        '
        Me.cboClasses.FormattingEnabled = True
        Me.cboClasses.Location = New System.Drawing.Point(67, 83)
        Me.cboClasses.Name = "cboClasses"
        Me.cboClasses.Size = New System.Drawing.Size(374, 21)
        Me.cboClasses.TabIndex = 51
        '
        'lblClickToRun
        '
        Me.lblClickToRun.AutoSize = True
        Me.lblClickToRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClickToRun.Location = New System.Drawing.Point(13, 168)
        Me.lblClickToRun.Name = "lblClickToRun"
        Me.lblClickToRun.Size = New System.Drawing.Size(98, 13)
        Me.lblClickToRun.TabIndex = 52
        Me.lblClickToRun.Text = "Click to Run==>"
        '
        'lblScriptRunning
        '
        Me.lblScriptRunning.AutoSize = True
        Me.lblScriptRunning.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScriptRunning.ForeColor = System.Drawing.Color.Red
        Me.lblScriptRunning.Location = New System.Drawing.Point(15, 148)
        Me.lblScriptRunning.Name = "lblScriptRunning"
        Me.lblScriptRunning.Size = New System.Drawing.Size(91, 13)
        Me.lblScriptRunning.TabIndex = 53
        Me.lblScriptRunning.Text = "Script Running"
        Me.lblScriptRunning.Visible = False
        '
        'btnFreezeLog
        '
        Me.btnFreezeLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFreezeLog.Location = New System.Drawing.Point(672, 548)
        Me.btnFreezeLog.Name = "btnFreezeLog"
        Me.btnFreezeLog.Size = New System.Drawing.Size(75, 21)
        Me.btnFreezeLog.TabIndex = 54
        Me.btnFreezeLog.Text = "Freeze"
        Me.btnFreezeLog.UseVisualStyleBackColor = True
        '
        'btnScriptingLog
        '
        Me.btnScriptingLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnScriptingLog.Location = New System.Drawing.Point(672, 379)
        Me.btnScriptingLog.Name = "btnScriptingLog"
        Me.btnScriptingLog.Size = New System.Drawing.Size(75, 21)
        Me.btnScriptingLog.TabIndex = 55
        Me.btnScriptingLog.Text = "Freeze"
        Me.btnScriptingLog.UseVisualStyleBackColor = True
        '
        'picHS
        '
        Me.picHS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picHS.Image = My.Resources.Resources.logo
        Me.picHS.Location = New System.Drawing.Point(612, 11)
        Me.picHS.Name = "picHS"
        Me.picHS.Size = New System.Drawing.Size(133, 25)
        Me.picHS.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picHS.TabIndex = 56
        Me.picHS.TabStop = False
        Me.picHS.Visible = False
        '
        'btnDebugLogs
        '
        Me.btnDebugLogs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDebugLogs.Location = New System.Drawing.Point(136, 212)
        Me.btnDebugLogs.Name = "btnDebugLogs"
        Me.btnDebugLogs.Size = New System.Drawing.Size(132, 21)
        Me.btnDebugLogs.TabIndex = 57
        Me.btnDebugLogs.Text = "Show HS Debug Log"
        Me.btnDebugLogs.UseVisualStyleBackColor = True
        Me.btnDebugLogs.Visible = False
        '
        'btnTriggers
        '
        Me.btnTriggers.Location = New System.Drawing.Point(493, 118)
        Me.btnTriggers.Name = "btnTriggers"
        Me.btnTriggers.Size = New System.Drawing.Size(123, 23)
        Me.btnTriggers.TabIndex = 58
        Me.btnTriggers.Text = "Edit Device Triggers"
        Me.btnTriggers.UseVisualStyleBackColor = True
        Me.btnTriggers.Visible = False
        '
        'chkTriggers
        '
        Me.chkTriggers.AutoSize = True
        Me.chkTriggers.Location = New System.Drawing.Point(635, 122)
        Me.chkTriggers.Name = "chkTriggers"
        Me.chkTriggers.Size = New System.Drawing.Size(100, 17)
        Me.chkTriggers.TabIndex = 59
        Me.chkTriggers.Text = "Enable Triggers"
        Me.chkTriggers.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(759, 714)
        Me.Controls.Add(Me.chkTriggers)
        Me.Controls.Add(Me.btnTriggers)
        Me.Controls.Add(Me.btnDebugLogs)
        Me.Controls.Add(Me.picHS)
        Me.Controls.Add(Me.btnScriptingLog)
        Me.Controls.Add(Me.btnFreezeLog)
        Me.Controls.Add(Me.lblScriptRunning)
        Me.Controls.Add(Me.lblClickToRun)
        Me.Controls.Add(Me.cboClasses)
        Me.Controls.Add(Me.cboFiles)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFreeze)
        Me.Controls.Add(Me.lblDeviceName)
        Me.Controls.Add(Me.lstHomeseerLog)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lstChanges)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMethods)
        Me.Controls.Add(Me.lblConnected)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtParms)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnRunSubMain)
        Me.Controls.Add(Me.lstLog)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "HomeSeer Scripting Development Environment (belviTix)"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.picHS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtParms As System.Windows.Forms.TextBox
    Friend WithEvents AboutBelviTix010ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrStartup As System.Windows.Forms.Timer
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnRunSubMain As System.Windows.Forms.Button
    Friend WithEvents lstLog As System.Windows.Forms.ListBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHsLogSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportScriptsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CFFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblConnected As System.Windows.Forms.Label
    Friend WithEvents ConnectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cboMethods As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstChanges As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstHomeseerLog As System.Windows.Forms.ListBox
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents btnFreeze As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboFiles As System.Windows.Forms.ComboBox
    Friend WithEvents cboClasses As System.Windows.Forms.ComboBox
    Friend WithEvents lblClickToRun As System.Windows.Forms.Label
    Friend WithEvents lblScriptRunning As System.Windows.Forms.Label
    Friend WithEvents SetHomeSeerWebPortToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BelviTixWebSiteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomeSeerHelpFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HomeSeerSDKToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFreezeLog As System.Windows.Forms.Button
    Friend WithEvents btnScriptingLog As System.Windows.Forms.Button
    Friend WithEvents picHS As System.Windows.Forms.PictureBox
    Friend WithEvents btnDebugLogs As System.Windows.Forms.Button
    Friend WithEvents btnTriggers As Button
    Friend WithEvents chkTriggers As CheckBox
    Friend WithEvents tmrTriggers As Timer
End Class
