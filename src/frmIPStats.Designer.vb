<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIPStats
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIPStats))
        Me.grpClient = New System.Windows.Forms.GroupBox
        Me.lvClient = New System.Windows.Forms.ListView
        Me.colClientProperty = New System.Windows.Forms.ColumnHeader()
        Me.colClientValue = New System.Windows.Forms.ColumnHeader()
        Me.mnuClient = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuClientCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.btnClose = New System.Windows.Forms.Button
        Me.grpServer = New System.Windows.Forms.GroupBox
        Me.lvServer = New System.Windows.Forms.ListView
        Me.colServerProperty = New System.Windows.Forms.ColumnHeader()
        Me.colServerValue = New System.Windows.Forms.ColumnHeader()
        Me.mnuServer = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuServerCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.timerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.grpClient.SuspendLayout()
        Me.mnuClient.SuspendLayout()
        Me.grpServer.SuspendLayout()
        Me.mnuServer.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpClient
        '
        Me.grpClient.Controls.Add(Me.lvClient)
        Me.grpClient.Location = New System.Drawing.Point(12, 12)
        Me.grpClient.Name = "grpClient"
        Me.grpClient.Size = New System.Drawing.Size(333, 184)
        Me.grpClient.TabIndex = 1
        Me.grpClient.TabStop = False
        Me.grpClient.Text = "Client Connection Details"
        '
        'lvClient
        '
        Me.lvClient.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colClientProperty, Me.colClientValue})
        Me.lvClient.ContextMenuStrip = Me.mnuClient
        Me.lvClient.FullRowSelect = True
        Me.lvClient.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvClient.Location = New System.Drawing.Point(16, 20)
        Me.lvClient.Name = "lvClient"
        Me.lvClient.Size = New System.Drawing.Size(303, 150)
        Me.lvClient.TabIndex = 1
        Me.lvClient.UseCompatibleStateImageBehavior = False
        Me.lvClient.View = System.Windows.Forms.View.Details
        '
        'colClientProperty
        '
        Me.colClientProperty.Text = "Property"
        Me.colClientProperty.Width = 138
        '
        'colClientValue
        '
        Me.colClientValue.Text = "Value"
        Me.colClientValue.Width = 160
        '
        'mnuClient
        '
        Me.mnuClient.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClientCopy})
        Me.mnuClient.Name = "mnuPopup"
        Me.mnuClient.Size = New System.Drawing.Size(150, 26)
        '
        'mnuClientCopy
        '
        Me.mnuClientCopy.Name = "mnuClientCopy"
        Me.mnuClientCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuClientCopy.Size = New System.Drawing.Size(149, 22)
        Me.mnuClientCopy.Text = "&Copy"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(267, 401)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(78, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'grpServer
        '
        Me.grpServer.Controls.Add(Me.lvServer)
        Me.grpServer.Location = New System.Drawing.Point(12, 202)
        Me.grpServer.Name = "grpServer"
        Me.grpServer.Size = New System.Drawing.Size(333, 184)
        Me.grpServer.TabIndex = 2
        Me.grpServer.TabStop = False
        Me.grpServer.Text = "Host Connection Details"
        '
        'lvServer
        '
        Me.lvServer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colServerProperty, Me.colServerValue})
        Me.lvServer.ContextMenuStrip = Me.mnuServer
        Me.lvServer.FullRowSelect = True
        Me.lvServer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvServer.Location = New System.Drawing.Point(16, 20)
        Me.lvServer.Name = "lvServer"
        Me.lvServer.Size = New System.Drawing.Size(303, 150)
        Me.lvServer.TabIndex = 1
        Me.lvServer.UseCompatibleStateImageBehavior = False
        Me.lvServer.View = System.Windows.Forms.View.Details
        '
        'colServerProperty
        '
        Me.colServerProperty.Text = "Property"
        Me.colServerProperty.Width = 138
        '
        'colServerValue
        '
        Me.colServerValue.Text = "Value"
        Me.colServerValue.Width = 160
        '
        'mnuServer
        '
        Me.mnuServer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuServerCopy})
        Me.mnuServer.Name = "mnuPopup"
        Me.mnuServer.Size = New System.Drawing.Size(150, 26)
        '
        'mnuServerCopy
        '
        Me.mnuServerCopy.Name = "mnuServerCopy"
        Me.mnuServerCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuServerCopy.Size = New System.Drawing.Size(149, 22)
        Me.mnuServerCopy.Text = "&Copy"
        '
        'timerUpdate
        '
        Me.timerUpdate.Enabled = True
        Me.timerUpdate.Interval = 1000
        '
        'frmIPStats
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(357, 434)
        Me.Controls.Add(Me.grpClient)
        Me.Controls.Add(Me.grpServer)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIPStats"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Connection Details"
        Me.grpClient.ResumeLayout(False)
        Me.mnuClient.ResumeLayout(False)
        Me.grpServer.ResumeLayout(False)
        Me.mnuServer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpClient As System.Windows.Forms.GroupBox
    Friend WithEvents lvClient As System.Windows.Forms.ListView
    Friend WithEvents colClientProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents colClientValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents grpServer As System.Windows.Forms.GroupBox
    Friend WithEvents lvServer As System.Windows.Forms.ListView
    Friend WithEvents colServerProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents colServerValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents timerUpdate As System.Windows.Forms.Timer
    Friend WithEvents mnuClient As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuClientCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuServer As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuServerCopy As System.Windows.Forms.ToolStripMenuItem
End Class
