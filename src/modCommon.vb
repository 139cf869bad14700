' Holds the settings, file paths and file handles that a duplicate-file scan shares across its
' module-level fields. A scan runs from ProcessDirectories to ProcessDirectory, which walks
' folders and skips ignored paths, then to ProcessFile, which filters by extension, then to
' AnalyzeFile, which checks size bounds, and finally to OutputLine, which writes one keyed line
' per file to the exact data file. SortDataExact then reorders that file so equal keys sit
' together, largest size first. The parse helpers split each line's "path size date" tail back
' into its parts. hDataExact and hErrors must be open for output while a scan runs.
Imports System.IO

Module modCommon
    ''' <summary>
    ''' Normalized ignored folders, each lowercased and ending in exactly one backslash; the
    ''' Collection is 1-based and IgnorePathCount holds its size.
    ''' </summary>
    Public IgnorePaths As Collection
    Public IgnorePathCount As Integer = 0
    ''' <summary>
    ''' Application and section names passed to GetSetting when reading the saved ignore list.
    ''' </summary>
    Public Const REGAPP As String = "DFF2"
    Public Const REGSECTION As String = "Settings"
    Public FolderSelected As String = ""
    Public IgnoreAll As Boolean = False
    Public Count As Integer
    Public tracing As Boolean = False
    Public tracer As Integer = 0

    Public lastTimerSetNumber As Object = -1
    Public currentSetNumber As Integer = 1
    Public maxSetNumber As Integer = -1

    Public oFormScanStatus As frmScanStatus
    Public oImage As System.Drawing.Image
    Public oBitmap As System.Drawing.Bitmap
    Public oColor As System.Drawing.Color

    Public CancelScan As Boolean = False
    Public ScanSubfolder As Boolean = False
    Public ScanPath As String = "C:\"
    ''' <summary>
    ''' Comma-separated wildcard list, matched only on the text after the last dot; spaces are
    ''' removed before matching.
    ''' </summary>
    Public ScanFileTypes As String = "*.doc, *.xls"
    Public ScanBytesMin As Long = 0
    Public ScanBytesMax As Long = 999999999999
    Public ScanFileNamesMustMatch As Boolean = False
    Public ScanFileDatesMustMatch As Boolean = False
    ''' <summary>
    ''' Relative paths, so each resolves against the process's current directory.
    ''' </summary>
    Public fileDataExact As String = ".\dff2exact.txt"
    Public fileDataExactSort As String = ".\dff2exact_sort.txt"
    Public fileErrors As String = ".\dff2errors.txt"
    Public fileTemp As String = ".\dff2temp.txt"
    Public fileDataExactFound As String = ".\dff2exactfound.txt"
    ''' <summary>
    ''' File numbers from FreeFile, shared so that the scan methods can write to files opened
    ''' elsewhere.
    ''' </summary>
    Public hDataExact As Integer
    Public hDataExactSort As Integer
    Public hErrors As Integer
    Public hTemp As Integer
    Public hDataExactFound As Integer


    ''' <summary>
    ''' Rebuilds the ignore list from the saved comma-separated "ignorepaths" value; for example, "
    ''' C:\Temp\ ,D:\x" yields "c:\temp\" and "d:\x\".
    ''' </summary>
    Public Sub BuildIgnorePathsArray()
        Dim i As Integer
        Dim sLine As String
        Dim sTmp As String


        'initialize
        IgnorePaths = New Collection
        IgnorePathCount = 0


        'get the string from the registry
        sLine = GetSetting(REGAPP, REGSECTION, "ignorepaths", "") & ","

        'add each string to the collection
        For i = 1 To Len(sLine)
            ' The comma appended to sLine makes the last entry flush here like every other entry.
            If Mid(sLine, i, 1) = "," Then
                If Not (sTmp Is Nothing) Then
                    'remove "\" from the end of the string
                    sTmp = StripBackSlash(LCase(Trim(sTmp))) & "\"

                    ' A blank entry becomes "\" after normalization, so this test drops it.
                    If Not sTmp = "" And Not sTmp = "\" Then
                        IgnorePaths.Add(sTmp)
                        IgnorePathCount = IgnorePathCount + 1
                    End If
                End If

                ' Resetting to "" instead of Nothing means that later empty entries still reach
                ' the blank test above.
                sTmp = ""
            Else
                sTmp = sTmp & Mid(sLine, i, 1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the text before the last backslash, so "C:\a\b.txt" gives "C:\a"; input with no
    ''' backslash comes back trimmed but otherwise unchanged.
    ''' </summary>
    Public Function PathName(ByVal asFilename As String) As String
        Dim li As Integer

        asFilename = Trim(asFilename)
        For li = Len(asFilename) To 1 Step -1
            If Mid(asFilename, li, 1) = "\" Then
                asFilename = Left(asFilename, li - 1)
                Exit For
            End If
        Next

        Return asFilename
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so "C:\a\b.txt" gives "b.txt".
    ''' </summary>
    Public Function FileName(ByVal asFilename As String) As String
        Dim li As Integer

        asFilename = Trim(asFilename)
        For li = Len(asFilename) To 1 Step -1
            If Mid(asFilename, li, 1) = "\" Then
                asFilename = Mid(asFilename, li + 1)
                Exit For
            End If
        Next

        Return asFilename
    End Function

    ''' <summary>
    ''' Returns the text after the last dot, so "b.tar.gz" gives "gz"; a name with no dot comes back
    ''' whole.
    ''' </summary>
    Public Function FileExtension(ByVal asFilename As String) As String
        Dim li As Integer

        asFilename = Trim(asFilename)
        For li = Len(asFilename) To 1 Step -1
            If Mid(asFilename, li, 1) = "." Then
                asFilename = Mid(asFilename, li + 1)
                Exit For
            End If
        Next

        Return asFilename
    End Function

    ''' <summary>
    ''' Sorts the lines in ascending ordinal order, then writes them in reverse. Because each key
    ''' starts with a 15-digit zero-padded size, the largest files come first and lines with equal
    ''' keys end up next to each other.
    ''' </summary>
    Public Sub SortDataExact()

        'sort data in exact file from longest to shortest
        Dim i As Integer
        Dim sLine As String
        ' Ordinal, so a name that differs only by a hyphen cannot sort between two equal keys.
        Dim srtlst As New SortedList(StringComparer.Ordinal)

        ' Append mode would add to any leftover output, so the old sorted file is removed first.
        If File.Exists(fileDataExactSort) Then
            Kill(fileDataExactSort)
        End If

        hDataExact = FreeFile()
        FileOpen(hDataExact, fileDataExact, OpenMode.Input)

        While Not EOF(hDataExact)
            sLine = LineInput(hDataExact)
            srtlst.Add(sLine, sLine)
        End While

        hDataExactSort = FreeFile()
        FileOpen(hDataExactSort, fileDataExactSort, OpenMode.Append)

        For i = srtlst.Count - 1 To 0 Step -1
            PrintLine(hDataExactSort, srtlst.GetByIndex(i))
        Next

        FileClose(hDataExact)
        FileClose(hDataExactSort)

        ' The sorted file replaces the original under the original name, so readers such as
        ' FindExactMatches need to know only fileDataExact.
        Kill(fileDataExact)
        File.Move(fileDataExactSort, fileDataExact)
    End Sub

    ''' <summary>
    ''' hErrors must already be open for output, or PrintLine fails.
    ''' </summary>
    Public Sub OutputError(ByVal asFile As String, ByVal asMessage As String)
        'output error to file
        PrintLine(hErrors, asFile & " > " & asMessage)
    End Sub

    ''' <summary>
    ''' Writes "key &gt; path size date". The key is the size padded to 15 digits, followed by the
    ''' lowercase name when names must match and by the MM/dd/yyyy date when dates must match. Lines
    ''' compare equal only if all active parts agree.
    ''' </summary>
    Public Sub OutputLine(ByVal asFile As String, ByVal adBytes As Double, ByVal adDate As Date)
        'output data line to file
        Dim sDate As String
        Dim sLine As String
        Dim sFilename As String
        sFilename = ""
        sDate = ""
        ' Mono returns scanned paths with "/"; everything after the scan splits and joins on "\".
        asFile = Replace(asFile, "/", "\")

        If ScanFileDatesMustMatch Then
            sDate = Format(adDate, "MM/dd/yyyy")
        End If

        If ScanFileNamesMustMatch Then
            sFilename = LCase(FileName(asFile))
        End If

        ' For 1234 bytes with both options off, the key is "000000000001234", and the tail "path
        ' 1234 date" is what parseFileLOFDate later reads from the right.
        sLine = Format(adBytes, "000000000000000") & sFilename & sDate & " > " & asFile & " " & Format(adBytes, "0") & " " & Format(adDate, "d")
        PrintLine(hDataExact, sLine)
    End Sub

    ''' <summary>
    ''' Each argument may be a file, which is analyzed directly, or a folder, which is walked;
    ''' Nothing entries are skipped.
    ''' </summary>
    Public Sub ProcessDirectories(ByVal args() As String, ByRef aFrmStatus As frmScanStatus)
        'loop thru each directory in array
        'and process the files in it
        Dim sDirectory As String

        ' A bare drive such as "C:" is given a trailing backslash so that it names the root of the
        ' drive rather than the current directory on that drive.
        For Each sDirectory In args
            If sDirectory Is Nothing Then
                'ignore blank input array entry
            Else
                'determine if directory has a backslash on end of string
                'if not, put a backslash at the end of the string
                If Right(sDirectory, 1) = ":" Then
                    sDirectory = sDirectory & "\"
                End If

                'process directory
                If System.IO.File.Exists(sDirectory) Then
                    ProcessFile(sDirectory, aFrmStatus)
                Else
                    If System.IO.Directory.Exists(sDirectory) Then
                        ProcessDirectory(sDirectory, aFrmStatus)
                    Else
                        System.Console.WriteLine("{0} is not a valid file or directory.", sDirectory)
                    End If

                    'user cancelled the scan
                    If CancelScan Then
                        ' Cancellation is checked only after folder or invalid entries; a single
                        ' file argument always moves on to the next entry.
                        Exit For
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes at most one trailing backslash, so "c:\\" becomes "c:\".
    ''' </summary>
    Public Function StripBackSlash(ByVal asInput As String) As String
        If Not (asInput Is Nothing) Then
            'check if last character is a backslash
            If Len(asInput) > 0 AndAlso Mid(asInput, Len(asInput), 1) = "\" Then
                asInput = Mid(asInput, 1, Len(asInput) - 1)
            End If
            Return asInput
        Else

        End If
    End Function

    ''' <summary>
    ''' Analyzes this folder's files first, then its subfolders when ScanSubfolder is set. The
    ''' folder path is normalized the same way as the ignore list so that the two compare directly.
    ''' </summary>
    Private Sub ProcessDirectory(ByVal targetDirectory As String, ByRef aFrmStatus As frmScanStatus)
        Dim bProcess As Boolean = True
        Dim fileEntries() As String
        Dim sFileEntry As String
        Dim li As Integer
        Dim sPath
        Dim subdirectoryEntries() As String
        Dim subdirectory As String

        If IgnorePathCount > 0 Then
            sPath = StripBackSlash(LCase(Trim(targetDirectory))) & "\"
            For li = 1 To IgnorePathCount
                If IgnorePaths.Item(li) = sPath Then
                    'do not process folder
                    bProcess = False
                    Exit For
                End If
            Next
        End If

        'process directory
        If bProcess Then
            ' An exception, such as denied access, is logged with the folder name and ends the
            ' work on this folder only; subfolder calls catch their own errors, so a sibling
            ' folder still gets scanned.
            Try
                fileEntries = Directory.GetFiles(targetDirectory)

                'process all files in directory
                Application.DoEvents()
                For Each sFileEntry In fileEntries
                    ProcessFile(sFileEntry, aFrmStatus)
                    If CancelScan Then
                        Exit Sub
                    End If
                Next

                'recurse into subdirectories of this directory
                If ScanSubfolder Then
                    ' On cancel, each recursion level returns at once, and the parent sees
                    ' CancelScan and returns as well.
                    subdirectoryEntries = Directory.GetDirectories(targetDirectory)
                    For Each subdirectory In subdirectoryEntries
                        ProcessDirectory(subdirectory, aFrmStatus)
                        If CancelScan Then
                            Exit Sub
                        End If
                    Next
                End If
            Catch ex As Exception
                OutputError("ProcessDirectory(" & targetDirectory & ")", ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Collects the characters after the last dot by scanning backward; for "C:\a\Report.DOC" this
    ''' gives "doc", which matches ".doc," in "*.doc,*.xls,".
    ''' </summary>
    Private Sub ProcessFile(ByVal path As String, ByRef aFrmStatus As frmScanStatus)
        Dim sExt As String
        Dim li As Integer

        'get filetype extension
        For li = Len(path) To 1 Step -1
            If Mid(path, li, 1) = "." Then
                Exit For
            Else
                sExt = Mid(path, li, 1) & sExt
            End If
        Next

        'compare extension to wanted filetypes
        'case insensitive
        sExt = LCase(Trim(sExt))
        ' An empty ScanFileTypes accepts every file. The comma after each type keeps an extension
        ' "do" from passing against "*.doc".
        If ScanFileTypes = "" Or InStr(Replace(LCase(ScanFileTypes), " ", "") & ",", "." & sExt & ",") > 0 Then
            AnalyzeFile(path, aFrmStatus)
        End If
    End Sub

    ''' <summary>
    ''' Measures the file's length through a shared read-only binary open, so files that other
    ''' programs hold open can still be sized.
    ''' </summary>
    Private Sub AnalyzeFile(ByVal asFile As String, ByRef aFrmStatus As frmScanStatus)
        Dim lnLengthOfFile As Double
        Dim dDate As Date
        Dim hFile As Integer 'file handle

        ' Updates the global status form, not the aFrmStatus argument; DoEvents keeps the window
        ' responsive during long scans.
        oFormScanStatus.Text = Count & " files found"
        oFormScanStatus.lblPath.Text = asFile
        System.Windows.Forms.Application.DoEvents()

        'analyze the file & add to collection/array
        Try
            lnLengthOfFile = 0

            'get length of file
            hFile = FreeFile()
            FileOpen(hFile, asFile, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
            lnLengthOfFile = LOF(hFile)
            FileClose(hFile)

            'is this file within bounds??
            If lnLengthOfFile >= ScanBytesMin And lnLengthOfFile <= ScanBytesMax Then
                'add file to array
                dDate = File.GetCreationTime(asFile)
                ' The size bounds are inclusive. Only files written here raise Count, and a file
                ' that fails to open or measure is silently skipped.
                OutputLine(asFile, lnLengthOfFile, dDate)
                Count = Count + 1
            End If
        Catch ex As System.Exception
        End Try
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Splits a "path size date" string from the right: characters up to the first space form the
    ''' date, characters up to the second space form the size, and everything left, spaces included,
    ''' forms the file name.
    ''' </summary>
    Public Function parseFileLOFDate(ByVal asLine As String, ByRef asFilename As String, _
                     ByRef asLOF As String, ByRef asDate As String)
        'parse caller line into its components
        Dim lnPos As Long
        Dim sChar As String
        Dim liStage As Integer = 0

        ' Characters are prepended to the ByRef outputs, so callers must clear them first;
        ' FindExactMatches sets them to "" for this reason.
        For lnPos = Len(asLine) To 1 Step -1
            sChar = Mid(asLine, lnPos, 1)

            'ignore tabs
            If Asc(sChar) < 32 Then Continue For

            ' For vbTab & "C:\my docs\a.doc 1234 D", the result is date "D", size "1234" and name
            ' "C:\my docs\a.doc", with the tab dropped.
            Select Case liStage
                Case 0 'date
                    If sChar = " " Then
                        liStage = liStage + 1
                        'go to LOF
                        'and don't add the space
                    Else
                        asDate = sChar & asDate
                    End If
                Case 1 'file length
                    If sChar = " " Then
                        liStage = liStage + 1
                        'go to Filename
                        'and don't add the space
                    Else
                        asLOF = sChar & asLOF
                    End If
                Case 2 'filename
                    ' Once in stage 2, spaces are kept, so a path that contains spaces stays
                    ' whole.
                    asFilename = sChar & asFilename
            End Select
        Next

    End Function

    ''' <summary>
    ''' Removes every character below code 32, not just tabs, and keeps all other characters in
    ''' order.
    ''' </summary>
    Public Function stripTabs(ByVal asLine As String)
        Dim lnPos As Long
        Dim sLine As Object

        For lnPos = 1 To Len(asLine)

            'ignore tabs
            If Asc(Mid(asLine, lnPos, 1)) < 32 Then Continue For

            sLine = sLine & Mid(asLine, lnPos, 1)
        Next

        Return sLine
    End Function

    ''' <summary>
    ''' Uses the same right-to-left split as parseFileLOFDate but stops after the size, for lines
    ''' that hold only "size date".
    ''' </summary>
    Public Function parseLine(ByVal asLine As String, ByRef asLOF As String, ByRef asDate As String)
        Dim lnPos As Long
        Dim sChar As String
        Dim liStage As Integer = 0

        For lnPos = Len(asLine) To 1 Step -1
            sChar = Mid(asLine, lnPos, 1)
            'ignore tabs
            If Asc(sChar) < 32 Then Continue For

            Select Case liStage
                Case 0 'date
                    If sChar = " " Then
                        liStage = liStage + 1
                        'go to LOF
                        'and don't add the space
                    Else
                        asDate = sChar & asDate
                    End If
                Case 1 'file length
                    If sChar = " " Then
                        liStage = liStage + 1
                        ' The second space marks the end of the size, and nothing before it is
                        ' needed.
                        Exit For
                    Else
                        asLOF = sChar & asLOF
                    End If
            End Select
        Next

    End Function

End Module
