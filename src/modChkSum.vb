''' <summary>
''' Computes a simple checksum of a file as the sum of the character codes of its contents.
''' FileChkSum reads the whole file in blocks, moves pbar2 on the given status form and stops when
''' CancelScan is set. FileQuickChkSum sums only the first 20 characters, with no progress bar and
''' no cancellation. Both return 0 for a file that does not exist. A read error is only written to
''' the debug output, and whatever was summed up to that point is returned.
''' </summary>
Module modChkSum
    Public Function FileChkSum(ByVal asFile As String, ByRef ofrmScanStatus As frmScanStatus) As Double
        Dim fileNum As Integer, dTot As Double, sBuf10000 As String, sBuf1000 As String, sBuf100 As String, sBuf10 As String, sBuf1 As String, I As Integer, bytesLeft As Long, lngScale As Long
        dTot = 0
        If System.IO.File.Exists(asFile) = True Then
            fileNum = FreeFile()
            Try
                FileOpen(fileNum, asFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' FileGet into a String reads as many characters as the string holds, so the
                ' buffers are pre-sized. The descending block sizes let the loop read exactly what
                ' remains without going past the end. For example, 12,345 bytes give one 10,000
                ' read, two 1,000 reads, three 100 reads, four 10 reads and five 1-byte reads.
                sBuf10000 = StrDup(10000, " ")
                sBuf1000 = StrDup(1000, " ")
                sBuf100 = StrDup(100, " ")
                sBuf10 = StrDup(10, " ")
                sBuf1 = " "
                bytesLeft = LOF(fileNum)
                ' The bar holds an Integer, so a file over 2 GB is shown in steps of lngScale bytes.
                lngScale = bytesLeft \ Integer.MaxValue + 1
                ofrmScanStatus.pbar2.Minimum = 1
                ' For example, a 3,000,000,000-byte file gives lngScale = 3,000,000,000 \
                ' 2,147,483,647 + 1 = 2, so Maximum is 1,500,000,000. Any file under 2 GB gets
                ' lngScale 1.
                ofrmScanStatus.pbar2.Maximum = bytesLeft \ lngScale
                ofrmScanStatus.pbar2.Visible = True
                Dim pos As Long
                While bytesLeft > 0 And CancelScan = False
                    ' pos is the scaled count of bytes already read. For a 25,000-byte file, the
                    ' first pass gives pos 0, which is below Minimum, so the bar is not set. The
                    ' next pass gives pos 10,000.
                    pos = ofrmScanStatus.pbar2.Maximum - bytesLeft \ lngScale
                    If pos >= ofrmScanStatus.pbar2.Minimum And pos <= ofrmScanStatus.pbar2.Maximum Then
                        ofrmScanStatus.pbar2.Value = pos
                        ' DoEvents keeps the form responsive and lets a Cancel click set
                        ' CancelScan, which the loop condition checks before the next block.
                        Application.DoEvents()
                    End If
                    If bytesLeft >= 10000 Then
                        FileGet(fileNum, sBuf10000)
                        bytesLeft = bytesLeft - 10000
                        For I = 1 To 10000
                            ' The total is a Double, so summing the codes of a very large file
                            ' cannot overflow an integer type.
                            dTot = dTot + Asc(Mid(sBuf10000, I, 1))
                        Next I
                    Else
                        If bytesLeft >= 1000 Then
                            FileGet(fileNum, sBuf1000)
                            bytesLeft = bytesLeft - 1000
                            For I = 1 To 1000
                                dTot = dTot + Asc(Mid(sBuf1000, I, 1))
                            Next I
                        Else
                            If bytesLeft >= 100 Then
                                FileGet(fileNum, sBuf100)
                                bytesLeft = bytesLeft - 100
                                For I = 1 To 100
                                    dTot = dTot + Asc(Mid(sBuf100, I, 1))
                                Next I
                            Else
                                If bytesLeft >= 10 Then
                                    FileGet(fileNum, sBuf10)
                                    bytesLeft = bytesLeft - 10
                                    For I = 1 To 10
                                        dTot = dTot + Asc(Mid(sBuf10, I, 1))
                                    Next I
                                Else
                                    FileGet(fileNum, sBuf1)
                                    bytesLeft = bytesLeft - 1
                                    dTot = dTot + Asc(sBuf1)
                                End If
                            End If
                        End If
                    End If
                End While
                ofrmScanStatus.pbar2.Visible = False
            Catch errBuf As Exception
                System.Diagnostics.Debug.WriteLine(errBuf.Message)
            Finally
                FileClose(fileNum)
            End Try
        End If
        ' -1 marks a cancelled scan, whatever was summed, and even when the file was missing or
        ' the loop never ran.
        If CancelScan = True Then Return -1
        Return dTot
    End Function
    Public Function FileQuickChkSum(ByVal asFile As String) As Double
        Dim fileNum As Integer, dTot As Double, sBuf20 As String, I As Integer
        dTot = 0
        If System.IO.File.Exists(asFile) = True Then
            fileNum = FreeFile()
            Try
                FileOpen(fileNum, asFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
                ' Only these first 20 characters are summed, which gives a cheap quick comparison
                ' value instead of reading the whole file.
                sBuf20 = StrDup(20, " ")
                FileGet(fileNum, sBuf20)
                For I = 1 To 20
                    dTot = dTot + Asc(Mid(sBuf20, I, 1))
                Next I
            Catch errBuf As Exception
                System.Diagnostics.Debug.WriteLine(errBuf.Message)
            Finally
                FileClose(fileNum)
            End Try
        End If
        ' The result is returned by assigning to the function name, so a missing file yields the
        ' initial 0.
        FileQuickChkSum = dTot
    End Function
End Module
