<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanStatus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScanStatus))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.picIn = New System.Windows.Forms.PictureBox
        Me.lblPath = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pBar = New System.Windows.Forms.ProgressBar
        Me.pbar2 = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(296, 105)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 23)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        '
        'picIn
        '
        Me.picIn.Location = New System.Drawing.Point(8, 8)
        Me.picIn.Name = "picIn"
        Me.picIn.Size = New System.Drawing.Size(45, 45)
        Me.picIn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picIn.TabIndex = 1
        Me.picIn.TabStop = False
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(8, 8)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(352, 96)
        Me.lblPath.TabIndex = 2
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 10
        '
        'pBar
        '
        Me.pBar.Location = New System.Drawing.Point(16, 109)
        Me.pBar.Name = "pBar"
        Me.pBar.Size = New System.Drawing.Size(128, 16)
        Me.pBar.TabIndex = 3
        Me.pBar.Visible = False
        '
        'pbar2
        '
        Me.pbar2.Location = New System.Drawing.Point(152, 109)
        Me.pbar2.Name = "pbar2"
        Me.pbar2.Size = New System.Drawing.Size(128, 16)
        Me.pbar2.TabIndex = 4
        Me.pbar2.Visible = False
        '
        'frmScanStatus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 135)
        Me.Controls.Add(Me.pbar2)
        Me.Controls.Add(Me.pBar)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.picIn)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmScanStatus"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "0 files analyzed"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents picIn As System.Windows.Forms.PictureBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents pbar2 As System.Windows.Forms.ProgressBar
End Class
