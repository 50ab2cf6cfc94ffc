<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPacketDisplay
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPacketDisplay))
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lvPacket = New System.Windows.Forms.ListView()
        Me.colProperty = New System.Windows.Forms.ColumnHeader()
        Me.colValue = New System.Windows.Forms.ColumnHeader()
        Me.mnuPopup = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlCmd = New System.Windows.Forms.Panel()
        Me.toolEdit = New System.Windows.Forms.ToolStrip()
        Me.btnCut = New System.Windows.Forms.ToolStripButton()
        Me.btnCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnPaste = New System.Windows.Forms.ToolStripButton()
        Me.btnDelete = New System.Windows.Forms.ToolStripButton()
        Me.btnSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.tlsSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnFind = New System.Windows.Forms.ToolStripButton()
        Me.splitMain = New System.Windows.Forms.Splitter()
        Me.hexPacket = New Be.Windows.Forms.HexBox()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnStripNulls = New System.Windows.Forms.ToolStripButton()
        Me.pnlMain.SuspendLayout()
        Me.mnuPopup.SuspendLayout()
        Me.pnlCmd.SuspendLayout()
        Me.toolEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lvPacket)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(480, 226)
        Me.pnlMain.TabIndex = 2
        '
        'lvPacket
        '
        Me.lvPacket.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProperty, Me.colValue})
        Me.lvPacket.ContextMenuStrip = Me.mnuPopup
        Me.lvPacket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPacket.FullRowSelect = True
        Me.lvPacket.GridLines = True
        Me.lvPacket.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvPacket.Location = New System.Drawing.Point(0, 0)
        Me.lvPacket.Name = "lvPacket"
        Me.lvPacket.Size = New System.Drawing.Size(480, 226)
        Me.lvPacket.TabIndex = 0
        Me.lvPacket.UseCompatibleStateImageBehavior = False
        Me.lvPacket.View = System.Windows.Forms.View.Details
        '
        'colProperty
        '
        Me.colProperty.Text = "Property"
        Me.colProperty.Width = 240
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 212
        '
        'mnuPopup
        '
        Me.mnuPopup.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopy})
        Me.mnuPopup.Name = "mnuPopup"
        Me.mnuPopup.Size = New System.Drawing.Size(150, 26)
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(149, 22)
        Me.mnuCopy.Text = "&Copy"
        '
        'pnlCmd
        '
        Me.pnlCmd.Controls.Add(Me.toolEdit)
        Me.pnlCmd.Location = New System.Drawing.Point(0, 232)
        Me.pnlCmd.Name = "pnlCmd"
        Me.pnlCmd.Size = New System.Drawing.Size(174, 26)
        Me.pnlCmd.TabIndex = 7
        Me.pnlCmd.Visible = False
        '
        'toolEdit
        '
        Me.toolEdit.Dock = System.Windows.Forms.DockStyle.None
        Me.toolEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCut, Me.btnCopy, Me.btnPaste, Me.btnDelete, Me.btnSelectAll, Me.tlsSep1, Me.btnFind, Me.ToolStripSeparator1, Me.btnStripNulls})
        Me.toolEdit.Location = New System.Drawing.Point(0, 2)
        Me.toolEdit.Name = "toolEdit"
        Me.toolEdit.Size = New System.Drawing.Size(207, 25)
        Me.toolEdit.TabIndex = 2
        '
        'btnCut
        '
        Me.btnCut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCut.Image = My.Resources.Resources.cut
        Me.btnCut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCut.Name = "btnCut"
        Me.btnCut.Size = New System.Drawing.Size(23, 22)
        Me.btnCut.ToolTipText = "Cut"
        '
        'btnCopy
        '
        Me.btnCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnCopy.Image = My.Resources.Resources.copy
        Me.btnCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(23, 22)
        Me.btnCopy.ToolTipText = "Copy"
        '
        'btnPaste
        '
        Me.btnPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnPaste.Image = My.Resources.Resources.paste
        Me.btnPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(23, 22)
        Me.btnPaste.ToolTipText = "Paste"
        '
        'btnDelete
        '
        Me.btnDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(23, 22)
        Me.btnDelete.ToolTipText = "Delete"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnSelectAll.Image = My.Resources.Resources.selectall
        Me.btnSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(23, 22)
        Me.btnSelectAll.ToolTipText = "Select All"
        '
        'tlsSep1
        '
        Me.tlsSep1.Name = "tlsSep1"
        Me.tlsSep1.Size = New System.Drawing.Size(6, 25)
        '
        'btnFind
        '
        Me.btnFind.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnFind.Image = My.Resources.Resources.find
        Me.btnFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(23, 22)
        Me.btnFind.ToolTipText = "Find"
        '
        'splitMain
        '
        Me.splitMain.BackColor = System.Drawing.SystemColors.ControlDark
        Me.splitMain.Cursor = System.Windows.Forms.Cursors.NoMoveVert
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.splitMain.Location = New System.Drawing.Point(0, 226)
        Me.splitMain.MinSize = 100
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Size = New System.Drawing.Size(480, 4)
        Me.splitMain.TabIndex = 3
        Me.splitMain.TabStop = False
        '
        'hexPacket
        '
        Me.hexPacket.BytesPerLine = BytesPerLine
        Me.hexPacket.Dock = System.Windows.Forms.DockStyle.Fill
        Me.hexPacket.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hexPacket.HexCasing = Be.Windows.Forms.HexCasing.Lower
        Me.hexPacket.LineInfoForeColor = System.Drawing.Color.Empty
        Me.hexPacket.LineInfoVisible = True
        Me.hexPacket.Location = New System.Drawing.Point(0, 230)
        Me.hexPacket.Name = "hexPacket"
        Me.hexPacket.ReadOnly = True
        Me.hexPacket.ShadowSelectionColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.hexPacket.Size = New System.Drawing.Size(480, 245)
        Me.hexPacket.StringViewVisible = True
        Me.hexPacket.TabIndex = 4
        Me.hexPacket.UseFixedBytesPerLine = True
        Me.hexPacket.VScrollBarVisible = True
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'btnStripNulls
        '
        Me.btnStripNulls.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnStripNulls.Image = CType(resources.GetObject("btnStripNulls.Image"), System.Drawing.Image)
        Me.btnStripNulls.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnStripNulls.Name = "btnStripNulls"
        Me.btnStripNulls.Size = New System.Drawing.Size(23, 22)
        Me.btnStripNulls.ToolTipText = "Strip Nulls"
        '
        'frmPacketDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 14)
        Me.ClientSize = New System.Drawing.Size(480, 475)
        Me.Controls.Add(Me.pnlCmd)
        Me.Controls.Add(Me.hexPacket)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnlMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(488, 510)
        Me.Name = "frmPacketDisplay"
        Me.Text = "javaSpy :: Detailed Packet Information"
        Me.pnlMain.ResumeLayout(False)
        Me.mnuPopup.ResumeLayout(False)
        Me.pnlCmd.ResumeLayout(False)
        Me.pnlCmd.PerformLayout()
        Me.toolEdit.ResumeLayout(False)
        Me.toolEdit.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents lvPacket As System.Windows.Forms.ListView
    Private WithEvents colProperty As System.Windows.Forms.ColumnHeader
    Private WithEvents colValue As System.Windows.Forms.ColumnHeader
    Private WithEvents splitMain As System.Windows.Forms.Splitter
    Friend WithEvents hexPacket As Be.Windows.Forms.HexBox
    Friend WithEvents mnuPopup As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlCmd As System.Windows.Forms.Panel
    Friend WithEvents toolEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents btnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnStripNulls As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
