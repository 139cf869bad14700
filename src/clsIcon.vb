''' <summary>
''' Gets the icon that the system associates with a file's type.
''' </summary>
Public Class clsIcon
    Public Enum IconSize
        SmallIcon
        LargeIcon
    End Enum

    ''' <summary>
    ''' Returns the associated icon of asPath at 16x16 (SmallIcon) or 32x32 (LargeIcon). The path
    ''' may carry the data file's leading space. A file with no associated icon gets the system's
    ''' default application icon, so a set's row is never lost. asTypeName is not read.
    ''' </summary>
    Public Shared Function GetDefaultIcon(ByVal asPath As String, ByVal aSize As IconSize, ByVal asTypeName As String) As System.Drawing.Icon
        Dim oIcon As System.Drawing.Icon = Nothing
        Dim iSize As Integer = 16
        If aSize = IconSize.LargeIcon Then iSize = 32

        Try
            oIcon = System.Drawing.Icon.ExtractAssociatedIcon(Trim(asPath))
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
        If oIcon Is Nothing Then oIcon = System.Drawing.SystemIcons.Application

        Return New System.Drawing.Icon(oIcon, iSize, iSize)
    End Function
End Class
