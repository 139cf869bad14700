''' <summary>
''' Runs one whole duplicate scan from a single timer tick. It first checks the trial and license
''' flags, pauses the ofrmDups form's timer and clears the output files. It then walks ScanPath,
''' sorts the collected records, searches them for size matches and internal differences, resets the
''' set counters and closes. The Cancel button only sets the shared CancelScan flag, which
''' FileChkSum checks between the blocks it reads.
''' </summary>
Public Class frmScanStatus
    Public ofrmDups As frmDups
    Dim AllowRun As Boolean = True

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelScan = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Clearing AllowRun and stopping the timer before the scan makes this body run once; any
        ' later tick returns here at once.
        If Me.AllowRun = False Then Exit Sub
        If Licensed = False And TrialExpired = True Then
            Me.Timer1.Enabled = False
            CancelScan = True
            Me.AllowRun = False
            MsgBox("Your 15 day trial has expired.  Please order a license from www.vendor.example to get your license #.  Your license # will unlock the software for unlimited use.", MsgBoxStyle.OKOnly, "Info")
            Exit Sub
        End If
        ' If ofrmDups is unset or already closed, the exception is ignored so that the scan still
        ' runs.
        Try
            Me.ofrmDups.Timer1.Enabled = False
            Me.ofrmDups.Cursor = Cursors.WaitCursor
        Catch ex As Exception

        End Try
        Me.AllowRun = False
        Me.Timer1.Enabled = False
        ' Old output files are deleted first because they are reopened in Append mode, which would
        ' otherwise add the new records to the previous scan's data.
        If System.IO.File.Exists(fileErrors) Then Kill(fileErrors)
        If System.IO.File.Exists(fileDataExact) Then Kill(fileDataExact)
        If System.IO.File.Exists(fileDataExactFound) Then Kill(fileDataExactFound)
        hErrors = FreeFile()
        FileOpen(hErrors, fileErrors, OpenMode.Append)
        hDataExact = FreeFile()
        FileOpen(hDataExact, fileDataExact, OpenMode.Append)
        Dim drives() As String
        ' Only element 1 is filled with ScanPath; element 0 is left as Nothing.
        ReDim drives(1)
        drives(1) = ScanPath
        Debug.WriteLine("start:" & Now)
        BuildIgnorePathsArray()
        ProcessDirectories(drives, Me)
        Debug.WriteLine("stop:" & Now)
        Debug.WriteLine("count:" & Count)
        ' Closing both handles before sorting flushes them, so that SortDataExact and
        ' FindExactMatches read complete files.
        FileClose(hErrors)
        FileClose(hDataExact)
        Me.lblPath.Text = "Sorting file list..."
        SortDataExact()
        Me.lblPath.Text = "Searching for file size matches..."

        FindExactMatches(fileDataExact)

        FindInternalDiffs(Me)

        ' The set counters are reset so that browsing starts again at set 1, and currentSetNumber
        ' is saved to the DFF2/Settings registry key.
        lastTimerSetNumber = -1
        maxSetNumber = -1
        currentSetNumber = 1
        SaveSetting("DFF2", "Settings", "currentsetnumber", currentSetNumber)
        Try
            Me.ofrmDups.Timer1.Enabled = True
            Me.ofrmDups.Cursor = Cursors.Default
        Catch ex As Exception

        End Try
        MsgBox("Scan complete.", MsgBoxStyle.OKOnly, "Info")
        Me.Close()
    End Sub

End Class
