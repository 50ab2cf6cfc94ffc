<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTraceRoute
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTraceRoute))
        Me.lvTraceRoute = New System.Windows.Forms.ListView()
        Me.colHop = New System.Windows.Forms.ColumnHeader()
        Me.colHost = New System.Windows.Forms.ColumnHeader()
        Me.colHostName = New System.Windows.Forms.ColumnHeader()
        Me.colTime = New System.Windows.Forms.ColumnHeader()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuPopupCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtIP = New System.Windows.Forms.ToolStripTextBox()
        Me.lblIP = New System.Windows.Forms.ToolStripLabel()
        Me.ssTraceRoute = New System.Windows.Forms.StatusStrip()
        Me.tlsCmd = New System.Windows.Forms.ToolStrip()
        Me.btnTraceRoute = New System.Windows.Forms.ToolStripButton()
        Me.traceRt = New javaSpy.ctrlTraceRoute()
        Me.mnuPopup.SuspendLayout()
        Me.ssTraceRoute.SuspendLayout()
        Me.tlsCmd.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvTraceRoute
        '
        Me.lvTraceRoute.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvTraceRoute.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHop, Me.colHost, Me.colHostName, Me.colTime})
        Me.lvTraceRoute.ContextMenuStrip = Me.mnuPopup
        Me.lvTraceRoute.FullRowSelect = True
        Me.lvTraceRoute.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvTraceRoute.Location = New System.Drawing.Point(0, 26)
        Me.lvTraceRoute.MultiSelect = False
        Me.lvTraceRoute.Name = "lvTraceRoute"
        Me.lvTraceRoute.Size = New System.Drawing.Size(441, 253)
        Me.lvTraceRoute.TabIndex = 5
        Me.lvTraceRoute.UseCompatibleStateImageBehavior = False
        Me.lvTraceRoute.View = System.Windows.Forms.View.Details
        '
        'colHop
        '
        Me.colHop.Text = "Hop"
        Me.colHop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colHop.Width = 50
        '
        'colHost
        '
        Me.colHost.Text = "Host"
        Me.colHost.Width = 130
        '
        'colHostName
        '
        Me.colHostName.Text = "Host Name"
        Me.colHostName.Width = 180
        '
        'colTime
        '
        Me.colTime.Text = "Time"
        Me.colTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPopupCopy})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(150, 26)
        '
        'mnuPopupCopy
        '
        Me.mnuPopupCopy.Name = "mnuPopupCopy"
        Me.mnuPopupCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuPopupCopy.Size = New System.Drawing.Size(149, 22)
        Me.mnuPopupCopy.Text = "&Copy"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(426, 17)
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtIP
        '
        Me.txtIP.MaxLength = 1024
        Me.txtIP.Name = "txtIP"
        Me.txtIP.Size = New System.Drawing.Size(180, 25)
        '
        'lblIP
        '
        Me.lblIP.Name = "lblIP"
        Me.lblIP.Size = New System.Drawing.Size(89, 22)
        Me.lblIP.Text = "IP or Host Name:"
        '
        'ssTraceRoute
        '
        Me.ssTraceRoute.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.ssTraceRoute.Location = New System.Drawing.Point(0, 279)
        Me.ssTraceRoute.Name = "ssTraceRoute"
        Me.ssTraceRoute.ShowItemToolTips = True
        Me.ssTraceRoute.Size = New System.Drawing.Size(441, 22)
        Me.ssTraceRoute.TabIndex = 4
        '
        'tlsCmd
        '
        Me.tlsCmd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblIP, Me.txtIP, Me.btnTraceRoute})
        Me.tlsCmd.Location = New System.Drawing.Point(0, 0)
        Me.tlsCmd.Name = "tlsCmd"
        Me.tlsCmd.Size = New System.Drawing.Size(441, 25)
        Me.tlsCmd.TabIndex = 3
        '
        'btnTraceRoute
        '
        Me.btnTraceRoute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnTraceRoute.Image = CType(resources.GetObject("btnTraceRoute.Image"), System.Drawing.Image)
        Me.btnTraceRoute.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTraceRoute.Name = "btnTraceRoute"
        Me.btnTraceRoute.Size = New System.Drawing.Size(23, 22)
        Me.btnTraceRoute.ToolTipText = "Begin Trace Route"
        '
        'traceRt
        '
        Me.traceRt.HostNameOrAddress = Nothing
        Me.traceRt.MaxHops = 30
        Me.traceRt.TimeOut = 10000
        '
        'frmTraceRoute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(441, 301)
        Me.Controls.Add(Me.lvTraceRoute)
        Me.Controls.Add(Me.ssTraceRoute)
        Me.Controls.Add(Me.tlsCmd)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(449, 336)
        Me.Name = "frmTraceRoute"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: Trace Route"
        Me.mnuPopup.ResumeLayout(False)
        Me.ssTraceRoute.ResumeLayout(False)
        Me.ssTraceRoute.PerformLayout()
        Me.tlsCmd.ResumeLayout(False)
        Me.tlsCmd.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvTraceRoute As System.Windows.Forms.ListView
    Friend WithEvents colTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHost As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHostName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents txtIP As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents lblIP As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ssTraceRoute As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsCmd As System.Windows.Forms.ToolStrip
    Friend WithEvents colHop As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnTraceRoute As System.Windows.Forms.ToolStripButton
    Friend WithEvents traceRt As javaSpy.ctrlTraceRoute
    Friend WithEvents mnuPopup As ContextMenuStrip
    Friend WithEvents mnuPopupCopy As ToolStripMenuItem


End Class
