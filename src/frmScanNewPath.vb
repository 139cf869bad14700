''' <summary>
''' Lets the user set up a file scan, filling the fields from the saved DFF2 settings on load and,
''' on Start, saving them back and copying them into the shared Scan* variables. Start clears
''' CancelScan and Cancel sets it, each then closing the form; closing it any other way leaves
''' CancelScan unchanged. The Browse button only replaces the path text.
''' </summary>
Public Class frmScanNewPath
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        ' A positive maxSetNumber counts as existing results; answering No leaves the settings and
        ' shared values untouched.
        If maxSetNumber > 0 Then
            If MsgBox("Overwrite the current scan results with a new scan?", MsgBoxStyle.YesNo, "Question") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Count = 0
        SaveSetting("DFF2", "Settings", "ScanPath", txtPath.Text)
        ' The subfolder flag is stored as "1"/"0" but the name and date flags as "Y"/"N", and the
        ' load handler tests each against the same markers.
        SaveSetting("DFF2", "Settings", "Subfolder", IIf(chkSubfolder.Checked, "1", "0"))
        SaveSetting("DFF2", "Settings", "FileTypes", txtFileTypes.Text)
        ' Val reads leading digits only, so "12abc" saves 12 and "abc" saves 0.
        SaveSetting("DFF2", "Settings", "FileSizeMin", Val(txtBytesMin.Text))
        SaveSetting("DFF2", "Settings", "FileSizeMax", Val(txtBytesMax.Text))
        SaveSetting("DFF2", "Settings", "FileNamesMustMatchYN", IIf(chkFilename.Checked, "Y", "N"))
        SaveSetting("DFF2", "Settings", "FileDatesMustMatchYN", IIf(chkFiledate.Checked, "Y", "N"))

        ' The settings only persist for the next run; these shared variables are what this run's
        ' values are placed in.
        ScanFileTypes = txtFileTypes.Text
        ScanPath = txtPath.Text
        ScanSubfolder = chkSubfolder.Checked
        ScanBytesMin = Val(txtBytesMin.Text)
        ScanBytesMax = Val(txtBytesMax.Text)
        ScanFileNamesMustMatch = chkFilename.Checked
        ScanFileDatesMustMatch = chkFiledate.Checked
        CancelScan = False

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelScan = True

        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim strNewPath As String
        strNewPath = SelectPath("")
        ' An empty result keeps the path already shown.
        If strNewPath <> "" Then txtPath.Text = strNewPath
    End Sub

    Private Sub frmScanNewPath_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtPath.Text = GetSetting("DFF2", "Settings", "ScanPath", "C:\")
        If GetSetting("DFF2", "Settings", "Subfolder", "1") = "1" Then
            chkSubfolder.Checked = True
        Else : chkSubfolder.Checked = False
        End If
        txtFileTypes.Text = GetSetting("DFF2", "Settings", "FileTypes", "*.doc, *.xls")
        txtBytesMin.Text = Val(GetSetting("DFF2", "Settings", "FileSizeMin", "0"))
        ' With no saved value, the maximum is 999999999999 bytes and the minimum 0, so a first
        ' scan admits any size.
        txtBytesMax.Text = Val(GetSetting("DFF2", "Settings", "FileSizeMax", "999999999999"))
        If GetSetting("DFF2", "Settings", "FileNamesMustMatchYN", "N") = "Y" Then
            chkFilename.Checked = True
        Else : chkFilename.Checked = False
        End If
        If GetSetting("DFF2", "Settings", "FileDatesMustMatchYN", "N") = "Y" Then
            chkFiledate.Checked = True
        Else : chkFiledate.Checked = False
        End If
    End Sub

End Class
