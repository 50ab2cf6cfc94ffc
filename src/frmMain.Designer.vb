<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuTraceRoute = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPacketSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIPSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNetSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWindowSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcessSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuWMISpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDOMSpy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWindowSpy, Me.mnuProcessSpy, Me.mnuNetSpy, Me.mnuPacketSpy, Me.mnuIPSpy, Me.mnuTraceRoute, Me.mnuDOMSpy, Me.mnuWMISpy})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(760, 24)
        Me.mnuMain.TabIndex = 0
        '
        'mnuTraceRoute
        '
        Me.mnuTraceRoute.Name = "mnuTraceRoute"
        Me.mnuTraceRoute.Text = "&Trace Route"
        '
        'mnuPacketSpy
        '
        Me.mnuPacketSpy.Name = "mnuPacketSpy"
        Me.mnuPacketSpy.Text = "&Packet Spy"
        '
        'mnuIPSpy
        '
        Me.mnuIPSpy.Name = "mnuIPSpy"
        Me.mnuIPSpy.Text = "&IP Spy"
        '
        'mnuNetSpy
        '
        Me.mnuNetSpy.Name = "mnuNetSpy"
        Me.mnuNetSpy.Text = "&Net Spy"
        '
        'mnuWindowSpy
        '
        Me.mnuWindowSpy.Name = "mnuWindowSpy"
        Me.mnuWindowSpy.Text = "&Window Spy"
        '
        'mnuProcessSpy
        '
        Me.mnuProcessSpy.Name = "mnuProcessSpy"
        Me.mnuProcessSpy.Text = "&Process Spy"
        '
        'mnuWMISpy
        '
        Me.mnuWMISpy.Name = "mnuWMISpy"
        Me.mnuWMISpy.Text = "W&MI Spy"
        '
        'mnuDOMSpy
        '
        Me.mnuDOMSpy.Name = "mnuDOMSpy"
        Me.mnuDOMSpy.Text = "&DOM Spy"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 60)
        Me.Controls.Add(Me.mnuMain)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "frmMain"
        Me.Text = "javaSpy"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuTraceRoute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPacketSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIPSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNetSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWindowSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProcessSpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWMISpy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDOMSpy As System.Windows.Forms.ToolStripMenuItem
End Class
