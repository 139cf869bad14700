' Shows a folder browser preset to asDefaultPath when one is given, and returns SelectedPath
' whatever the dialog result, so cancelling returns the preset or an empty string.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.DateAndTime
Module modPath
    Public Function SelectPath(Optional ByVal asDefaultPath As String = "") As String
        Dim ofrm As System.Windows.Forms.FolderBrowserDialog
        ofrm = New System.Windows.Forms.FolderBrowserDialog
        If asDefaultPath <> "" Then
            ofrm.SelectedPath = asDefaultPath
        End If
        ofrm.ShowDialog()
        SelectPath = ofrm.SelectedPath
        Exit Function
    End Function
End Module
