' Sets the global data-file paths in the application folder, then runs the startup sequence: a
' one-time intro form, the stored first-use date read into dofu, and frmNag unless the saved
' license setting matches. TrialExpired is set past 15 days, then frmDups runs modally and frmNag
' shows again if the setting still fails to match.
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.DateAndTime
Module modMain
    Public Licensed As Boolean = False
    Public TrialExpired As Boolean = False
    Public StopPopulateListView As Boolean
    Public dofu As Date
    Sub main()

        ' FindInternalDiffs uses fileTemp and fileDataExactFound, so these must be set before any
        ' scan.
        fileDataExact = Application.StartupPath & "\dff2exact.txt"
        fileDataExactSort = Application.StartupPath & "\dff2exact_sort.txt"
        fileErrors = Application.StartupPath & "\dff2errors.txt"
        fileTemp = Application.StartupPath & "\dff2temp.txt"
        fileDataExactFound = Application.StartupPath & "\dff2exactfound.txt"
        Dim omainfrm As frmDups

        ' The default "N" applies while the setting is absent; saving "Y" stops later runs from
        ' showing the form.
        If GetSetting("DFF2", "Settings", "howitworks", "N") = "N" Then
            Dim ofrm As frmHowItWorks
            ofrm = New frmHowItWorks
            ofrm.ShowDialog()
            SaveSetting("DFF2", "Settings", "howitworks", "Y")
        End If
        ' The date is saved only on first use, in month/day/year order, and CDateUS reads it back
        ' in that order.
        If GetSetting("DFF2", "Settings", "dofu", "") = "" Then
            SaveSetting("DFF2", "Settings", "dofu", Format(Now(), "MM/dd/yyyy"))
        End If
        dofu = CDateUS(GetSetting("DFF2", "Settings", "dofu", ""))

        If UCase(GetSetting("DFF2", "Settings", "license", "")) = "GEMINI2" Then
            Licensed = True
        Else
            Dim ofrmNag As frmNag
            ofrmNag = New frmNag
            ofrmNag.ShowDialog()

        End If
        ' Math.Abs means a stored date more than 15 days ahead of today also counts as expired.
        If Math.Abs(DateDiff(DateInterval.Day, Now(), dofu)) > 15 Then
            TrialExpired = True
        End If
        omainfrm = New frmDups
        omainfrm.ShowDialog()
        If UCase(GetSetting("DFF2", "Settings", "license", "")) <> "GEMINI2" Then
            Dim ofrmNag As frmNag
            ofrmNag = New frmNag
            ofrmNag.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Splits on '/' or '.' into month, day and year in that order. Fewer than two separators, or
    ''' any part that evaluates to 0, returns the default Date; an out-of-range month or day makes
    ''' the Date constructor throw.
    ''' </summary>
    Public Function CDateUS(ByVal asDate As String) As Date
        Dim lngDay As Integer
        Dim int As Integer
        Dim lngMonth As Integer = 0
        Dim lngYear As Integer = 0
        lngDay = 0
        Dim x As Integer
        Dim temp As String = ""

        For int = 1 To Len(asDate)
            If Mid(asDate, int, 1) = "/" Or Mid(asDate, int, 1) = "." Then
                Select Case x
                    Case 0
                        lngMonth = Val(temp)
                        temp = ""
                        x = x + 1
                    Case 1
                        lngDay = Val(temp)
                        temp = ""
                        x = x + 1
                End Select
            Else
                temp = temp & Mid(asDate, int, 1)
            End If
        Next
        If x = 2 Then
            lngYear = Val(temp)
        End If
        If lngMonth = 0 Or lngDay = 0 Or lngYear = 0 Then
            Return Nothing
        Else
            Return New Date(lngYear, lngMonth, lngDay)
        End If


    End Function

End Module
