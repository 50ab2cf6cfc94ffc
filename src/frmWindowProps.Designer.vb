<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWindowProps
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
        Me.lvProps = New System.Windows.Forms.ListView()
        Me.colProperty = New System.Windows.Forms.ColumnHeader()
        Me.colValue = New System.Windows.Forms.ColumnHeader()
        Me.lblProcessId = New System.Windows.Forms.Label()
        Me.linkProcessId = New System.Windows.Forms.LinkLabel()
        Me.lblThreadId = New System.Windows.Forms.Label()
        Me.linkThreadId = New System.Windows.Forms.LinkLabel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lvProps
        '
        Me.lvProps.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProperty, Me.colValue})
        Me.lvProps.FullRowSelect = True
        Me.lvProps.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvProps.Location = New System.Drawing.Point(8, 8)
        Me.lvProps.Name = "lvProps"
        Me.lvProps.Size = New System.Drawing.Size(340, 160)
        Me.lvProps.TabIndex = 0
        Me.lvProps.UseCompatibleStateImageBehavior = False
        Me.lvProps.View = System.Windows.Forms.View.Details
        '
        'colProperty
        '
        Me.colProperty.Text = "Property"
        Me.colProperty.Width = 90
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 230
        '
        'lblProcessId
        '
        Me.lblProcessId.AutoSize = True
        Me.lblProcessId.Location = New System.Drawing.Point(8, 180)
        Me.lblProcessId.Name = "lblProcessId"
        Me.lblProcessId.Text = "Process Id:"
        '
        'linkProcessId
        '
        Me.linkProcessId.AutoSize = True
        Me.linkProcessId.Location = New System.Drawing.Point(90, 180)
        Me.linkProcessId.Name = "linkProcessId"
        Me.linkProcessId.TabIndex = 1
        Me.linkProcessId.TabStop = True
        '
        'lblThreadId
        '
        Me.lblThreadId.AutoSize = True
        Me.lblThreadId.Location = New System.Drawing.Point(8, 200)
        Me.lblThreadId.Name = "lblThreadId"
        Me.lblThreadId.Text = "Thread Id:"
        '
        'linkThreadId
        '
        Me.linkThreadId.AutoSize = True
        Me.linkThreadId.Location = New System.Drawing.Point(90, 200)
        Me.linkThreadId.Name = "linkThreadId"
        Me.linkThreadId.TabIndex = 2
        Me.linkThreadId.TabStop = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(273, 195)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'frmWindowProps
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(356, 226)
        Me.Controls.Add(Me.lvProps)
        Me.Controls.Add(Me.lblProcessId)
        Me.Controls.Add(Me.linkProcessId)
        Me.Controls.Add(Me.lblThreadId)
        Me.Controls.Add(Me.linkThreadId)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWindowProps"
        Me.ShowInTaskbar = False
        Me.Text = "javaSpy :: Window :: "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lvProps As System.Windows.Forms.ListView
    Friend WithEvents colProperty As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblProcessId As System.Windows.Forms.Label
    Friend WithEvents linkProcessId As System.Windows.Forms.LinkLabel
    Friend WithEvents lblThreadId As System.Windows.Forms.Label
    Friend WithEvents linkThreadId As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
