' Edits a comma-separated list of paths kept in the registry under DFF2, Settings, ignorepaths;
' loading fills the text box, OK writes the box back as typed, and Cancel discards edits.
Imports Microsoft.Win32

Public Class frmIgnore

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmIgnore_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sIgnore As String
        sIgnore = GetSetting("DFF2", "Settings", "ignorepaths", "C:\ignore1, C:\ignore2")
        Me.txtPaths.Text = sIgnore

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveSetting("DFF2", "Settings", "ignorepaths", Me.txtPaths.Text)
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnAddPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPath.Click
        ' Trimming first lets the trailing-comma test below see a real comma instead of spaces.
        Me.txtPaths.Text = Trim(Me.txtPaths.Text)

        Dim sPath As String
        sPath = SelectPath("")
        ' After Cancel SelectPath returns "", which leaves the list unchanged.
        If sPath <> "" Then
            ' Adds a separator unless the box is empty or already ends in a comma, so "C:\a" plus
            ' C:\b gives "C:\a, C:\b".
            If Len(Me.txtPaths.Text) > 0 AndAlso Mid(Me.txtPaths.Text, Len(Me.txtPaths.Text), 1) <> "," Then Me.txtPaths.Text &= ", "
            Me.txtPaths.Text &= sPath
        End If
    End Sub
End Class
