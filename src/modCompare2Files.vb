Imports System.IO
Imports VB = Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileSystem
Module modCompare2Files
    ''' <summary>
    ''' Compares two files block by block and returns True only when every block matches. A
    ''' cancelled scan always returns False.
    ''' </summary>
    Public Function FilesMatch(ByVal oFile1 As clsFile, _
                                ByVal oFile2 As clsFile, _
                                ByRef ofrmScanStatus As DFF2.frmScanStatus) As Boolean 'result (true = files match)
        Dim b1 As String
        Dim b10 As String
        Dim b100 As String
        Dim b10000 As String
        Dim b1000 As String
        Dim bb1 As String
        Dim bb10 As String
        Dim bb100 As String
        Dim bb10000 As String
        Dim bb1000 As String
        Dim hFile1 As Integer = -1 'file handle 1
        Dim hFile2 As Integer = -1 'file handle 2
        Dim lnLOF As Long
        Dim lnProgress As Long
        Dim liBlockSize As Integer
        Dim lngScale As Long

        'initialize files match to true
        'if any step does not match this is set to false
        FilesMatch = True

        'make sure both files exist
        If Not File.Exists(oFile1.Filename) Then
            Return False
        End If
        If Not File.Exists(oFile2.Filename) Then
            Return False
        End If

        'make sure the length of each file is the same
        If oFile1.FileLOF <> oFile2.FileLOF Then
            Return False
        Else
            'check for files with 0 length
            If oFile1.FileLOF = 0 And oFile2.FileLOF = 0 Then GoTo FinishAndExit
        End If

        'scan each character (or block of characters) in each file to compare
        'for a match.  Comparing larger blocks makes the compare faster

        'set up staus bar for compare
        ofrmScanStatus.pbar2.Minimum = 1
        ' Minimum is 1, so the first pass, with progress 0, leaves the bar untouched. The range
        ' test below keeps Value inside the bounds. The bar holds an Integer, so a file over 2 GB
        ' is shown in steps of lngScale bytes.
        lngScale = oFile1.FileLOF \ Integer.MaxValue + 1
        ofrmScanStatus.pbar2.Maximum = oFile1.FileLOF \ lngScale
        ofrmScanStatus.pbar2.Visible = True
        Try
            hFile1 = FreeFile()
            FileOpen(hFile1, oFile1.Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            hFile2 = FreeFile()
            FileOpen(hFile2, oFile2.Filename, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)

            ' Each buffer's length sets how many characters FileGet reads into it.
            b10000 = StrDup(10000, " ")
            bb10000 = StrDup(10000, " ")
            b1000 = StrDup(1000, " ")
            bb1000 = StrDup(1000, " ")
            b100 = StrDup(100, " ")
            bb100 = StrDup(100, " ")
            b10 = StrDup(10, " ")
            bb10 = StrDup(10, " ")
            b1 = " "
            bb1 = " "


            lnLOF = LOF(hFile1)
            liBlockSize = 10

            'compare each character/block of characters of the files
            Do While lnLOF > 0 And Not CancelScan

                'update status bar
                lnProgress = ofrmScanStatus.pbar2.Maximum - lnLOF \ lngScale
                If lnProgress >= ofrmScanStatus.pbar2.Minimum And lnProgress <= ofrmScanStatus.pbar2.Maximum Then
                    ofrmScanStatus.pbar2.Value = lnProgress
                    System.Windows.Forms.Application.DoEvents()
                End If

                ' Reads shrink from 10000 to 1 so no read passes the end of the file. For example,
                ' 12345 bytes take one 10000-byte read, two of 1000, three of 100, four of 10 and
                ' five of 1.
                If lnLOF >= 10000 Then
                    FileGet(hFile1, b10000)
                    FileGet(hFile2, bb10000)
                    lnLOF = lnLOF - 10000
                    If Not String.CompareOrdinal(b10000, bb10000) = 0 Then
                        FilesMatch = False
                        GoTo FinishAndExit
                    End If
                ElseIf lnLOF >= 1000 Then
                    FileGet(hFile1, b1000)
                    FileGet(hFile2, bb1000)
                    lnLOF = lnLOF - 1000
                    If Not String.CompareOrdinal(b1000, bb1000) = 0 Then
                        FilesMatch = False
                        GoTo FinishAndExit
                    End If
                ElseIf lnLOF >= 100 Then
                    FileGet(hFile1, b100)
                    FileGet(hFile2, bb100)
                    lnLOF = lnLOF - 100
                    If Not String.CompareOrdinal(b100, bb100) = 0 Then
                        FilesMatch = False
                        GoTo FinishAndExit
                    End If
                ElseIf lnLOF >= 10 Then
                    FileGet(hFile1, b10)
                    FileGet(hFile2, bb10)
                    lnLOF = lnLOF - 10
                    If Not String.CompareOrdinal(b10, bb10) = 0 Then
                        FilesMatch = False
                        GoTo FinishAndExit
                    End If
                Else
                    FileGet(hFile1, b1)
                    FileGet(hFile2, bb1)
                    lnLOF = lnLOF - 1
                    If Not String.CompareOrdinal(b1, bb1) = 0 Then
                        FilesMatch = False
                        GoTo FinishAndExit
                    End If
                End If
            Loop
        Catch ex As Exception
            ' A file that cannot be opened or read is not reported as a match.
            Debug.WriteLine(ex.Message)
            FilesMatch = False
        End Try

FinishAndExit:
        ofrmScanStatus.pbar2.Visible = False

        'close files
        Try
            ' A handle of -1 means that file was never opened.
            If hFile1 <> -1 Then
                FileClose(hFile1)
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try
        Try
            If hFile2 <> -1 Then
                FileClose(hFile2)
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.Message)
        End Try

        'if canceled then do not do anything
        If CancelScan Then
            ' Cancelling overrides any partial result.
            Return False
        Else
            Return FilesMatch
        End If
    End Function

End Module
