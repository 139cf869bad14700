''' <summary>
''' Shown at start and at exit while no license # is stored. OK saves the license # typed in; the
''' check itself stays in Sub Main.
''' </summary>
Public Class frmNag

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' An empty box saves nothing.
        If Trim(Me.txtLicense.Text) <> "" Then
            SaveSetting(REGAPP, REGSECTION, "license", Trim(Me.txtLicense.Text))
        End If
        Me.Close()

    End Sub
End Class
