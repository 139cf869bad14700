Partial Public Class frmDups
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDups))
        Me.listViewSet = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.menuPopup = New System.Windows.Forms.ContextMenu
        Me.mnuPopupOpen = New System.Windows.Forms.MenuItem
        Me.mnuPopupDelete = New System.Windows.Forms.MenuItem
        Me.mnuPopupMove = New System.Windows.Forms.MenuItem
        Me.mnuPopupIgnore = New System.Windows.Forms.MenuItem
        Me.imageListSetLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.imageListSetSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.lblDupHeading = New System.Windows.Forms.Label
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnMove = New System.Windows.Forms.Button
        Me.lblInfo = New System.Windows.Forms.Label
        Me.btnIgnore = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.picMain = New System.Windows.Forms.PictureBox
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.cboView = New System.Windows.Forms.ComboBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.lblScroll = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.menuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuScanNewPath = New System.Windows.Forms.MenuItem
        Me.mnuIgnorePaths = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuViewList = New System.Windows.Forms.MenuItem
        Me.mnuViewDetails = New System.Windows.Forms.MenuItem
        Me.mnuViewSmallIcons = New System.Windows.Forms.MenuItem
        Me.mnuViewLargeIcons = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCopyUnique = New System.Windows.Forms.MenuItem
        Me.mnuErrorLog = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'listViewSet
        '
        Me.listViewSet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader4, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.listViewSet.ContextMenu = Me.menuPopup
        Me.listViewSet.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listViewSet.LargeImageList = Me.imageListSetLarge
        Me.listViewSet.Location = New System.Drawing.Point(8, 8)
        Me.listViewSet.Name = "listViewSet"
        Me.listViewSet.Size = New System.Drawing.Size(624, 363)
        Me.listViewSet.SmallImageList = Me.imageListSetSmall
        Me.listViewSet.TabIndex = 0
        Me.listViewSet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Filename"
        Me.ColumnHeader1.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Path"
        Me.ColumnHeader4.Width = 300
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Size"
        Me.ColumnHeader2.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Date"
        Me.ColumnHeader3.Width = 80
        '
        'menuPopup
        '
        Me.menuPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPopupOpen, Me.mnuPopupDelete, Me.mnuPopupMove, Me.mnuPopupIgnore})
        '
        'mnuPopupOpen
        '
        Me.mnuPopupOpen.Index = 0
        Me.mnuPopupOpen.Text = "&Open Image.."
        '
        'mnuPopupDelete
        '
        Me.mnuPopupDelete.Index = 1
        Me.mnuPopupDelete.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnuPopupDelete.Text = "&Delete Image"
        '
        'mnuPopupMove
        '
        Me.mnuPopupMove.Index = 2
        Me.mnuPopupMove.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        Me.mnuPopupMove.Text = "&Move Image"
        '
        'mnuPopupIgnore
        '
        Me.mnuPopupIgnore.Index = 3
        Me.mnuPopupIgnore.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.mnuPopupIgnore.Text = "&Ignore Image"
        '
        'imageListSetLarge
        '
        Me.imageListSetLarge.ImageSize = New System.Drawing.Size(32, 32)
        Me.imageListSetLarge.ImageStream = CType(resources.GetObject("imageListSetLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageListSetLarge.TransparentColor = System.Drawing.Color.Transparent
        '
        'imageListSetSmall
        '
        Me.imageListSetSmall.ImageSize = New System.Drawing.Size(16, 16)
        Me.imageListSetSmall.ImageStream = CType(resources.GetObject("imageListSetSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageListSetSmall.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblDupHeading
        '
        Me.lblDupHeading.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblDupHeading.Location = New System.Drawing.Point(472, 8)
        Me.lblDupHeading.Name = "lblDupHeading"
        Me.lblDupHeading.Size = New System.Drawing.Size(160, 16)
        Me.lblDupHeading.TabIndex = 4
        Me.lblDupHeading.Text = "Duplicate Files"
        Me.lblDupHeading.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lblDupHeading.Visible = False
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(8, 0)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 23)
        Me.btnDelete.TabIndex = 6
        Me.btnDelete.Text = "&Delete"
        '
        'btnMove
        '
        Me.btnMove.Location = New System.Drawing.Point(64, 0)
        Me.btnMove.Name = "btnMove"
        Me.btnMove.Size = New System.Drawing.Size(48, 23)
        Me.btnMove.TabIndex = 7
        Me.btnMove.Text = "&Move"
        '
        'lblInfo
        '
        Me.lblInfo.Location = New System.Drawing.Point(16, 25)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(128, 23)
        Me.lblInfo.TabIndex = 11
        Me.lblInfo.Text = "Resolution, size"
        Me.lblInfo.Visible = False
        '
        'btnIgnore
        '
        Me.btnIgnore.Location = New System.Drawing.Point(120, 0)
        Me.btnIgnore.Name = "btnIgnore"
        Me.btnIgnore.Size = New System.Drawing.Size(48, 23)
        Me.btnIgnore.TabIndex = 12
        Me.btnIgnore.Text = "&Ignore"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 80)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Resize picMain to dimensions proportional to image height/width; increase image c" & _
        "olor depth to 2 bytes/pixel--still finding similar images"
        Me.Label1.Visible = False
        '
        'picMain
        '
        Me.picMain.Location = New System.Drawing.Point(64, 32)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(64, 56)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picMain.TabIndex = 5
        Me.picMain.TabStop = False
        Me.picMain.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.cboView)
        Me.Panel1.Controls.Add(Me.lblDupHeading)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.DockPadding.All = 8
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(640, 32)
        Me.Panel1.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(288, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Button1"
        Me.Button1.Visible = False
        '
        'cboView
        '
        Me.cboView.Dock = System.Windows.Forms.DockStyle.Left
        Me.cboView.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboView.Items.AddRange(New Object() {"List", "Details", "Small Icons", "Large Icons"})
        Me.cboView.Location = New System.Drawing.Point(8, 8)
        Me.cboView.Name = "cboView"
        Me.cboView.Size = New System.Drawing.Size(96, 21)
        Me.cboView.TabIndex = 15
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.Panel5)
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 411)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(640, 30)
        Me.Panel2.TabIndex = 17
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.lblScroll)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.DockPadding.All = 8
        Me.Panel6.Location = New System.Drawing.Point(128, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(336, 30)
        Me.Panel6.TabIndex = 18
        '
        'lblScroll
        '
        Me.lblScroll.Location = New System.Drawing.Point(0, 2)
        Me.lblScroll.Name = "lblScroll"
        Me.lblScroll.Size = New System.Drawing.Size(216, 23)
        Me.lblScroll.TabIndex = 16
        Me.lblScroll.Text = "Scroll through sets of duplicates"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.HScrollBar1)
        Me.Panel5.Controls.Add(Me.lblInfo)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(128, 30)
        Me.Panel5.TabIndex = 17
        '
        'HScrollBar1
        '
        Me.HScrollBar1.LargeChange = 1
        Me.HScrollBar1.Location = New System.Drawing.Point(8, 0)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(112, 16)
        Me.HScrollBar1.TabIndex = 15
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnDelete)
        Me.Panel4.Controls.Add(Me.btnMove)
        Me.Panel4.Controls.Add(Me.btnIgnore)
        Me.Panel4.Controls.Add(Me.picMain)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(464, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(176, 30)
        Me.Panel4.TabIndex = 16
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.listViewSet)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.DockPadding.All = 8
        Me.Panel3.Location = New System.Drawing.Point(0, 32)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(640, 379)
        Me.Panel3.TabIndex = 18
        '
        'menuMain
        '
        Me.menuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.MenuItem1, Me.MenuItem3, Me.MenuItem2})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuScanNewPath, Me.mnuIgnorePaths, Me.mnuExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuScanNewPath
        '
        Me.mnuScanNewPath.Index = 0
        Me.mnuScanNewPath.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuScanNewPath.Text = "&Scan New Path.."
        '
        'mnuIgnorePaths
        '
        Me.mnuIgnorePaths.Index = 1
        Me.mnuIgnorePaths.Text = "Paths to &Ignore.."
        '
        'mnuExit
        '
        Me.mnuExit.Index = 2
        Me.mnuExit.Text = "E&xit"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewList, Me.mnuViewDetails, Me.mnuViewSmallIcons, Me.mnuViewLargeIcons})
        Me.MenuItem1.Text = "&View"
        '
        'mnuViewList
        '
        Me.mnuViewList.Index = 0
        Me.mnuViewList.Text = "&List"
        '
        'mnuViewDetails
        '
        Me.mnuViewDetails.Index = 1
        Me.mnuViewDetails.Text = "&Details"
        '
        'mnuViewSmallIcons
        '
        Me.mnuViewSmallIcons.Index = 2
        Me.mnuViewSmallIcons.Text = "&Small Icons"
        '
        'mnuViewLargeIcons
        '
        Me.mnuViewLargeIcons.Index = 3
        Me.mnuViewLargeIcons.Text = "L&arge Icons"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCopyUnique, Me.mnuErrorLog})
        Me.MenuItem3.Text = "&Tools"
        Me.MenuItem3.Visible = False
        '
        'mnuCopyUnique
        '
        Me.mnuCopyUnique.Index = 0
        Me.mnuCopyUnique.Text = "&Copy Unique Images"
        '
        'mnuErrorLog
        '
        Me.mnuErrorLog.Index = 1
        Me.mnuErrorLog.Text = "&View Error Log"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 3
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.mnuAbout})
        Me.MenuItem2.Text = "&Help"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Text = "&Help.."
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 1
        Me.mnuAbout.Text = "&About.."
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'frmDups
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(640, 441)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.menuMain
        Me.Name = "frmDups"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicate File Finder 2.0"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents listViewSet As System.Windows.Forms.ListView
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnIgnore As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents imageListSetSmall As System.Windows.Forms.ImageList
    Friend WithEvents imageListSetLarge As System.Windows.Forms.ImageList
    Friend WithEvents lblDupHeading As System.Windows.Forms.Label
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboView As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnMove As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanNewPath As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents lblScroll As System.Windows.Forms.Label
    Friend WithEvents menuMain As System.Windows.Forms.MainMenu
    Friend WithEvents menuPopup As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPopupOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupMove As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPopupIgnore As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewDetails As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewSmallIcons As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewLargeIcons As System.Windows.Forms.MenuItem
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyUnique As System.Windows.Forms.MenuItem
    Friend WithEvents mnuErrorLog As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIgnorePaths As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
End Class
