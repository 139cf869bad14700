''' <summary>
''' Narrows each set of candidate files listed in fileDataExactFound to groups that FilesMatch
''' confirms, then rewrites that file with only those groups. FindInternalDiffs reads the list,
''' builds a clsFile per existing path and passes each set to
''' ProcessFileVersionsBasedOnQuickChkSums. That method splits large sets by FileQuickChkSum and
''' hands the runs to ProcessFileVersionsBasedOnChkSums, which splits large runs again by
''' FileChkSum. ProcessInternalDiffsForFiles assigns Version numbers by pairwise comparison and
''' prints every shared Version as a new set through the shared hTemp handle. hTemp must be open
''' before any helper runs, and CancelScan halts the loops.
''' </summary>
Module modDetectInternalDiffs
    ''' <summary>
    ''' Running total of files handed to grouping; reset by FindInternalDiffs and shown in the
    ''' status form's caption after each set.
    ''' </summary>
    Dim lngFilesAnalyzed As Long

    ''' <summary>
    ''' Number of the last '#set' header written to the temp file; reset per scan and incremented
    ''' before each header, so output sets run 1, 2, 3 with no gaps.
    ''' </summary>
    Dim tempSetNumber As Integer = 0

    ''' <summary>
    ''' Returns the number after the last '#set ' header, or 0 when there is none or the file cannot
    ''' be read, since errors are swallowed and the function value starts at 0.
    ''' </summary>
    Private Function GetMaxSet(ByVal asFile As String) As Long
        Dim sText As String
        Dim hFile As Integer
        hFile = FreeFile()
        Try
            FileOpen(hFile, asFile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Do While Not EOF(hFile)
                sText = LineInput(hFile)
                If Mid(sText, 1, 5) = "#set " Then
                    GetMaxSet = Val(Mid(sText, 6))
                End If
            Loop
        Catch ex As Exception

        Finally
            FileClose(hFile)
        End Try

    End Function
    ''' <summary>
    ''' Expects '#set N' header lines, each followed by two lines per file: a path, then a line that
    ''' is read and ignored. Each set is processed when the next header or the end of the file
    ''' arrives.
    ''' </summary>
    Public Sub FindInternalDiffs(ByRef ofrmScanStatus As frmScanStatus)
        lngFilesAnalyzed = 0
        Dim acFiles As Collection
        Dim lngMaxSets As Long
        Dim stext As String
        Dim sFile As String
        Dim cFile As clsFile


        ' fileTemp is opened for Append below, so a leftover copy must go first or its old sets
        ' would precede the new ones.
        If IO.File.Exists(fileTemp) Then
            Try
                Kill(fileTemp)
            Catch ex As Exception
                Debug.WriteLine(ex.Message)
            End Try
        End If

        hDataExactFound = FreeFile()
        FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)

        ' hTemp is printed to by ProcessInternalDiffsForFiles, so it stays open until every set
        ' has been processed.
        hTemp = FreeFile()
        FileOpen(hTemp, fileTemp, OpenMode.Append, OpenAccess.Write, OpenShare.Shared)



        Dim lngSetNumber As Integer

        tempSetNumber = 0

        lngMaxSets = GetMaxSet(fileDataExactFound)
        If lngMaxSets > 0 Then
            ofrmScanStatus.pBar.Maximum = lngMaxSets
            ofrmScanStatus.pBar.Minimum = 1
            ofrmScanStatus.pBar.Visible = True
        End If
        Do While Not EOF(hDataExactFound) And Not CancelScan
            stext = LineInput(hDataExactFound)
            ' A header closes the previous set, whose files are grouped before a fresh collection
            ' starts; before the first header acFiles is Nothing.
            If Mid(stext, 1, 5) = "#set " Then
                If Not acFiles Is Nothing Then
                    If acFiles.Count > 0 Then
                        lngFilesAnalyzed += acFiles.Count
                        ProcessFileVersionsBasedOnQuickChkSums(acFiles, ofrmScanStatus)
                        ofrmScanStatus.Text = lngFilesAnalyzed & " files analyzed"
                        System.Windows.Forms.Application.DoEvents()

                    End If
                End If
                lngSetNumber = Val(Mid(stext, 6))
                Try
                    ' The Select Case keeps Value within Minimum..Maximum, because a ProgressBar
                    ' throws on an out-of-range Value; other set numbers leave the bar where it
                    ' is.
                    Select Case lngSetNumber
                        Case ofrmScanStatus.pBar.Minimum To ofrmScanStatus.pBar.Maximum
                            ofrmScanStatus.pBar.Value = lngSetNumber
                            System.Windows.Forms.Application.DoEvents()
                        Case Else
                    End Select
                Catch ex As Exception

                End Try
                acFiles = New Collection
            Else

                ' The path line is cleaned by stripTabs and Trim, and the following line is
                ' consumed only to keep the reading aligned to the next entry.
                sFile = stripTabs(Trim(stext))
                stext = LineInput(hDataExactFound)
                ' Paths that no longer exist are dropped, so a set can shrink to one file or none
                ' and then produce no output.
                If IO.File.Exists(sFile) Then
                    ofrmScanStatus.lblPath.Text = sFile
                    cFile = New clsFile
                    cFile.Filename = sFile
                    ' -1 marks values not yet computed; the checksums are filled only for sets
                    ' large enough to split, and FileLOF stays -1 if opening fails.
                    cFile.Version = -1
                    cFile.Filedate = IO.File.GetCreationTime(sFile)
                    cFile.FileLOF = -1
                    cFile.QuickChkSum = -1
                    cFile.ChkSum = -1
                    Try
                        Dim hFile As Integer
                        hFile = FreeFile()
                        FileOpen(hFile, sFile, OpenMode.Input, , OpenShare.Shared)
                        cFile.FileLOF = LOF(hFile)
                        FileClose(hFile)
                    Catch ex As Exception
                        Debug.WriteLine(ex.Message)
                    End Try
                    acFiles.Add(cFile)
                End If

            End If

        Loop

        ' The last set has no following header, so it is flushed here, including after a cancel,
        ' with whatever was gathered.
        If Not acFiles Is Nothing Then
            If acFiles.Count > 0 Then
                lngFilesAnalyzed += acFiles.Count
                ProcessFileVersionsBasedOnQuickChkSums(acFiles, ofrmScanStatus)
                ofrmScanStatus.Text = lngFilesAnalyzed & " files analyzed"
                System.Windows.Forms.Application.DoEvents()

            End If
        End If

        FileClose(hDataExactFound)
        FileClose(hTemp)


        ' The input is deleted and the temp file renamed into its place, so fileDataExactFound
        ' then lists only the confirmed groups in the same layout; both steps swallow errors.
        Try
            Kill(fileDataExactFound)
        Catch ex As Exception

        End Try
        Try
            Rename(fileTemp, fileDataExactFound)
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Files are selection-sorted into acSortedFiles by ascending QuickChkSum, which empties
    ''' acFiles; each run of equal values then goes to ProcessFileVersionsBasedOnChkSums.
    ''' </summary>
    Private Sub ProcessFileVersionsBasedOnQuickChkSums(ByVal acFiles As Collection, ByRef ofrmScanStatus As frmScanStatus)
        ' contained within a the matching lof set a collection of files whose first n=? bytes match
        If acFiles.Count <= 2 Then
            ProcessInternalDiffsForFiles(acFiles, ofrmScanStatus)
        Else
            Dim i As Integer
            For i = 1 To acFiles.Count
                Dim cFile1 As clsFile
                cFile1 = acFiles.Item(i)
                ' Files of 20 bytes or less, and those whose length could not be read, keep
                ' QuickChkSum -1, so they sort first and form one run.
                If cFile1.FileLOF > 20 Then
                    cFile1.QuickChkSum = FileQuickChkSum(cFile1.Filename)
                End If
            Next

            Dim acSortedFiles As Collection
            acSortedFiles = New Collection
            ' j below counts every inner comparison across all passes, and the Select Case moves
            ' pbar2 only while j lies within 1 to the file count.
            With ofrmScanStatus.pbar2
                .Minimum = 1
                .Maximum = acFiles.Count
                .Visible = True
            End With

            Dim j As Integer
            ' Each pass finds the smallest remaining QuickChkSum, moves that file to acSortedFiles
            ' and removes it, so n files take n passes; a cancel leaves the unmoved files
            ' ungrouped.
            Do While acFiles.Count > 0 And Not CancelScan
                Dim LowestValue As Double
                Dim LowestIndex As Integer
                LowestValue = 999999999999999.0#
                LowestIndex = -1
                For i = acFiles.Count To 1 Step -1
                    j = j + 1
                    If j > 0 Then
                        Select Case j
                            Case ofrmScanStatus.pbar2.Minimum To ofrmScanStatus.pbar2.Maximum
                                ofrmScanStatus.pbar2.Value = j
                        End Select
                    End If
                    System.Windows.Forms.Application.DoEvents()
                    Dim cFile As clsFile
                    cFile = acFiles.Item(i)
                    If cFile.QuickChkSum < LowestValue Then
                        LowestValue = cFile.QuickChkSum
                        LowestIndex = i
                    End If
                Next
                If LowestIndex = -1 Then GoTo sortdone
                Dim cFile2 As clsFile
                cFile2 = acFiles.Item(LowestIndex)
                acSortedFiles.Add(cFile2)
                acFiles.Remove(LowestIndex)

            Loop

            ofrmScanStatus.pbar2.Visible = False
sortdone:


            ' now we have all the files sorted by quick chksum
            ' add them to a collection where they match
            Dim dSubMatchChkSum As Double
            Dim acFilesSubMatch As Collection
            acFilesSubMatch = New Collection
            ' Unless a checksum equals this start value, the first file opens a new run, and the
            ' empty collection created above is skipped by the Count check.
            dSubMatchChkSum = -9999999999.0#
            For i = 1 To acSortedFiles.Count
                Dim cFile1 As clsFile
                cFile1 = acSortedFiles.Item(i)
                ' Sorting makes equal checksums adjacent, so a changed value ends the current run
                ' and sends it on. Example: sorted values -1, -1, 5, 5, 5, 9 give runs of 2, 3 and
                ' 1 files; the single-file run is dropped later.
                If cFile1.QuickChkSum <> dSubMatchChkSum Then
                    ' do we have processing to do (> 2 items)
                    If acFilesSubMatch Is Nothing Then
                        acFilesSubMatch = New Collection
                        acFilesSubMatch.Add(cFile1)
                    Else
                        If acFilesSubMatch.Count > 0 Then
                            ' same?
                            ProcessFileVersionsBasedOnChkSums(acFilesSubMatch, ofrmScanStatus)
                        End If
                        acFilesSubMatch = New Collection
                        acFilesSubMatch.Add(cFile1)
                    End If
                    dSubMatchChkSum = cFile1.QuickChkSum
                Else
                    acFilesSubMatch.Add(cFile1)

                End If
            Next i
            If Not acFilesSubMatch Is Nothing Then
                If acFilesSubMatch.Count > 0 Then
                    ProcessFileVersionsBasedOnChkSums(acFilesSubMatch, ofrmScanStatus)
                    ' same?
                End If
            End If

        End If

    End Sub
    ''' <summary>
    ''' Runs of more than ten files are split again by full FileChkSum using the same sort-and-run
    ''' scheme; smaller runs go straight to pairwise comparison.
    ''' </summary>
    Private Sub ProcessFileVersionsBasedOnChkSums(ByVal acFiles As Collection, ByRef ofrmScanStatus As frmScanStatus)
        ' contained within a the matching lof set a collection of files whose first n=? bytes match
        If acFiles.Count <= 10 Then
            ProcessInternalDiffsForFiles(acFiles, ofrmScanStatus)
        Else
            Dim i As Integer
            For i = 1 To acFiles.Count
                Dim cFile1 As clsFile
                cFile1 = acFiles.Item(i)
                ' Unlike the quick stage, there is no size threshold here: every file in the run
                ' gets a ChkSum.
                cFile1.ChkSum = FileChkSum(cFile1.Filename, ofrmScanStatus)
            Next

            Dim acSortedFiles As Collection
            acSortedFiles = New Collection
            Do While acFiles.Count > 0 And Not CancelScan

                Dim LowestValue As Double
                Dim LowestIndex As Integer
                LowestValue = 999999999999999.0#
                LowestIndex = -1
                For i = acFiles.Count To 1 Step -1
                    Dim cFile As clsFile
                    cFile = acFiles.Item(i)
                    If cFile.ChkSum < LowestValue Then
                        LowestValue = cFile.ChkSum
                        LowestIndex = i
                    End If
                Next
                If LowestIndex = -1 Then Exit Do
                Dim cFile2 As clsFile
                cFile2 = acFiles.Item(LowestIndex)
                acSortedFiles.Add(cFile2)
                acFiles.Remove(LowestIndex)

            Loop



            ' now we have all the files sorted by chksum
            ' add them to a collection where they match
            Dim dSubMatchChkSum As Double
            Dim acFilesSubMatch As Collection
            acFilesSubMatch = New Collection
            dSubMatchChkSum = -9999999999.0#
            For i = 1 To acSortedFiles.Count
                Dim cFile1 As clsFile
                cFile1 = acSortedFiles.Item(i)
                If cFile1.ChkSum <> dSubMatchChkSum Then
                    ' do we have processing to do (> 2 items)
                    If acFilesSubMatch Is Nothing Then
                        acFilesSubMatch = New Collection
                        acFilesSubMatch.Add(cFile1)
                    Else
                        If acFilesSubMatch.Count > 0 Then
                            ' same?
                            ProcessInternalDiffsForFiles(acFilesSubMatch, ofrmScanStatus)
                        End If
                        acFilesSubMatch = New Collection
                        acFilesSubMatch.Add(cFile1)
                    End If
                    dSubMatchChkSum = cFile1.ChkSum
                Else
                    acFilesSubMatch.Add(cFile1)

                End If
            Next i
            If Not acFilesSubMatch Is Nothing Then
                If acFilesSubMatch.Count > 0 Then
                    ProcessInternalDiffsForFiles(acFilesSubMatch, ofrmScanStatus)
                    ' same?
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' The first file gets Version 1, and each later file copies the Version of the first earlier
    ''' file FilesMatch accepts, otherwise taking the next new number. Example: A, B, C where only C
    ''' matches A gives A=1, B=2, C=1; Version 1 (A, C) is written as a set, Version 2 (B alone) is
    ''' not.
    ''' </summary>
    Private Sub ProcessInternalDiffsForFiles(ByVal acFiles As Collection, ByRef ofrmScanStatus As frmScanStatus)
        Dim cMainFileBase As clsFile
        Dim cSetFile As clsFile
        Dim i As Integer
        If acFiles.Count <= 1 Then Exit Sub
        Dim lngMainVersion As Integer
        lngMainVersion = 1
        For i = 1 To acFiles.Count
            cMainFileBase = acFiles.Item(i)
            If i = 1 Then
                cMainFileBase.Version = lngMainVersion
            Else
                Dim j As Integer
                For j = 1 To i - 1
                    cSetFile = acFiles.Item(j)

                    If FilesMatch(cMainFileBase, cSetFile, ofrmScanStatus) Then
                        cMainFileBase.Version = cSetFile.Version
                        ' The first match wins, and the GoTo skips the new-number branch.
                        GoTo nextset
                    End If
                Next
                lngMainVersion = lngMainVersion + 1
                cMainFileBase.Version = lngMainVersion
            End If
nextset:
        Next

        ' now write the set info to the temp file
        ' for processing

        Try
            Dim ioArray As ArrayList
            ioArray = New ArrayList
            Dim lngGroupFileCount As Integer

            lngGroupFileCount = 0
            Dim k As Integer
            If acFiles.Count > 1 Then
                Dim lngCurrentVersion As Integer
                ' Every Version held by two or more files is one set, wherever its files stand.
                For lngCurrentVersion = 1 To lngMainVersion
                    ioArray = New ArrayList
                    lngGroupFileCount = 0
                    For i = 1 To acFiles.Count
                        Dim cMainFile As clsFile
                        cMainFile = acFiles.Item(i)
                        If cMainFile.Version = lngCurrentVersion Then
                            lngGroupFileCount = lngGroupFileCount + 1
                            ' Each file becomes two lines, the path and then the length with the
                            ' creation date, matching the two-line layout FindInternalDiffs reads.
                            ioArray.Add(" " & cMainFile.Filename)
                            ioArray.Add(" " & cMainFile.FileLOF & " " & Format(cMainFile.Filedate, "MM/dd/yyyy"))
                        End If
                    Next
                    If lngGroupFileCount > 1 Then
                        tempSetNumber += 1
                        PrintLine(hTemp, "#set " & tempSetNumber)

                        For k = 0 To ioArray.Count - 1
                            PrintLine(hTemp, ioArray.Item(k))
                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            ' A write failure is only logged; lines already printed in this call stay in the temp
            ' file.
            Debug.WriteLine(ex.Message)
        End Try

    End Sub

End Module
