<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvanced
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvanced))
        Me.tvSpy = New System.Windows.Forms.TreeView()
        Me.imglstSpy = New System.Windows.Forms.ImageList(Me.components)
        Me.menuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuUnload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBreak1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClickBtn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClick6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBreak3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnableWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDisableWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBreak4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSetWindowState = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMinimized = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaximized = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetWindowOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopTrue = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTopFalse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBreak2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBreak5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuMenuSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcessSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFind = New System.Windows.Forms.ToolStripStatusLabel()
        Me.menuPopup.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvSpy
        '
        Me.tvSpy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.tvSpy.HideSelection = False
        Me.tvSpy.Location = New System.Drawing.Point(0, 0)
        Me.tvSpy.Name = "tvSpy"
        Me.tvSpy.Size = New System.Drawing.Size(508, 267)
        Me.tvSpy.StateImageList = Me.imglstSpy
        Me.tvSpy.TabIndex = 0
        '
        'imglstSpy
        '
        Me.imglstSpy.ImageStream = CType(resources.GetObject("imglstSpy.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imglstSpy.TransparentColor = System.Drawing.Color.Transparent
        Me.imglstSpy.Images.SetKeyName(0, "window_visible")
        Me.imglstSpy.Images.SetKeyName(1, "window_hidden")
        '
        'menuPopup
        '
        Me.menuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnload, Me.mnuBreak1, Me.mnuClickBtn, Me.mnuWindowSettings, Me.mnuBreak2, Me.mnuReload, Me.mnuBreak5, Me.mnuMenuSpy, Me.mnuProcessSpy, Me.mnuProperties})
        Me.menuPopup.Name = "menuPopup"
        Me.menuPopup.Size = New System.Drawing.Size(166, 176)
        '
        'mnuUnload
        '
        Me.mnuUnload.Name = "mnuUnload"
        Me.mnuUnload.Size = New System.Drawing.Size(165, 22)
        Me.mnuUnload.Text = "&Unload"
        '
        'mnuBreak1
        '
        Me.mnuBreak1.Name = "mnuBreak1"
        Me.mnuBreak1.Size = New System.Drawing.Size(162, 6)
        '
        'mnuClickBtn
        '
        Me.mnuClickBtn.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClick0, Me.mnuClick1, Me.mnuClick2, Me.mnuClick3, Me.mnuClick4, Me.mnuClick5, Me.mnuClick6})
        Me.mnuClickBtn.Name = "mnuClickBtn"
        Me.mnuClickBtn.Size = New System.Drawing.Size(165, 22)
        Me.mnuClickBtn.Text = "&Click Button"
        '
        'mnuClick0
        '
        Me.mnuClick0.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuClick0.Name = "mnuClick0"
        Me.mnuClick0.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick0.Text = "&0  Default Method"
        '
        'mnuClick1
        '
        Me.mnuClick1.Name = "mnuClick1"
        Me.mnuClick1.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick1.Text = "&1  Left Button Down"
        '
        'mnuClick2
        '
        Me.mnuClick2.Name = "mnuClick2"
        Me.mnuClick2.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick2.Text = "&2  Left Button Up"
        '
        'mnuClick3
        '
        Me.mnuClick3.Name = "mnuClick3"
        Me.mnuClick3.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick3.Text = "&3  Left Button Dbl Click"
        '
        'mnuClick4
        '
        Me.mnuClick4.Name = "mnuClick4"
        Me.mnuClick4.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick4.Text = "&4  Right Button Down"
        '
        'mnuClick5
        '
        Me.mnuClick5.Name = "mnuClick5"
        Me.mnuClick5.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick5.Text = "&5  Right Button Up"
        '
        'mnuClick6
        '
        Me.mnuClick6.Name = "mnuClick6"
        Me.mnuClick6.Size = New System.Drawing.Size(199, 22)
        Me.mnuClick6.Text = "&6  Right Button Dbl Click"
        '
        'mnuWindowSettings
        '
        Me.mnuWindowSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuShowWindow, Me.mnuHideWindow, Me.mnuRestoreWindow, Me.mnuBreak3, Me.mnuEnableWindow, Me.mnuDisableWindow, Me.mnuBreak4, Me.mnuSetWindowState, Me.mnuSetWindowOnTop})
        Me.mnuWindowSettings.Name = "mnuWindowSettings"
        Me.mnuWindowSettings.Size = New System.Drawing.Size(165, 22)
        Me.mnuWindowSettings.Text = "&Window Settings"
        '
        'mnuShowWindow
        '
        Me.mnuShowWindow.Name = "mnuShowWindow"
        Me.mnuShowWindow.Size = New System.Drawing.Size(180, 22)
        Me.mnuShowWindow.Text = "Show Window"
        '
        'mnuHideWindow
        '
        Me.mnuHideWindow.Name = "mnuHideWindow"
        Me.mnuHideWindow.Size = New System.Drawing.Size(180, 22)
        Me.mnuHideWindow.Text = "Hide Window"
        '
        'mnuRestoreWindow
        '
        Me.mnuRestoreWindow.Name = "mnuRestoreWindow"
        Me.mnuRestoreWindow.Size = New System.Drawing.Size(180, 22)
        Me.mnuRestoreWindow.Text = "Restore Window"
        '
        'mnuBreak3
        '
        Me.mnuBreak3.Name = "mnuBreak3"
        Me.mnuBreak3.Size = New System.Drawing.Size(177, 6)
        '
        'mnuEnableWindow
        '
        Me.mnuEnableWindow.Name = "mnuEnableWindow"
        Me.mnuEnableWindow.Size = New System.Drawing.Size(180, 22)
        Me.mnuEnableWindow.Text = "Enable Window"
        '
        'mnuDisableWindow
        '
        Me.mnuDisableWindow.Name = "mnuDisableWindow"
        Me.mnuDisableWindow.Size = New System.Drawing.Size(180, 22)
        Me.mnuDisableWindow.Text = "Disable Window"
        '
        'mnuBreak4
        '
        Me.mnuBreak4.Name = "mnuBreak4"
        Me.mnuBreak4.Size = New System.Drawing.Size(177, 6)
        '
        'mnuSetWindowState
        '
        Me.mnuSetWindowState.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNormal, Me.mnuMinimized, Me.mnuMaximized})
        Me.mnuSetWindowState.Name = "mnuSetWindowState"
        Me.mnuSetWindowState.Size = New System.Drawing.Size(180, 22)
        Me.mnuSetWindowState.Text = "Set Window State"
        '
        'mnuNormal
        '
        Me.mnuNormal.Name = "mnuNormal"
        Me.mnuNormal.Size = New System.Drawing.Size(134, 22)
        Me.mnuNormal.Text = "Normal"
        '
        'mnuMinimized
        '
        Me.mnuMinimized.Name = "mnuMinimized"
        Me.mnuMinimized.Size = New System.Drawing.Size(134, 22)
        Me.mnuMinimized.Text = "Minimized"
        '
        'mnuMaximized
        '
        Me.mnuMaximized.Name = "mnuMaximized"
        Me.mnuMaximized.Size = New System.Drawing.Size(134, 22)
        Me.mnuMaximized.Text = "Maximized"
        '
        'mnuSetWindowOnTop
        '
        Me.mnuSetWindowOnTop.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTopTrue, Me.mnuTopFalse})
        Me.mnuSetWindowOnTop.Name = "mnuSetWindowOnTop"
        Me.mnuSetWindowOnTop.Size = New System.Drawing.Size(180, 22)
        Me.mnuSetWindowOnTop.Text = "Set Window On Top"
        '
        'mnuTopTrue
        '
        Me.mnuTopTrue.Name = "mnuTopTrue"
        Me.mnuTopTrue.Size = New System.Drawing.Size(110, 22)
        Me.mnuTopTrue.Text = "True"
        '
        'mnuTopFalse
        '
        Me.mnuTopFalse.Name = "mnuTopFalse"
        Me.mnuTopFalse.Size = New System.Drawing.Size(110, 22)
        Me.mnuTopFalse.Text = "False"
        '
        'mnuBreak2
        '
        Me.mnuBreak2.Name = "mnuBreak2"
        Me.mnuBreak2.Size = New System.Drawing.Size(162, 6)
        '
        'mnuReload
        '
        Me.mnuReload.Name = "mnuReload"
        Me.mnuReload.Size = New System.Drawing.Size(165, 22)
        Me.mnuReload.Text = "R&eload"
        '
        'mnuBreak5
        '
        Me.mnuBreak5.Name = "mnuBreak5"
        Me.mnuBreak5.Size = New System.Drawing.Size(162, 6)
        '
        'mnuMenuSpy
        '
        Me.mnuMenuSpy.Name = "mnuMenuSpy"
        Me.mnuMenuSpy.Size = New System.Drawing.Size(165, 22)
        Me.mnuMenuSpy.Text = "&Menu Spy..."
        '
        'mnuProcessSpy
        '
        Me.mnuProcessSpy.Name = "mnuProcessSpy"
        Me.mnuProcessSpy.Size = New System.Drawing.Size(165, 22)
        Me.mnuProcessSpy.Text = "&Process Spy..."
        '
        'mnuProperties
        '
        Me.mnuProperties.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(165, 22)
        Me.mnuProperties.Text = "P&roperties..."
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblFind})
        Me.ssMain.Location = New System.Drawing.Point(0, 267)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.ShowItemToolTips = True
        Me.ssMain.Size = New System.Drawing.Size(508, 25)
        Me.ssMain.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(473, 20)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFind
        '
        Me.lblFind.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.lblFind.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.lblFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblFind.Image = My.Resources.Resources.find
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(20, 20)
        Me.lblFind.ToolTipText = "Find"
        '
        'frmAdvanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(508, 292)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.tvSpy)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(516, 327)
        Me.Name = "frmAdvanced"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: Advanced"
        Me.menuPopup.ResumeLayout(False)
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tvSpy As System.Windows.Forms.TreeView
    Friend WithEvents imglstSpy As System.Windows.Forms.ImageList
    Friend WithEvents menuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuUnload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClickBtn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMenuSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClick6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBreak1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuShowWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHideWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRestoreWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBreak3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEnableWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDisableWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBreak4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSetWindowState As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMinimized As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMaximized As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSetWindowOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTopTrue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTopFalse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBreak2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuProcessSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblFind As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBreak5 As System.Windows.Forms.ToolStripSeparator
End Class
