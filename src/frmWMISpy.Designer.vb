<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWMISpy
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
        Me.grpConnection = New System.Windows.Forms.GroupBox()
        Me.radLocal = New System.Windows.Forms.RadioButton()
        Me.radRemote = New System.Windows.Forms.RadioButton()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.grpRemote = New System.Windows.Forms.GroupBox()
        Me.lblHost = New System.Windows.Forms.Label()
        Me.txtHost = New System.Windows.Forms.TextBox()
        Me.lblUser = New System.Windows.Forms.Label()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.tvNamespaces = New System.Windows.Forms.TreeView()
        Me.lvClasses = New System.Windows.Forms.ListView()
        Me.colClass = New System.Windows.Forms.ColumnHeader()
        Me.tabQuery = New System.Windows.Forms.TabControl()
        Me.pageQuery = New System.Windows.Forms.TabPage()
        Me.ssMain = New System.Windows.Forms.StatusStrip()
        Me.lblInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblCancel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grpConnection.SuspendLayout()
        Me.grpRemote.SuspendLayout()
        Me.tabQuery.SuspendLayout()
        Me.ssMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpConnection
        '
        Me.grpConnection.Controls.Add(Me.radLocal)
        Me.grpConnection.Controls.Add(Me.radRemote)
        Me.grpConnection.Controls.Add(Me.btnConnect)
        Me.grpConnection.Location = New System.Drawing.Point(8, 8)
        Me.grpConnection.Name = "grpConnection"
        Me.grpConnection.Size = New System.Drawing.Size(250, 76)
        Me.grpConnection.TabIndex = 0
        Me.grpConnection.TabStop = False
        Me.grpConnection.Text = "Connection"
        '
        'radLocal
        '
        Me.radLocal.AutoSize = True
        Me.radLocal.Checked = True
        Me.radLocal.Location = New System.Drawing.Point(12, 20)
        Me.radLocal.Name = "radLocal"
        Me.radLocal.TabIndex = 0
        Me.radLocal.TabStop = True
        Me.radLocal.Text = "&This machine"
        '
        'radRemote
        '
        Me.radRemote.AutoSize = True
        Me.radRemote.Location = New System.Drawing.Point(12, 44)
        Me.radRemote.Name = "radRemote"
        Me.radRemote.TabIndex = 1
        Me.radRemote.Text = "&Remote host"
        '
        'btnConnect
        '
        Me.btnConnect.Location = New System.Drawing.Point(160, 30)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(75, 23)
        Me.btnConnect.TabIndex = 2
        Me.btnConnect.Text = "&Connect"
        '
        'grpRemote
        '
        Me.grpRemote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpRemote.Controls.Add(Me.lblHost)
        Me.grpRemote.Controls.Add(Me.txtHost)
        Me.grpRemote.Controls.Add(Me.lblUser)
        Me.grpRemote.Controls.Add(Me.txtUser)
        Me.grpRemote.Controls.Add(Me.lblPassword)
        Me.grpRemote.Controls.Add(Me.txtPassword)
        Me.grpRemote.Enabled = False
        Me.grpRemote.Location = New System.Drawing.Point(266, 8)
        Me.grpRemote.Name = "grpRemote"
        Me.grpRemote.Size = New System.Drawing.Size(406, 76)
        Me.grpRemote.TabIndex = 1
        Me.grpRemote.TabStop = False
        Me.grpRemote.Text = "Remote host"
        '
        'lblHost
        '
        Me.lblHost.AutoSize = True
        Me.lblHost.Location = New System.Drawing.Point(10, 22)
        Me.lblHost.Name = "lblHost"
        Me.lblHost.Text = "Host:"
        '
        'txtHost
        '
        Me.txtHost.Location = New System.Drawing.Point(70, 19)
        Me.txtHost.Name = "txtHost"
        Me.txtHost.Size = New System.Drawing.Size(130, 21)
        Me.txtHost.TabIndex = 0
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(10, 48)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Text = "User:"
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(70, 45)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(130, 21)
        Me.txtUser.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(210, 48)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(270, 45)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(126, 21)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'tvNamespaces
        '
        Me.tvNamespaces.HideSelection = False
        Me.tvNamespaces.Location = New System.Drawing.Point(8, 92)
        Me.tvNamespaces.Name = "tvNamespaces"
        Me.tvNamespaces.Size = New System.Drawing.Size(200, 160)
        Me.tvNamespaces.TabIndex = 2
        '
        'lvClasses
        '
        Me.lvClasses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvClasses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colClass})
        Me.lvClasses.FullRowSelect = True
        Me.lvClasses.Location = New System.Drawing.Point(216, 92)
        Me.lvClasses.Name = "lvClasses"
        Me.lvClasses.Size = New System.Drawing.Size(456, 160)
        Me.lvClasses.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvClasses.TabIndex = 3
        Me.lvClasses.UseCompatibleStateImageBehavior = False
        Me.lvClasses.View = System.Windows.Forms.View.Details
        '
        'colClass
        '
        Me.colClass.Text = "Class"
        Me.colClass.Width = 420
        '
        'tabQuery
        '
        Me.tabQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabQuery.Controls.Add(Me.pageQuery)
        Me.tabQuery.Location = New System.Drawing.Point(8, 260)
        Me.tabQuery.Name = "tabQuery"
        Me.tabQuery.SelectedIndex = 0
        Me.tabQuery.Size = New System.Drawing.Size(664, 196)
        Me.tabQuery.TabIndex = 4
        '
        'pageQuery
        '
        Me.pageQuery.Name = "pageQuery"
        Me.pageQuery.Text = "Query"
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblInfo, Me.lblCancel})
        Me.ssMain.Location = New System.Drawing.Point(0, 460)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.Size = New System.Drawing.Size(680, 22)
        Me.ssMain.TabIndex = 5
        '
        'lblInfo
        '
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Spring = True
        Me.lblInfo.Text = "Not connected"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCancel
        '
        Me.lblCancel.IsLink = True
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Text = "Cancel"
        Me.lblCancel.Visible = False
        '
        'frmWMISpy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 482)
        Me.Controls.Add(Me.grpConnection)
        Me.Controls.Add(Me.grpRemote)
        Me.Controls.Add(Me.tvNamespaces)
        Me.Controls.Add(Me.lvClasses)
        Me.Controls.Add(Me.tabQuery)
        Me.Controls.Add(Me.ssMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Name = "frmWMISpy"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: WMI Spy"
        Me.grpConnection.ResumeLayout(False)
        Me.grpConnection.PerformLayout()
        Me.grpRemote.ResumeLayout(False)
        Me.grpRemote.PerformLayout()
        Me.tabQuery.ResumeLayout(False)
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpConnection As System.Windows.Forms.GroupBox
    Friend WithEvents radLocal As System.Windows.Forms.RadioButton
    Friend WithEvents radRemote As System.Windows.Forms.RadioButton
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents grpRemote As System.Windows.Forms.GroupBox
    Friend WithEvents lblHost As System.Windows.Forms.Label
    Friend WithEvents txtHost As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents tvNamespaces As System.Windows.Forms.TreeView
    Friend WithEvents lvClasses As System.Windows.Forms.ListView
    Friend WithEvents colClass As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabQuery As System.Windows.Forms.TabControl
    Friend WithEvents pageQuery As System.Windows.Forms.TabPage
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents lblInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblCancel As System.Windows.Forms.ToolStripStatusLabel
End Class
