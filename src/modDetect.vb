Imports System.IO

Module modDetect
    ''' <summary>
    ''' Writes sets of consecutive lines whose key before " &gt; " is equal. asFile must be sorted
    ''' so equal keys are adjacent, as SortDataExact leaves it.
    ''' </summary>
    Public Sub FindExactMatches(ByVal asFile As String)

        'check for previous detected files
        'to prevent two sets of data from being written to same file
        If File.Exists(fileDataExactFound) Then
            'data found will be stored in fileDataExactFound
            Kill(fileDataExactFound)
        End If

        'determine which files are exact matches
        If Not File.Exists(asFile) Then
            ' A missing input ends the call before any file is opened.
            MsgBox("Missing " & asFile & ".  Rescan drive.")
            Return
        End If

        'open sorted descending by length exact file
        hDataExact = FreeFile()
        FileOpen(hDataExact, asFile, OpenMode.Input)

        'open file to store detected files
        hDataExactFound = FreeFile()
        ' Opened in Append mode. The earlier delete makes each run start with an empty report.
        FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Append)

        Dim iSetCount As Integer
        Dim bFirstLineOfSet As Boolean
        Dim sDateLast As String
        Dim sKey As String
        Dim sFilename As String
        Dim sKeyOriginal As String
        Dim sFileOriginalName As String
        Dim sFileOriginalDate As String
        Dim sFileOriginalLOF As String
        Dim sLine As String
        Dim sLOF As String
        Dim siPos As Integer
        Dim sLineParsed As String

        'loop thru hDataExact
        'compare filenames, so keep two variables in memory
        iSetCount = 0
        bFirstLineOfSet = True
        Do While Not EOF(hDataExact)
            'get next line
            sLine = LineInput(hDataExact)

            'get current line's file data
            siPos = InStr(sLine, " > ")
            ' Every line must contain " > ", since a siPos of 0 would make Left fail.
            sKey = Left(sLine, siPos - 1)
            sFilename = Mid(sLine, siPos + 3)

            sLineParsed = sFilename
            sLOF = ""
            sDateLast = ""

            sFilename = ""
            parseFileLOFDate(sLineParsed, sFilename, sLOF, sDateLast)

            'compare this line with the "original" line above
            If sKey = sKeyOriginal Then
                'found exact match

                If bFirstLineOfSet Then
                    'if this is first line of set to print, print original file line
                    iSetCount = iSetCount + 1
                    ' Sets are numbered 1, 2, 3 in order of appearance.
                    PrintLine(hDataExactFound, "#set " & iSetCount)
                    bFirstLineOfSet = False
                    ' The first file of a set is written once with one tab, and its duplicates
                    ' with two.
                    PrintLine(hDataExactFound, vbTab & sFileOriginalName)
                    PrintLine(hDataExactFound, vbTab & sFileOriginalLOF & " " & sFileOriginalDate)
                End If
                'then print the duplicate line data to file
                PrintLine(hDataExactFound, vbTab & vbTab & sFilename)
                PrintLine(hDataExactFound, vbTab & vbTab & sLOF & " " & sDateLast)
            Else
                'not an exact match
                bFirstLineOfSet = True
                'save original line data
                sFileOriginalName = sFilename
                sFileOriginalLOF = sLOF
                sFileOriginalDate = sDateLast
                sKeyOriginal = sKey
            End If
        Loop

        FileClose(hDataExact)
        FileClose(hDataExactFound)

    End Sub

End Module
