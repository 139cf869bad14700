<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmScanNewPath
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


#Region "Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmScanNewPath))
        Me.btnStart = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblPath = New System.Windows.Forms.Label
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.chkSubfolder = New System.Windows.Forms.CheckBox
        Me.txtFileTypes = New System.Windows.Forms.TextBox
        Me.lblExample = New System.Windows.Forms.Label
        Me.lblFileTypes = New System.Windows.Forms.Label
        Me.lblFileSize = New System.Windows.Forms.Label
        Me.txtBytesMin = New System.Windows.Forms.TextBox
        Me.lblThru = New System.Windows.Forms.Label
        Me.txtBytesMax = New System.Windows.Forms.TextBox
        Me.chkFilename = New System.Windows.Forms.CheckBox
        Me.chkFiledate = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'btnStart
        '
        Me.btnStart.Location = New System.Drawing.Point(216, 280)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(80, 23)
        Me.btnStart.TabIndex = 8
        Me.btnStart.Text = "Start Scan"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(304, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Close"
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(8, 16)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(68, 16)
        Me.lblPath.TabIndex = 11
        Me.lblPath.Text = "Search path:"
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(80, 16)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(264, 20)
        Me.txtPath.TabIndex = 0
        Me.txtPath.Text = "C:\"
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(344, 16)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(22, 20)
        Me.btnBrowse.TabIndex = 1
        Me.btnBrowse.TabStop = False
        Me.btnBrowse.Text = "..."
        '
        'chkSubfolder
        '
        Me.chkSubfolder.Checked = True
        Me.chkSubfolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubfolder.Location = New System.Drawing.Point(80, 40)
        Me.chkSubfolder.Name = "chkSubfolder"
        Me.chkSubfolder.Size = New System.Drawing.Size(120, 24)
        Me.chkSubfolder.TabIndex = 2
        Me.chkSubfolder.Text = "Search subfolders"
        '
        'txtFileTypes
        '
        Me.txtFileTypes.Location = New System.Drawing.Point(80, 86)
        Me.txtFileTypes.Name = "txtFileTypes"
        Me.txtFileTypes.Size = New System.Drawing.Size(264, 20)
        Me.txtFileTypes.TabIndex = 3
        Me.txtFileTypes.Text = "*.doc, *.xls, *.txt"
        '
        'lblExample
        '
        Me.lblExample.AutoSize = True
        Me.lblExample.Location = New System.Drawing.Point(80, 113)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Size = New System.Drawing.Size(238, 16)
        Me.lblExample.TabIndex = 16
        Me.lblExample.Text = "ex: *.doc, *.xls, *.txt      (leave blank for all files)"
        '
        'lblFileTypes
        '
        Me.lblFileTypes.AutoSize = True
        Me.lblFileTypes.Location = New System.Drawing.Point(8, 88)
        Me.lblFileTypes.Name = "lblFileTypes"
        Me.lblFileTypes.Size = New System.Drawing.Size(56, 16)
        Me.lblFileTypes.TabIndex = 14
        Me.lblFileTypes.Text = "File types:"
        '
        'lblFileSize
        '
        Me.lblFileSize.AutoSize = True
        Me.lblFileSize.Location = New System.Drawing.Point(8, 160)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(67, 16)
        Me.lblFileSize.TabIndex = 17
        Me.lblFileSize.Text = "Size (bytes):"
        '
        'txtBytesMin
        '
        Me.txtBytesMin.Location = New System.Drawing.Point(80, 158)
        Me.txtBytesMin.Name = "txtBytesMin"
        Me.txtBytesMin.Size = New System.Drawing.Size(72, 20)
        Me.txtBytesMin.TabIndex = 4
        Me.txtBytesMin.Text = "0"
        '
        'lblThru
        '
        Me.lblThru.AutoSize = True
        Me.lblThru.Location = New System.Drawing.Point(160, 160)
        Me.lblThru.Name = "lblThru"
        Me.lblThru.Size = New System.Drawing.Size(24, 16)
        Me.lblThru.TabIndex = 18
        Me.lblThru.Text = "thru"
        '
        'txtBytesMax
        '
        Me.txtBytesMax.Location = New System.Drawing.Point(192, 158)
        Me.txtBytesMax.Name = "txtBytesMax"
        Me.txtBytesMax.Size = New System.Drawing.Size(96, 20)
        Me.txtBytesMax.TabIndex = 5
        Me.txtBytesMax.Text = "999999999999"
        '
        'chkFilename
        '
        Me.chkFilename.Location = New System.Drawing.Point(80, 200)
        Me.chkFilename.Name = "chkFilename"
        Me.chkFilename.Size = New System.Drawing.Size(160, 24)
        Me.chkFilename.TabIndex = 6
        Me.chkFilename.Text = "File names must match"
        '
        'chkFiledate
        '
        Me.chkFiledate.Location = New System.Drawing.Point(80, 224)
        Me.chkFiledate.Name = "chkFiledate"
        Me.chkFiledate.Size = New System.Drawing.Size(160, 24)
        Me.chkFiledate.TabIndex = 7
        Me.chkFiledate.Text = "File dates must match"
        '
        'frmScanNewPath
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(376, 327)
        Me.Controls.Add(Me.chkFiledate)
        Me.Controls.Add(Me.chkFilename)
        Me.Controls.Add(Me.txtBytesMax)
        Me.Controls.Add(Me.lblThru)
        Me.Controls.Add(Me.txtBytesMin)
        Me.Controls.Add(Me.lblFileSize)
        Me.Controls.Add(Me.lblExample)
        Me.Controls.Add(Me.txtFileTypes)
        Me.Controls.Add(Me.lblFileTypes)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.chkSubfolder)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScanNewPath"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scan New Path"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents txtBytesMin As System.Windows.Forms.TextBox
    Friend WithEvents chkFiledate As System.Windows.Forms.CheckBox
    Friend WithEvents chkSubfolder As System.Windows.Forms.CheckBox
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents lblFileTypes As System.Windows.Forms.Label
    Friend WithEvents lblExample As System.Windows.Forms.Label
    Friend WithEvents txtFileTypes As System.Windows.Forms.TextBox
    Friend WithEvents lblThru As System.Windows.Forms.Label
    Friend WithEvents txtBytesMax As System.Windows.Forms.TextBox
    Friend WithEvents chkFilename As System.Windows.Forms.CheckBox
End Class
