<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIPSpy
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIPSpy))
        Me.tabIPSpy = New System.Windows.Forms.TabControl
        Me.tabClient = New System.Windows.Forms.TabPage
        Me.boxClientConfig = New System.Windows.Forms.GroupBox
        Me.btnClientCmd = New System.Windows.Forms.Button
        Me.txtClientPort = New System.Windows.Forms.TextBox
        Me.lblClientPort = New System.Windows.Forms.Label
        Me.txtClientHost = New System.Windows.Forms.TextBox
        Me.lblClientHost = New System.Windows.Forms.Label
        Me.boxClientOut = New System.Windows.Forms.GroupBox
        Me.btnClientSaveFile = New System.Windows.Forms.Button
        Me.btnClientLoadFile = New System.Windows.Forms.Button
        Me.btnClientSendData = New System.Windows.Forms.Button
        Me.hexClientOut = New Be.Windows.Forms.HexBox
        Me.boxClientIn = New System.Windows.Forms.GroupBox
        Me.hexClientIn = New Be.Windows.Forms.HexBox
        Me.tabServer = New System.Windows.Forms.TabPage
        Me.boxServerConfig = New System.Windows.Forms.GroupBox
        Me.btnServerCmd = New System.Windows.Forms.Button
        Me.txtServerPort = New System.Windows.Forms.TextBox
        Me.lblServerPort = New System.Windows.Forms.Label
        Me.txtServerHost = New System.Windows.Forms.TextBox
        Me.lblServerHost = New System.Windows.Forms.Label
        Me.boxServerOut = New System.Windows.Forms.GroupBox
        Me.btnServerSaveFile = New System.Windows.Forms.Button
        Me.btnServerLoadFile = New System.Windows.Forms.Button
        Me.btnServerSendData = New System.Windows.Forms.Button
        Me.hexServerOut = New Be.Windows.Forms.HexBox
        Me.boxServerIn = New System.Windows.Forms.GroupBox
        Me.hexServerIn = New Be.Windows.Forms.HexBox
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.ssIPSpy = New System.Windows.Forms.StatusStrip
        Me.lblClient = New System.Windows.Forms.ToolStripStatusLabel
        Me.lblServer = New System.Windows.Forms.ToolStripStatusLabel
        Me.radTCPIP = New System.Windows.Forms.RadioButton
        Me.radUDP = New System.Windows.Forms.RadioButton
        Me.timerUpdate = New System.Windows.Forms.Timer(Me.components)
        Me.fileOpen = New System.Windows.Forms.OpenFileDialog
        Me.fileSave = New System.Windows.Forms.SaveFileDialog
        Me.pnlCmd = New System.Windows.Forms.Panel
        Me.toolEdit = New System.Windows.Forms.ToolStrip
        Me.btnCut = New System.Windows.Forms.ToolStripButton
        Me.btnCopy = New System.Windows.Forms.ToolStripButton
        Me.btnPaste = New System.Windows.Forms.ToolStripButton
        Me.btnDelete = New System.Windows.Forms.ToolStripButton
        Me.btnSelectAll = New System.Windows.Forms.ToolStripButton
        Me.tlsSep1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnFind = New System.Windows.Forms.ToolStripButton
        Me.tabIPSpy.SuspendLayout()
        Me.tabClient.SuspendLayout()
        Me.boxClientConfig.SuspendLayout()
        Me.boxClientOut.SuspendLayout()
        Me.boxClientIn.SuspendLayout()
        Me.tabServer.SuspendLayout()
        Me.boxServerConfig.SuspendLayout()
        Me.boxServerOut.SuspendLayout()
        Me.boxServerIn.SuspendLayout()
        Me.ssIPSpy.SuspendLayout()
        Me.pnlCmd.SuspendLayout()
        Me.toolEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabIPSpy
        '
        Me.tabIPSpy.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabIPSpy.Controls.Add(Me.tabClient)
        Me.tabIPSpy.Controls.Add(Me.tabServer)
        Me.tabIPSpy.ImageList = Me.imgList
        Me.tabIPSpy.Location = New System.Drawing.Point(12, 12)
        Me.tabIPSpy.Name = "tabIPSpy"
        Me.tabIPSpy.SelectedIndex = 0
        Me.tabIPSpy.Size = New System.Drawing.Size(439, 432)
        Me.tabIPSpy.TabIndex = 0
        '
        'tabClient
        '
        Me.tabClient.Controls.Add(Me.boxClientConfig)
        Me.tabClient.Controls.Add(Me.boxClientOut)
        Me.tabClient.Controls.Add(Me.boxClientIn)
        Me.tabClient.ImageIndex = 0
        Me.tabClient.Location = New System.Drawing.Point(4, 23)
        Me.tabClient.Name = "tabClient"
        Me.tabClient.Padding = New System.Windows.Forms.Padding(3)
        Me.tabClient.Size = New System.Drawing.Size(431, 405)
        Me.tabClient.TabIndex = 0
        Me.tabClient.Text = "Client"
        Me.tabClient.UseVisualStyleBackColor = True
        '
        'boxClientConfig
        '
        Me.boxClientConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxClientConfig.Controls.Add(Me.btnClientCmd)
        Me.boxClientConfig.Controls.Add(Me.txtClientPort)
        Me.boxClientConfig.Controls.Add(Me.lblClientPort)
        Me.boxClientConfig.Controls.Add(Me.txtClientHost)
        Me.boxClientConfig.Controls.Add(Me.lblClientHost)
        Me.boxClientConfig.Location = New System.Drawing.Point(6, 10)
        Me.boxClientConfig.Name = "boxClientConfig"
        Me.boxClientConfig.Size = New System.Drawing.Size(413, 65)
        Me.boxClientConfig.TabIndex = 3
        Me.boxClientConfig.TabStop = False
        Me.boxClientConfig.Text = "Spy as a Client"
        '
        'btnClientCmd
        '
        Me.btnClientCmd.Location = New System.Drawing.Point(323, 24)
        Me.btnClientCmd.Name = "btnClientCmd"
        Me.btnClientCmd.Size = New System.Drawing.Size(78, 23)
        Me.btnClientCmd.TabIndex = 4
        Me.btnClientCmd.Text = "&Connect"
        Me.btnClientCmd.UseVisualStyleBackColor = True
        '
        'txtClientPort
        '
        Me.txtClientPort.Location = New System.Drawing.Point(249, 24)
        Me.txtClientPort.MaxLength = 10
        Me.txtClientPort.Name = "txtClientPort"
        Me.txtClientPort.Size = New System.Drawing.Size(63, 21)
        Me.txtClientPort.TabIndex = 3
        '
        'lblClientPort
        '
        Me.lblClientPort.AutoSize = True
        Me.lblClientPort.Location = New System.Drawing.Point(210, 27)
        Me.lblClientPort.Name = "lblClientPort"
        Me.lblClientPort.Size = New System.Drawing.Size(31, 13)
        Me.lblClientPort.TabIndex = 2
        Me.lblClientPort.Text = "&Port:"
        '
        'txtClientHost
        '
        Me.txtClientHost.Location = New System.Drawing.Point(52, 24)
        Me.txtClientHost.MaxLength = 256
        Me.txtClientHost.Name = "txtClientHost"
        Me.txtClientHost.Size = New System.Drawing.Size(150, 21)
        Me.txtClientHost.TabIndex = 1
        '
        'lblClientHost
        '
        Me.lblClientHost.AutoSize = True
        Me.lblClientHost.Location = New System.Drawing.Point(13, 27)
        Me.lblClientHost.Name = "lblClientHost"
        Me.lblClientHost.Size = New System.Drawing.Size(33, 13)
        Me.lblClientHost.TabIndex = 0
        Me.lblClientHost.Text = "&Host:"
        '
        'boxClientOut
        '
        Me.boxClientOut.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxClientOut.Controls.Add(Me.btnClientSaveFile)
        Me.boxClientOut.Controls.Add(Me.btnClientLoadFile)
        Me.boxClientOut.Controls.Add(Me.btnClientSendData)
        Me.boxClientOut.Controls.Add(Me.hexClientOut)
        Me.boxClientOut.Location = New System.Drawing.Point(6, 81)
        Me.boxClientOut.Name = "boxClientOut"
        Me.boxClientOut.Size = New System.Drawing.Size(413, 154)
        Me.boxClientOut.TabIndex = 4
        Me.boxClientOut.TabStop = False
        Me.boxClientOut.Text = "&Outgoing Data"
        '
        'btnClientSaveFile
        '
        Me.btnClientSaveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClientSaveFile.Location = New System.Drawing.Point(97, 122)
        Me.btnClientSaveFile.Name = "btnClientSaveFile"
        Me.btnClientSaveFile.Size = New System.Drawing.Size(78, 23)
        Me.btnClientSaveFile.TabIndex = 2
        Me.btnClientSaveFile.Text = "S&ave File..."
        Me.btnClientSaveFile.UseVisualStyleBackColor = True
        '
        'btnClientLoadFile
        '
        Me.btnClientLoadFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClientLoadFile.Location = New System.Drawing.Point(13, 122)
        Me.btnClientLoadFile.Name = "btnClientLoadFile"
        Me.btnClientLoadFile.Size = New System.Drawing.Size(78, 23)
        Me.btnClientLoadFile.TabIndex = 1
        Me.btnClientLoadFile.Text = "&Load File..."
        Me.btnClientLoadFile.UseVisualStyleBackColor = True
        '
        'btnClientSendData
        '
        Me.btnClientSendData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClientSendData.Location = New System.Drawing.Point(323, 122)
        Me.btnClientSendData.Name = "btnClientSendData"
        Me.btnClientSendData.Size = New System.Drawing.Size(78, 23)
        Me.btnClientSendData.TabIndex = 3
        Me.btnClientSendData.Text = "&Send Data"
        Me.btnClientSendData.UseVisualStyleBackColor = True
        '
        'hexClientOut
        '
        Me.hexClientOut.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hexClientOut.BytesPerLine = 8
        Me.hexClientOut.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hexClientOut.HexCasing = Be.Windows.Forms.HexCasing.Lower
        Me.hexClientOut.LineInfoForeColor = System.Drawing.Color.Empty
        Me.hexClientOut.LineInfoVisible = True
        Me.hexClientOut.Location = New System.Drawing.Point(13, 20)
        Me.hexClientOut.Name = "hexClientOut"
        Me.hexClientOut.ShadowSelectionColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.hexClientOut.Size = New System.Drawing.Size(388, 99)
        Me.hexClientOut.StringViewVisible = True
        Me.hexClientOut.TabIndex = 0
        Me.hexClientOut.UseFixedBytesPerLine = True
        Me.hexClientOut.VScrollBarVisible = True
        '
        'boxClientIn
        '
        Me.boxClientIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxClientIn.Controls.Add(Me.hexClientIn)
        Me.boxClientIn.Location = New System.Drawing.Point(6, 242)
        Me.boxClientIn.Name = "boxClientIn"
        Me.boxClientIn.Size = New System.Drawing.Size(413, 155)
        Me.boxClientIn.TabIndex = 5
        Me.boxClientIn.TabStop = False
        Me.boxClientIn.Text = "&Incoming Data"
        '
        'hexClientIn
        '
        Me.hexClientIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hexClientIn.BytesPerLine = 8
        Me.hexClientIn.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hexClientIn.HexCasing = Be.Windows.Forms.HexCasing.Lower
        Me.hexClientIn.LineInfoForeColor = System.Drawing.Color.Empty
        Me.hexClientIn.LineInfoVisible = True
        Me.hexClientIn.Location = New System.Drawing.Point(13, 20)
        Me.hexClientIn.Name = "hexClientIn"
        Me.hexClientIn.ReadOnly = True
        Me.hexClientIn.ShadowSelectionColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.hexClientIn.Size = New System.Drawing.Size(388, 121)
        Me.hexClientIn.StringViewVisible = True
        Me.hexClientIn.TabIndex = 0
        Me.hexClientIn.UseFixedBytesPerLine = True
        Me.hexClientIn.VScrollBarVisible = True
        '
        'tabServer
        '
        Me.tabServer.Controls.Add(Me.boxServerConfig)
        Me.tabServer.Controls.Add(Me.boxServerOut)
        Me.tabServer.Controls.Add(Me.boxServerIn)
        Me.tabServer.ImageIndex = 1
        Me.tabServer.Location = New System.Drawing.Point(4, 23)
        Me.tabServer.Name = "tabServer"
        Me.tabServer.Padding = New System.Windows.Forms.Padding(3)
        Me.tabServer.Size = New System.Drawing.Size(431, 405)
        Me.tabServer.TabIndex = 1
        Me.tabServer.Text = "Server"
        Me.tabServer.UseVisualStyleBackColor = True
        '
        'boxServerConfig
        '
        Me.boxServerConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxServerConfig.Controls.Add(Me.btnServerCmd)
        Me.boxServerConfig.Controls.Add(Me.txtServerPort)
        Me.boxServerConfig.Controls.Add(Me.lblServerPort)
        Me.boxServerConfig.Controls.Add(Me.txtServerHost)
        Me.boxServerConfig.Controls.Add(Me.lblServerHost)
        Me.boxServerConfig.Location = New System.Drawing.Point(6, 10)
        Me.boxServerConfig.Name = "boxServerConfig"
        Me.boxServerConfig.Size = New System.Drawing.Size(413, 65)
        Me.boxServerConfig.TabIndex = 6
        Me.boxServerConfig.TabStop = False
        Me.boxServerConfig.Text = "Spy as a Server"
        '
        'btnServerCmd
        '
        Me.btnServerCmd.Location = New System.Drawing.Point(323, 24)
        Me.btnServerCmd.Name = "btnServerCmd"
        Me.btnServerCmd.Size = New System.Drawing.Size(78, 23)
        Me.btnServerCmd.TabIndex = 4
        Me.btnServerCmd.Text = "&Listen"
        Me.btnServerCmd.UseVisualStyleBackColor = True
        '
        'txtServerPort
        '
        Me.txtServerPort.Location = New System.Drawing.Point(249, 24)
        Me.txtServerPort.MaxLength = 10
        Me.txtServerPort.Name = "txtServerPort"
        Me.txtServerPort.Size = New System.Drawing.Size(63, 21)
        Me.txtServerPort.TabIndex = 3
        '
        'lblServerPort
        '
        Me.lblServerPort.AutoSize = True
        Me.lblServerPort.Location = New System.Drawing.Point(210, 27)
        Me.lblServerPort.Name = "lblServerPort"
        Me.lblServerPort.Size = New System.Drawing.Size(31, 13)
        Me.lblServerPort.TabIndex = 2
        Me.lblServerPort.Text = "&Port:"
        '
        'txtServerHost
        '
        Me.txtServerHost.Location = New System.Drawing.Point(52, 24)
        Me.txtServerHost.MaxLength = 256
        Me.txtServerHost.Name = "txtServerHost"
        Me.txtServerHost.Size = New System.Drawing.Size(150, 21)
        Me.txtServerHost.TabIndex = 1
        Me.txtServerHost.Text = "0.0.0.0"
        '
        'lblServerHost
        '
        Me.lblServerHost.AutoSize = True
        Me.lblServerHost.Location = New System.Drawing.Point(13, 27)
        Me.lblServerHost.Name = "lblServerHost"
        Me.lblServerHost.Size = New System.Drawing.Size(33, 13)
        Me.lblServerHost.TabIndex = 0
        Me.lblServerHost.Text = "&Host:"
        '
        'boxServerOut
        '
        Me.boxServerOut.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxServerOut.Controls.Add(Me.btnServerSaveFile)
        Me.boxServerOut.Controls.Add(Me.btnServerLoadFile)
        Me.boxServerOut.Controls.Add(Me.btnServerSendData)
        Me.boxServerOut.Controls.Add(Me.hexServerOut)
        Me.boxServerOut.Location = New System.Drawing.Point(6, 242)
        Me.boxServerOut.Name = "boxServerOut"
        Me.boxServerOut.Size = New System.Drawing.Size(413, 155)
        Me.boxServerOut.TabIndex = 8
        Me.boxServerOut.TabStop = False
        Me.boxServerOut.Text = "&Outgoing Data"
        '
        'btnServerSaveFile
        '
        Me.btnServerSaveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnServerSaveFile.Location = New System.Drawing.Point(97, 125)
        Me.btnServerSaveFile.Name = "btnServerSaveFile"
        Me.btnServerSaveFile.Size = New System.Drawing.Size(78, 23)
        Me.btnServerSaveFile.TabIndex = 2
        Me.btnServerSaveFile.Text = "S&ave File..."
        Me.btnServerSaveFile.UseVisualStyleBackColor = True
        '
        'btnServerLoadFile
        '
        Me.btnServerLoadFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnServerLoadFile.Location = New System.Drawing.Point(13, 125)
        Me.btnServerLoadFile.Name = "btnServerLoadFile"
        Me.btnServerLoadFile.Size = New System.Drawing.Size(78, 23)
        Me.btnServerLoadFile.TabIndex = 1
        Me.btnServerLoadFile.Text = "&Load File..."
        Me.btnServerLoadFile.UseVisualStyleBackColor = True
        '
        'btnServerSendData
        '
        Me.btnServerSendData.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnServerSendData.Location = New System.Drawing.Point(323, 125)
        Me.btnServerSendData.Name = "btnServerSendData"
        Me.btnServerSendData.Size = New System.Drawing.Size(78, 23)
        Me.btnServerSendData.TabIndex = 3
        Me.btnServerSendData.Text = "&Send Data"
        Me.btnServerSendData.UseVisualStyleBackColor = True
        '
        'hexServerOut
        '
        Me.hexServerOut.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hexServerOut.BytesPerLine = 8
        Me.hexServerOut.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hexServerOut.HexCasing = Be.Windows.Forms.HexCasing.Lower
        Me.hexServerOut.LineInfoForeColor = System.Drawing.Color.Empty
        Me.hexServerOut.LineInfoVisible = True
        Me.hexServerOut.Location = New System.Drawing.Point(13, 20)
        Me.hexServerOut.Name = "hexServerOut"
        Me.hexServerOut.ShadowSelectionColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.hexServerOut.Size = New System.Drawing.Size(388, 99)
        Me.hexServerOut.StringViewVisible = True
        Me.hexServerOut.TabIndex = 0
        Me.hexServerOut.UseFixedBytesPerLine = True
        Me.hexServerOut.VScrollBarVisible = True
        '
        'boxServerIn
        '
        Me.boxServerIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.boxServerIn.Controls.Add(Me.hexServerIn)
        Me.boxServerIn.Location = New System.Drawing.Point(6, 81)
        Me.boxServerIn.Name = "boxServerIn"
        Me.boxServerIn.Size = New System.Drawing.Size(413, 154)
        Me.boxServerIn.TabIndex = 7
        Me.boxServerIn.TabStop = False
        Me.boxServerIn.Text = "&Incoming Data"
        '
        'hexServerIn
        '
        Me.hexServerIn.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hexServerIn.BytesPerLine = 8
        Me.hexServerIn.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hexServerIn.HexCasing = Be.Windows.Forms.HexCasing.Lower
        Me.hexServerIn.LineInfoForeColor = System.Drawing.Color.Empty
        Me.hexServerIn.LineInfoVisible = True
        Me.hexServerIn.Location = New System.Drawing.Point(13, 20)
        Me.hexServerIn.Name = "hexServerIn"
        Me.hexServerIn.ReadOnly = True
        Me.hexServerIn.ShadowSelectionColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(60, Byte), Integer), CType(CType(188, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.hexServerIn.Size = New System.Drawing.Size(388, 120)
        Me.hexServerIn.StringViewVisible = True
        Me.hexServerIn.TabIndex = 0
        Me.hexServerIn.UseFixedBytesPerLine = True
        Me.hexServerIn.VScrollBarVisible = True
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "imgClient")
        Me.imgList.Images.SetKeyName(1, "imgServer")
        '
        'ssIPSpy
        '
        Me.ssIPSpy.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblClient, Me.lblServer})
        Me.ssIPSpy.Location = New System.Drawing.Point(0, 454)
        Me.ssIPSpy.Name = "ssIPSpy"
        Me.ssIPSpy.Size = New System.Drawing.Size(461, 22)
        Me.ssIPSpy.TabIndex = 4
        '
        'lblClient
        '
        Me.lblClient.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.lblClient.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedInner
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(223, 17)
        Me.lblClient.Spring = True
        Me.lblClient.Text = "Client: Ready"
        Me.lblClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblServer
        '
        Me.lblServer.Name = "lblServer"
        Me.lblServer.Size = New System.Drawing.Size(223, 17)
        Me.lblServer.Spring = True
        Me.lblServer.Text = "Server: Ready"
        Me.lblServer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'radTCPIP
        '
        Me.radTCPIP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radTCPIP.AutoSize = True
        Me.radTCPIP.Checked = True
        Me.radTCPIP.Location = New System.Drawing.Point(326, 9)
        Me.radTCPIP.Name = "radTCPIP"
        Me.radTCPIP.Size = New System.Drawing.Size(58, 17)
        Me.radTCPIP.TabIndex = 1
        Me.radTCPIP.TabStop = True
        Me.radTCPIP.Text = "&TCP/IP"
        Me.radTCPIP.UseVisualStyleBackColor = True
        '
        'radUDP
        '
        Me.radUDP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.radUDP.AutoSize = True
        Me.radUDP.Location = New System.Drawing.Point(392, 9)
        Me.radUDP.Name = "radUDP"
        Me.radUDP.Size = New System.Drawing.Size(59, 17)
        Me.radUDP.TabIndex = 2
        Me.radUDP.Text = "&UDP/IP"
        Me.radUDP.UseVisualStyleBackColor = True
        '
        'timerUpdate
        '
        Me.timerUpdate.Enabled = True
        Me.timerUpdate.Interval = 1000
        '
        'fileOpen
        '
        Me.fileOpen.AddExtension = False
        Me.fileOpen.Filter = "All Files (*.*)|*.*"
        Me.fileOpen.Title = "Load binary file"
        '
        'fileSave
        '
        Me.fileSave.AddExtension = False
        Me.fileSave.Filter = "All Files (*.*)|*.*"
        Me.fileSave.Title = "Save binary file"
        '
        'pnlCmd
        '
        Me.pnlCmd.Controls.Add(Me.toolEdit)
        Me.pnlCmd.Location = New System.Drawing.Point(0, 0)
        Me.pnlCmd.Name = "pnlCmd"
        Me.pnlCmd.Size = New System.Drawing.Size(147, 26)
        Me.pnlCmd.TabIndex = 5
        Me.pnlCmd.Visible = False
        '
        'toolEdit
        '
        Me.toolEdit.Dock = System.Windows.Forms.DockStyle.None
        Me.toolEdit.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCut, Me.btnCopy, Me.btnPaste, Me.btnDelete, Me.btnSelectAll, Me.tlsSep1, Me.btnFind})
        Me.toolEdit.Location = New System.Drawing.Point(0, 2)
        Me.toolEdit.Name = "toolEdit"
        Me.toolEdit.Size = New System.Drawing.Size(147, 25)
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
        'frmIPSpy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 476)
        Me.Controls.Add(Me.pnlCmd)
        Me.Controls.Add(Me.radUDP)
        Me.Controls.Add(Me.radTCPIP)
        Me.Controls.Add(Me.ssIPSpy)
        Me.Controls.Add(Me.tabIPSpy)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(469, 511)
        Me.Name = "frmIPSpy"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: IP Spy"
        Me.tabIPSpy.ResumeLayout(False)
        Me.tabClient.ResumeLayout(False)
        Me.boxClientConfig.ResumeLayout(False)
        Me.boxClientConfig.PerformLayout()
        Me.boxClientOut.ResumeLayout(False)
        Me.boxClientIn.ResumeLayout(False)
        Me.tabServer.ResumeLayout(False)
        Me.boxServerConfig.ResumeLayout(False)
        Me.boxServerConfig.PerformLayout()
        Me.boxServerOut.ResumeLayout(False)
        Me.boxServerIn.ResumeLayout(False)
        Me.ssIPSpy.ResumeLayout(False)
        Me.ssIPSpy.PerformLayout()
        Me.pnlCmd.ResumeLayout(False)
        Me.pnlCmd.PerformLayout()
        Me.toolEdit.ResumeLayout(False)
        Me.toolEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabIPSpy As System.Windows.Forms.TabControl
    Friend WithEvents tabClient As System.Windows.Forms.TabPage
    Friend WithEvents boxClientOut As System.Windows.Forms.GroupBox
    Friend WithEvents hexClientOut As Be.Windows.Forms.HexBox
    Friend WithEvents boxClientIn As System.Windows.Forms.GroupBox
    Friend WithEvents hexClientIn As Be.Windows.Forms.HexBox
    Friend WithEvents tabServer As System.Windows.Forms.TabPage
    Friend WithEvents boxServerOut As System.Windows.Forms.GroupBox
    Friend WithEvents hexServerOut As Be.Windows.Forms.HexBox
    Friend WithEvents boxServerIn As System.Windows.Forms.GroupBox
    Friend WithEvents hexServerIn As Be.Windows.Forms.HexBox
    Friend WithEvents ssIPSpy As System.Windows.Forms.StatusStrip
    Friend WithEvents lblClient As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblServer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents boxClientConfig As System.Windows.Forms.GroupBox
    Friend WithEvents btnClientCmd As System.Windows.Forms.Button
    Friend WithEvents txtClientPort As System.Windows.Forms.TextBox
    Friend WithEvents lblClientPort As System.Windows.Forms.Label
    Friend WithEvents txtClientHost As System.Windows.Forms.TextBox
    Friend WithEvents lblClientHost As System.Windows.Forms.Label
    Friend WithEvents radTCPIP As System.Windows.Forms.RadioButton
    Friend WithEvents radUDP As System.Windows.Forms.RadioButton
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents boxServerConfig As System.Windows.Forms.GroupBox
    Friend WithEvents btnServerCmd As System.Windows.Forms.Button
    Friend WithEvents txtServerPort As System.Windows.Forms.TextBox
    Friend WithEvents lblServerPort As System.Windows.Forms.Label
    Friend WithEvents txtServerHost As System.Windows.Forms.TextBox
    Friend WithEvents lblServerHost As System.Windows.Forms.Label
    Friend WithEvents btnClientSendData As System.Windows.Forms.Button
    Friend WithEvents btnClientLoadFile As System.Windows.Forms.Button
    Friend WithEvents btnServerLoadFile As System.Windows.Forms.Button
    Friend WithEvents btnServerSendData As System.Windows.Forms.Button
    Friend WithEvents timerUpdate As System.Windows.Forms.Timer
    Friend WithEvents btnClientSaveFile As System.Windows.Forms.Button
    Friend WithEvents btnServerSaveFile As System.Windows.Forms.Button
    Friend WithEvents fileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents fileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents pnlCmd As System.Windows.Forms.Panel
    Friend WithEvents toolEdit As System.Windows.Forms.ToolStrip
    Friend WithEvents btnDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tlsSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCut As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnSelectAll As System.Windows.Forms.ToolStripButton

End Class
