<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNetSpy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetSpy))
        Me.lvNetSpy = New System.Windows.Forms.ListView()
        Me.colProtocol = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLocal = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colRemote = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoRefresh0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoRefresh5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoRefresh15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoRefresh30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResolveAddresses = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResolvePortNames = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowUnconnectedEndpoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPacketSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ssNetSpy = New System.Windows.Forms.StatusStrip()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblIcon = New System.Windows.Forms.ToolStripStatusLabel()
        Me.timerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.mnuPopup.SuspendLayout()
        Me.ssNetSpy.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvNetSpy
        '
        Me.lvNetSpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvNetSpy.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProtocol, Me.colLocal, Me.colRemote, Me.colStatus})
        Me.lvNetSpy.ContextMenuStrip = Me.mnuPopup
        Me.lvNetSpy.FullRowSelect = True
        Me.lvNetSpy.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvNetSpy.Location = New System.Drawing.Point(0, 0)
        Me.lvNetSpy.MultiSelect = False
        Me.lvNetSpy.Name = "lvNetSpy"
        Me.lvNetSpy.Size = New System.Drawing.Size(600, 439)
        Me.lvNetSpy.TabIndex = 0
        Me.lvNetSpy.UseCompatibleStateImageBehavior = False
        Me.lvNetSpy.View = System.Windows.Forms.View.Details
        '
        'colProtocol
        '
        Me.colProtocol.Text = "Protocol"
        Me.colProtocol.Width = 94
        '
        'colLocal
        '
        Me.colLocal.Text = "Local Address"
        Me.colLocal.Width = 172
        '
        'colRemote
        '
        Me.colRemote.Text = "Remote Address"
        Me.colRemote.Width = 172
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 138
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy, Me.mnuRefresh, Me.mnuAutoRefresh, Me.mnuSep1, Me.mnuResolveAddresses, Me.mnuResolvePortNames, Me.mnuShowUnconnectedEndpoints, Me.mnuSep2, Me.mnuPacketSpy})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(266, 170)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(265, 22)
        Me.mnuCopy.Text = "&Copy"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.mnuRefresh.Size = New System.Drawing.Size(265, 22)
        Me.mnuRefresh.Text = "&Refresh"
        '
        'mnuAutoRefresh
        '
        Me.mnuAutoRefresh.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAutoRefresh0, Me.mnuAutoRefresh5, Me.mnuAutoRefresh15, Me.mnuAutoRefresh30})
        Me.mnuAutoRefresh.Name = "mnuAutoRefresh"
        Me.mnuAutoRefresh.Size = New System.Drawing.Size(265, 22)
        Me.mnuAutoRefresh.Text = "A&uto Refresh"
        '
        'mnuAutoRefresh0
        '
        Me.mnuAutoRefresh0.Name = "mnuAutoRefresh0"
        Me.mnuAutoRefresh0.Size = New System.Drawing.Size(140, 22)
        Me.mnuAutoRefresh0.Text = "&Disabled"
        '
        'mnuAutoRefresh5
        '
        Me.mnuAutoRefresh5.Name = "mnuAutoRefresh5"
        Me.mnuAutoRefresh5.Size = New System.Drawing.Size(140, 22)
        Me.mnuAutoRefresh5.Text = "&5 Seconds"
        '
        'mnuAutoRefresh15
        '
        Me.mnuAutoRefresh15.Checked = True
        Me.mnuAutoRefresh15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAutoRefresh15.Name = "mnuAutoRefresh15"
        Me.mnuAutoRefresh15.Size = New System.Drawing.Size(140, 22)
        Me.mnuAutoRefresh15.Text = "&15 Seconds"
        '
        'mnuAutoRefresh30
        '
        Me.mnuAutoRefresh30.Name = "mnuAutoRefresh30"
        Me.mnuAutoRefresh30.Size = New System.Drawing.Size(140, 22)
        Me.mnuAutoRefresh30.Text = "&30 Seconds"
        '
        'mnuSep1
        '
        Me.mnuSep1.Name = "mnuSep1"
        Me.mnuSep1.Size = New System.Drawing.Size(262, 6)
        '
        'mnuResolveAddresses
        '
        Me.mnuResolveAddresses.Checked = True
        Me.mnuResolveAddresses.CheckOnClick = True
        Me.mnuResolveAddresses.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuResolveAddresses.Name = "mnuResolveAddresses"
        Me.mnuResolveAddresses.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuResolveAddresses.Size = New System.Drawing.Size(265, 22)
        Me.mnuResolveAddresses.Text = "Resolve &Addresses"
        '
        'mnuResolvePortNames
        '
        Me.mnuResolvePortNames.Checked = True
        Me.mnuResolvePortNames.CheckOnClick = True
        Me.mnuResolvePortNames.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuResolvePortNames.Name = "mnuResolvePortNames"
        Me.mnuResolvePortNames.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.mnuResolvePortNames.Size = New System.Drawing.Size(265, 22)
        Me.mnuResolvePortNames.Text = "Resolve &Port Names"
        '
        'mnuShowUnconnectedEndpoints
        '
        Me.mnuShowUnconnectedEndpoints.Checked = True
        Me.mnuShowUnconnectedEndpoints.CheckOnClick = True
        Me.mnuShowUnconnectedEndpoints.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuShowUnconnectedEndpoints.Name = "mnuShowUnconnectedEndpoints"
        Me.mnuShowUnconnectedEndpoints.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuShowUnconnectedEndpoints.Size = New System.Drawing.Size(265, 22)
        Me.mnuShowUnconnectedEndpoints.Text = "&Show Unconnected Endpoints"
        '
        'mnuSep2
        '
        Me.mnuSep2.Name = "mnuSep2"
        Me.mnuSep2.Size = New System.Drawing.Size(262, 6)
        '
        'mnuPacketSpy
        '
        Me.mnuPacketSpy.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPacketSpy.Name = "mnuPacketSpy"
        Me.mnuPacketSpy.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuPacketSpy.Size = New System.Drawing.Size(265, 22)
        Me.mnuPacketSpy.Text = "&Packet Spy..."
        '
        'ssNetSpy
        '
        Me.ssNetSpy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.lblIcon})
        Me.ssNetSpy.Location = New System.Drawing.Point(0, 439)
        Me.ssNetSpy.Name = "ssNetSpy"
        Me.ssNetSpy.ShowItemToolTips = True
        Me.ssNetSpy.Size = New System.Drawing.Size(600, 22)
        Me.ssNetSpy.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(565, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIcon
        '
        Me.lblIcon.AutoSize = False
        Me.lblIcon.DoubleClickEnabled = True
        Me.lblIcon.Image = CType(resources.GetObject("lblIcon.Image"), System.Drawing.Image)
        Me.lblIcon.Name = "lblIcon"
        Me.lblIcon.Size = New System.Drawing.Size(20, 17)
        Me.lblIcon.ToolTipText = "Double-click to view network statistics"
        '
        'timerRefresh
        '
        Me.timerRefresh.Enabled = True
        Me.timerRefresh.Interval = 15000
        '
        'frmNetSpy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 461)
        Me.Controls.Add(Me.ssNetSpy)
        Me.Controls.Add(Me.lvNetSpy)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(608, 496)
        Me.Name = "frmNetSpy"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: Net Spy"
        Me.mnuPopup.ResumeLayout(False)
        Me.ssNetSpy.ResumeLayout(False)
        Me.ssNetSpy.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvNetSpy As System.Windows.Forms.ListView
    Friend WithEvents colProtocol As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLocal As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRemote As System.Windows.Forms.ColumnHeader
    Friend WithEvents colStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents ssNetSpy As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblIcon As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuResolveAddresses As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowUnconnectedEndpoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timerRefresh As System.Windows.Forms.Timer
    Friend WithEvents mnuSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuAutoRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoRefresh0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoRefresh5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoRefresh15 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoRefresh30 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResolvePortNames As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPacketSpy As System.Windows.Forms.ToolStripMenuItem
End Class
