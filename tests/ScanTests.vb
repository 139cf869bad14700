Public Class ScanTests
    Private Const SAME As String = "The same first twenty bytes, then more text."

    Public Sub New()
        SaveSetting(REGAPP, REGSECTION, "ignorepaths", "")
    End Sub

    <Fact>
    Public Sub ScanFindsEachSetOfIdenticalFilesAndLeavesOutLookAlikes()
        Dim oTree As New TestTree
        oTree.Add("a.txt", SAME)
        oTree.Add("b.txt", SAME)
        oTree.Add("sub/a_copy.txt", SAME)
        oTree.Add("c.txt", Left(SAME, 20) & StrDup(Len(SAME) - 20, "x"))
        oTree.Add("d.txt", "other")
        oTree.Add("sub/d2.txt", "other")
        oTree.Add("e.doc", "other")

        Assert.Equal({"a.txt,a_copy.txt,b.txt", "d.txt,d2.txt"}, oTree.Scan("*.txt"))
        ' Paths are recorded with "\" separators, whatever the system returned.
        Assert.Contains(" " & Replace(oTree.ScanRoot, "/", "\") & "\sub\a_copy.txt", File.ReadAllLines(fileDataExactFound))
    End Sub

    <Fact>
    Public Sub SizeBoundsAreInclusiveAndEmptyFileTypesTakeEveryFile()
        Dim oTree As New TestTree
        For Each iSize As Integer In {9, 10, 15, 16}
            oTree.Add("x" & iSize & ".txt", StrDup(iSize, "s"))
            oTree.Add("y" & iSize & ".dat", StrDup(iSize, "s"))
        Next

        Assert.Equal({"x15.txt,y15.dat", "x10.txt,y10.dat"}, oTree.Scan("", alngMin:=10, alngMax:=15))
    End Sub

    <Fact>
    Public Sub IgnoredFolderIsSkippedWithItsSubfolders()
        Dim oTree As New TestTree
        oTree.Add("keep/k1.txt", SAME)
        oTree.Add("k2.txt", SAME)
        oTree.Add("ign/i1.txt", "ignored")
        oTree.Add("ign/deep/i2.txt", "ignored")
        oTree.Add("i3.txt", "ignored")
        SaveSetting(REGAPP, REGSECTION, "ignorepaths", "/nowhere, " & Path.Combine(oTree.ScanRoot, "IGN"))

        Assert.Equal({"k1.txt,k2.txt"}, oTree.Scan("*.txt"))
    End Sub

    <Fact>
    Public Sub NamesMustMatchSplitsSameSizeFilesByName()
        Dim oTree As New TestTree
        oTree.Add("one/a.txt", SAME)
        oTree.Add("two/A.txt", SAME)
        oTree.Add("two/b.txt", SAME)

        Assert.Equal({"A.txt,a.txt"}, oTree.Scan("*.txt", abNamesMustMatch:=True))
        Assert.Equal({"A.txt,a.txt,b.txt"}, oTree.Scan("*.txt"))

        ' A name that differs only by a hyphen must not sort between two equal names.
        oTree = New TestTree
        oTree.Add("x/ab.txt", SAME)
        oTree.Add("y/a-b.txt", SAME)
        oTree.Add("z/ab.txt", SAME)

        Assert.Equal({"ab.txt,ab.txt"}, oTree.Scan("*.txt", abNamesMustMatch:=True))
    End Sub

    <Fact>
    Public Sub SetsOfMoreThanTenGoThroughTheChecksum()
        Dim oTree As New TestTree
        For i As Integer = 1 To 6
            oTree.Add("p" & i & ".txt", SAME)
            oTree.Add("q" & i & ".txt", Left(SAME, 20) & StrDup(Len(SAME) - 20, "q"))
        Next

        Assert.Equal({"p1.txt,p2.txt,p3.txt,p4.txt,p5.txt,p6.txt", "q1.txt,q2.txt,q3.txt,q4.txt,q5.txt,q6.txt"}, oTree.Scan("*.txt"))
    End Sub

    <Fact>
    Public Sub FilesMatchComparesEveryByte()
        Dim oTree As New TestTree
        Dim sText As String = StrDup(12345, "m")
        Dim ofrm As New frmScanStatus
        ofrm.Timer1.Enabled = False
        CancelScan = False

        Assert.True(FilesMatch(NewFile(oTree.Add("m1", sText)), NewFile(oTree.Add("m2", sText)), ofrm))
        Assert.False(FilesMatch(NewFile(oTree.Add("m3", sText)), NewFile(oTree.Add("m4", Left(sText, 12344) & "n")), ofrm))
        ' Nulls count as data: a culture compare would skip them and call these ten bytes the same.
        Assert.False(FilesMatch(NewFile(oTree.Add("z1", "a" & StrDup(9, vbNullChar))), NewFile(oTree.Add("z2", StrDup(9, vbNullChar) & "a")), ofrm))
        ' A file that cannot be opened, such as one another program holds locked, is no match.
        Dim sLocked As String = oTree.Add("m5", sText)
        Using oLock As New FileStream(sLocked, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Assert.False(FilesMatch(NewFile(oTree.Add("m6", sText)), NewFile(sLocked), ofrm))
        End Using
    End Sub

    <Fact>
    Public Sub FilesOver2GBAreComparedAndSummed()
        Dim oTree As New TestTree
        Dim ofrm As New frmScanStatus
        ofrm.Timer1.Enabled = False
        CancelScan = False
        Dim sBig1 As String = oTree.Add("big1", "A")
        Dim sBig2 As String = oTree.Add("big2", "B")
        For Each sFile As String In {sBig1, sBig2}
            ' Sparse, so the files take no room on the disk.
            Using oStream As New FileStream(sFile, FileMode.Open)
                oStream.SetLength(2200000000L)
            End Using
        Next

        Assert.False(FilesMatch(NewFile(sBig1), NewFile(sBig2), ofrm))
        ' Reading all of it takes minutes, so a timer cancels the sum once it is under way.
        Dim oTimer As New Timer
        oTimer.Interval = 1
        AddHandler oTimer.Tick, Sub() CancelScan = True
        oTimer.Start()
        Try
            Assert.Equal(-1.0#, FileChkSum(sBig1, ofrm))
        Finally
            oTimer.Dispose()
            CancelScan = False
            File.Delete(sBig1)
            File.Delete(sBig2)
        End Try
    End Sub

    Private Function NewFile(ByVal asFile As String) As clsFile
        Dim cFile As New clsFile
        cFile.Filename = asFile
        cFile.FileLOF = FileLen(asFile)
        Return cFile
    End Function

    <Fact>
    Public Sub ScanNewPathSavesAndLoadsItsSettingsAndCloseCancels()
        Dim oTree As New TestTree
        maxSetNumber = -1
        Dim oSeen = Drive(Sub() Call New frmScanNewPath().ShowDialog(),
                          Function(oForm As Form, sName As String) As DialogResult
                              If sName = "FolderBrowserDialog" Then Return Pick(oForm, oTree.ScanRoot)
                              With CType(oForm, frmScanNewPath)
                                  .btnBrowse.PerformClick()
                                  .chkSubfolder.Checked = False
                                  .txtFileTypes.Text = "*.txt"
                                  .txtBytesMin.Text = "5"
                                  .txtBytesMax.Text = "100"
                                  .chkFilename.Checked = True
                                  .chkFiledate.Checked = True
                                  .btnStart.PerformClick()
                              End With
                              Return DialogResult.None
                          End Function)
        Assert.Equal({"frmScanNewPath", "FolderBrowserDialog"}, oSeen)
        Assert.False(CancelScan)
        Assert.Equal(oTree.ScanRoot & "|False|*.txt|5|100|True|True", String.Join("|", New Object() {ScanPath, ScanSubfolder, ScanFileTypes, ScanBytesMin, ScanBytesMax, ScanFileNamesMustMatch, ScanFileDatesMustMatch}))

        Dim sLoaded As String = ""
        Drive(Sub() Call New frmScanNewPath().ShowDialog(),
              Function(oForm As Form, sName As String) As DialogResult
                  With CType(oForm, frmScanNewPath)
                      sLoaded = String.Join("|", New Object() {.txtPath.Text, .chkSubfolder.Checked, .txtFileTypes.Text, .txtBytesMin.Text, .txtBytesMax.Text, .chkFilename.Checked, .chkFiledate.Checked})
                      .btnCancel.PerformClick()
                  End With
                  Return DialogResult.None
              End Function)
        Assert.Equal(oTree.ScanRoot & "|False|*.txt|5|100|True|True", sLoaded)
        Assert.True(CancelScan)
    End Sub
End Class
