<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDOMSpy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDOMSpy))
        Me.tabDOMSpy = New System.Windows.Forms.TabControl
        Me.pageSpy = New System.Windows.Forms.TabPage
        Me.lblURL = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.spyContainer = New System.Windows.Forms.SplitContainer
        Me.btnURL = New System.Windows.Forms.Button
        Me.tvSpy = New System.Windows.Forms.TreeView
        Me.tabSpyProps = New System.Windows.Forms.TabControl
        Me.pageAttribs = New System.Windows.Forms.TabPage
        Me.lvAttribs = New System.Windows.Forms.ListView
        Me.colProp = New System.Windows.Forms.ColumnHeader
        Me.colValue = New System.Windows.Forms.ColumnHeader
        Me.pageStyles = New System.Windows.Forms.TabPage
        Me.lvStyles = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.pageView = New System.Windows.Forms.TabPage
        Me.picMask = New System.Windows.Forms.PictureBox
        Me.browserMain = New System.Windows.Forms.WebBrowser
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.ssMain = New System.Windows.Forms.StatusStrip
        Me.prgStatus = New System.Windows.Forms.ToolStripProgressBar
        Me.lblFind = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblExpose = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblCursor = New System.Windows.Forms.ToolStripStatusLabel
        Me.timerComplete = New System.Windows.Forms.Timer(Me.components)
        Me.ttHelp = New System.Windows.Forms.ToolTip(Me.components)
        Me.menuURL = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuReload = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRemove = New System.Windows.Forms.ToolStripMenuItem
        Me.menuElement = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEditText = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuEditHTML = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBlank1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuReloadElement = New System.Windows.Forms.ToolStripMenuItem
        Me.tabDOMSpy.SuspendLayout()
        Me.pageSpy.SuspendLayout()
        Me.spyContainer.Panel1.SuspendLayout()
        Me.spyContainer.Panel2.SuspendLayout()
        Me.spyContainer.SuspendLayout()
        Me.tabSpyProps.SuspendLayout()
        Me.pageAttribs.SuspendLayout()
        Me.pageStyles.SuspendLayout()
        Me.pageView.SuspendLayout()
        CType(Me.picMask, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ssMain.SuspendLayout()
        Me.menuURL.SuspendLayout()
        Me.menuElement.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabDOMSpy
        '
        Me.tabDOMSpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabDOMSpy.Controls.Add(Me.pageSpy)
        Me.tabDOMSpy.Controls.Add(Me.pageView)
        Me.tabDOMSpy.HotTrack = True
        Me.tabDOMSpy.ItemSize = New System.Drawing.Size(96, 18)
        Me.tabDOMSpy.Location = New System.Drawing.Point(6, 9)
        Me.tabDOMSpy.Multiline = True
        Me.tabDOMSpy.Name = "tabDOMSpy"
        Me.tabDOMSpy.SelectedIndex = 0
        Me.tabDOMSpy.ShowToolTips = True
        Me.tabDOMSpy.Size = New System.Drawing.Size(504, 290)
        Me.tabDOMSpy.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabDOMSpy.TabIndex = 0
        '
        'pageSpy
        '
        Me.pageSpy.Controls.Add(Me.lblURL)
        Me.pageSpy.Controls.Add(Me.txtAddress)
        Me.pageSpy.Controls.Add(Me.spyContainer)
        Me.pageSpy.Location = New System.Drawing.Point(4, 22)
        Me.pageSpy.Name = "pageSpy"
        Me.pageSpy.Padding = New System.Windows.Forms.Padding(3)
        Me.pageSpy.Size = New System.Drawing.Size(496, 264)
        Me.pageSpy.TabIndex = 0
        Me.pageSpy.Text = "Spy View"
        Me.pageSpy.UseVisualStyleBackColor = True
        '
        'lblURL
        '
        Me.lblURL.Location = New System.Drawing.Point(12, 223)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(40, 21)
        Me.lblURL.TabIndex = 0
        Me.lblURL.Text = "&URL:"
        Me.lblURL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(58, 223)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(211, 21)
        Me.txtAddress.TabIndex = 1
        Me.ttHelp.SetToolTip(Me.txtAddress, "Type the URL and press Enter")
        '
        'spyContainer
        '
        Me.spyContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.spyContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.spyContainer.Location = New System.Drawing.Point(0, 0)
        Me.spyContainer.Name = "spyContainer"
        '
        'spyContainer.Panel1
        '
        Me.spyContainer.Panel1.Controls.Add(Me.btnURL)
        Me.spyContainer.Panel1.Controls.Add(Me.tvSpy)
        '
        'spyContainer.Panel2
        '
        Me.spyContainer.Panel2.Controls.Add(Me.tabSpyProps)
        Me.spyContainer.Size = New System.Drawing.Size(494, 264)
        Me.spyContainer.SplitterDistance = 338
        Me.spyContainer.SplitterWidth = 2
        Me.spyContainer.TabIndex = 10
        '
        'btnURL
        '
        Me.btnURL.BackColor = System.Drawing.SystemColors.Control
        Me.btnURL.FlatAppearance.BorderSize = 0
        Me.btnURL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnURL.Image = Global.javaSpy.My.Resources.Resources.world
        Me.btnURL.Location = New System.Drawing.Point(275, 223)
        Me.btnURL.Name = "btnURL"
        Me.btnURL.Size = New System.Drawing.Size(28, 20)
        Me.btnURL.TabIndex = 2
        Me.ttHelp.SetToolTip(Me.btnURL, "Go to the typed URL")
        Me.btnURL.UseVisualStyleBackColor = False
        '
        'tvSpy
        '
        Me.tvSpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvSpy.HideSelection = False
        Me.tvSpy.Location = New System.Drawing.Point(0, 0)
        Me.tvSpy.Name = "tvSpy"
        Me.tvSpy.Size = New System.Drawing.Size(338, 264)
        Me.tvSpy.TabIndex = 2
        '
        'tabSpyProps
        '
        Me.tabSpyProps.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabSpyProps.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabSpyProps.Controls.Add(Me.pageAttribs)
        Me.tabSpyProps.Controls.Add(Me.pageStyles)
        Me.tabSpyProps.ItemSize = New System.Drawing.Size(70, 18)
        Me.tabSpyProps.Location = New System.Drawing.Point(3, 0)
        Me.tabSpyProps.Name = "tabSpyProps"
        Me.tabSpyProps.SelectedIndex = 0
        Me.tabSpyProps.Size = New System.Drawing.Size(150, 264)
        Me.tabSpyProps.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabSpyProps.TabIndex = 0
        '
        'pageAttribs
        '
        Me.pageAttribs.Controls.Add(Me.lvAttribs)
        Me.pageAttribs.Location = New System.Drawing.Point(4, 4)
        Me.pageAttribs.Name = "pageAttribs"
        Me.pageAttribs.Padding = New System.Windows.Forms.Padding(3)
        Me.pageAttribs.Size = New System.Drawing.Size(142, 238)
        Me.pageAttribs.TabIndex = 0
        Me.pageAttribs.Text = "Attributes"
        Me.pageAttribs.UseVisualStyleBackColor = True
        '
        'lvAttribs
        '
        Me.lvAttribs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvAttribs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvAttribs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProp, Me.colValue})
        Me.lvAttribs.FullRowSelect = True
        Me.lvAttribs.GridLines = True
        Me.lvAttribs.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvAttribs.Location = New System.Drawing.Point(0, 0)
        Me.lvAttribs.MultiSelect = False
        Me.lvAttribs.Name = "lvAttribs"
        Me.lvAttribs.ShowItemToolTips = True
        Me.lvAttribs.Size = New System.Drawing.Size(140, 234)
        Me.lvAttribs.TabIndex = 0
        Me.lvAttribs.UseCompatibleStateImageBehavior = False
        Me.lvAttribs.View = System.Windows.Forms.View.Details
        '
        'colProp
        '
        Me.colProp.Text = "Name"
        Me.colProp.Width = 61
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 56
        '
        'pageStyles
        '
        Me.pageStyles.Controls.Add(Me.lvStyles)
        Me.pageStyles.Location = New System.Drawing.Point(4, 4)
        Me.pageStyles.Name = "pageStyles"
        Me.pageStyles.Padding = New System.Windows.Forms.Padding(3)
        Me.pageStyles.Size = New System.Drawing.Size(142, 238)
        Me.pageStyles.TabIndex = 1
        Me.pageStyles.Text = "Styles"
        Me.pageStyles.UseVisualStyleBackColor = True
        '
        'lvStyles
        '
        Me.lvStyles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvStyles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lvStyles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvStyles.FullRowSelect = True
        Me.lvStyles.GridLines = True
        Me.lvStyles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvStyles.Location = New System.Drawing.Point(0, 0)
        Me.lvStyles.MultiSelect = False
        Me.lvStyles.Name = "lvStyles"
        Me.lvStyles.ShowItemToolTips = True
        Me.lvStyles.Size = New System.Drawing.Size(140, 234)
        Me.lvStyles.TabIndex = 1
        Me.lvStyles.UseCompatibleStateImageBehavior = False
        Me.lvStyles.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 66
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Value"
        Me.ColumnHeader2.Width = 58
        '
        'pageView
        '
        Me.pageView.Controls.Add(Me.picMask)
        Me.pageView.Controls.Add(Me.browserMain)
        Me.pageView.Location = New System.Drawing.Point(4, 22)
        Me.pageView.Name = "pageView"
        Me.pageView.Padding = New System.Windows.Forms.Padding(3)
        Me.pageView.Size = New System.Drawing.Size(496, 264)
        Me.pageView.TabIndex = 1
        Me.pageView.Text = "Web View"
        Me.pageView.UseVisualStyleBackColor = True
        '
        'picMask
        '
        Me.picMask.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picMask.Location = New System.Drawing.Point(3, 3)
        Me.picMask.Name = "picMask"
        Me.picMask.Size = New System.Drawing.Size(490, 258)
        Me.picMask.TabIndex = 1
        Me.picMask.TabStop = False
        Me.picMask.Visible = False
        '
        'browserMain
        '
        Me.browserMain.AllowWebBrowserDrop = False
        Me.browserMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browserMain.Location = New System.Drawing.Point(3, 3)
        Me.browserMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserMain.Name = "browserMain"
        Me.browserMain.ScriptErrorsSuppressed = True
        Me.browserMain.Size = New System.Drawing.Size(490, 258)
        Me.browserMain.TabIndex = 0
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(440, 20)
        Me.lblStatus.Spring = True
        Me.lblStatus.Text = "Ready"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ssMain
        '
        Me.ssMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus, Me.prgStatus, Me.lblFind, Me.lblExpose, Me.lblCursor})
        Me.ssMain.Location = New System.Drawing.Point(0, 304)
        Me.ssMain.Name = "ssMain"
        Me.ssMain.ShowItemToolTips = True
        Me.ssMain.Size = New System.Drawing.Size(515, 25)
        Me.ssMain.TabIndex = 4
        '
        'prgStatus
        '
        Me.prgStatus.Name = "prgStatus"
        Me.prgStatus.Size = New System.Drawing.Size(100, 19)
        Me.prgStatus.Visible = False
        '
        'lblFind
        '
        Me.lblFind.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblFind.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.lblFind.Image = Global.javaSpy.My.Resources.Resources.find
        Me.lblFind.Name = "lblFind"
        Me.lblFind.Size = New System.Drawing.Size(20, 20)
        Me.lblFind.ToolTipText = "Find"
        '
        'lblExpose
        '
        Me.lblExpose.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblExpose.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.lblExpose.Image = CType(resources.GetObject("lblExpose.Image"), System.Drawing.Image)
        Me.lblExpose.Name = "lblExpose"
        Me.lblExpose.Size = New System.Drawing.Size(20, 20)
        Me.lblExpose.ToolTipText = "Display InnerText for Elements"
        '
        'lblCursor
        '
        Me.lblCursor.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.lblCursor.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.lblCursor.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.lblCursor.Enabled = False
        Me.lblCursor.Image = Global.javaSpy.My.Resources.Resources.cursor_off
        Me.lblCursor.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.lblCursor.Name = "lblCursor"
        Me.lblCursor.Size = New System.Drawing.Size(20, 20)
        Me.lblCursor.ToolTipText = "Element Finder"
        '
        'timerComplete
        '
        Me.timerComplete.Interval = 3000
        '
        'menuURL
        '
        Me.menuURL.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuReload, Me.mnuRemove})
        Me.menuURL.Name = "menuURL"
        Me.menuURL.Size = New System.Drawing.Size(125, 48)
        '
        'mnuReload
        '
        Me.mnuReload.Name = "mnuReload"
        Me.mnuReload.Size = New System.Drawing.Size(124, 22)
        Me.mnuReload.Text = "&Reload"
        '
        'mnuRemove
        '
        Me.mnuRemove.Name = "mnuRemove"
        Me.mnuRemove.Size = New System.Drawing.Size(124, 22)
        Me.mnuRemove.Text = "R&emove"
        '
        'menuElement
        '
        Me.menuElement.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditText, Me.mnuEditHTML, Me.mnuBlank1, Me.mnuReloadElement})
        Me.menuElement.Name = "menuElement"
        Me.menuElement.Size = New System.Drawing.Size(171, 76)
        '
        'mnuEditText
        '
        Me.mnuEditText.Name = "mnuEditText"
        Me.mnuEditText.Size = New System.Drawing.Size(170, 22)
        Me.mnuEditText.Text = "Edit Inner&Text..."
        '
        'mnuEditHTML
        '
        Me.mnuEditHTML.Name = "mnuEditHTML"
        Me.mnuEditHTML.Size = New System.Drawing.Size(170, 22)
        Me.mnuEditHTML.Text = "Edit Inner&HTML..."
        '
        'mnuBlank1
        '
        Me.mnuBlank1.Name = "mnuBlank1"
        Me.mnuBlank1.Size = New System.Drawing.Size(167, 6)
        '
        'mnuReloadElement
        '
        Me.mnuReloadElement.Name = "mnuReloadElement"
        Me.mnuReloadElement.Size = New System.Drawing.Size(170, 22)
        Me.mnuReloadElement.Text = "&Reload"
        '
        'frmDOMSpy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 329)
        Me.Controls.Add(Me.ssMain)
        Me.Controls.Add(Me.tabDOMSpy)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(515, 336)
        Me.Name = "frmDOMSpy"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: DOM Spy"
        Me.tabDOMSpy.ResumeLayout(False)
        Me.pageSpy.ResumeLayout(False)
        Me.pageSpy.PerformLayout()
        Me.spyContainer.Panel1.ResumeLayout(False)
        Me.spyContainer.Panel2.ResumeLayout(False)
        Me.spyContainer.ResumeLayout(False)
        Me.tabSpyProps.ResumeLayout(False)
        Me.pageAttribs.ResumeLayout(False)
        Me.pageStyles.ResumeLayout(False)
        Me.pageView.ResumeLayout(False)
        CType(Me.picMask, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ssMain.ResumeLayout(False)
        Me.ssMain.PerformLayout()
        Me.menuURL.ResumeLayout(False)
        Me.menuElement.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabDOMSpy As System.Windows.Forms.TabControl
    Friend WithEvents pageSpy As System.Windows.Forms.TabPage
    Friend WithEvents pageView As System.Windows.Forms.TabPage
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ssMain As System.Windows.Forms.StatusStrip
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents prgStatus As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents browserMain As System.Windows.Forms.WebBrowser
    Friend WithEvents spyContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents tvSpy As System.Windows.Forms.TreeView
    Friend WithEvents tabSpyProps As System.Windows.Forms.TabControl
    Friend WithEvents pageAttribs As System.Windows.Forms.TabPage
    Friend WithEvents pageStyles As System.Windows.Forms.TabPage
    Friend WithEvents lvAttribs As System.Windows.Forms.ListView
    Friend WithEvents colProp As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvStyles As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblCursor As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents picMask As System.Windows.Forms.PictureBox
    Friend WithEvents timerComplete As System.Windows.Forms.Timer
    Friend WithEvents ttHelp As System.Windows.Forms.ToolTip
    Friend WithEvents menuURL As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuElement As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEditText As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditHTML As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblExpose As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnuBlank1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuReloadElement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFind As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents btnURL As System.Windows.Forms.Button
End Class
