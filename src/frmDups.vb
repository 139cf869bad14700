' Shows the duplicate-file sets stored in a shared data file one set at a time, and lets the user
' open, delete, move or ignore files in the set shown. The data file is a run of "#set N" header
' lines, each followed by pairs of lines: a file path and a stats line holding size and date.
' PopulateListbox reads that file to fill the list view for currentSetNumber, and starts a new
' scan when the file is nearly empty. The scroll bar, Page Up/Down and a timer that compares
' currentSetNumber with lastTimerSetNumber all trigger reloads. Delete, move and ignore rewrite
' the data file through IgnoreSet, which drops the current set and renumbers the rest, or through
' IgnoreFiles with a list, which drops single files. They then set lastTimerSetNumber to -1 so the
' next timer tick reloads.
Option Strict Off
Option Explicit On 
Imports System.IO

Public Class frmDups
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True while the Load handler runs, so the view combo's change handler does not force a timer
    ''' reload during setup.
    ''' </summary>
    Private PageIsLoading As Boolean = True
    ''' <summary>
    ''' Blocks re-entry into PopulateListbox; it is cleared before a normal return and before the
    ''' method calls itself.
    ''' </summary>
    Private Populating As Boolean = False

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Fills the list view with the files of set currentSetNumber and, when maxSetNumber is -1,
    ''' finds the highest set number to size the scroll bar. abForceScan decides whether an empty
    ''' data file leads to a new scan or only to an empty list.
    ''' </summary>
    Private Sub PopulateListbox(ByVal abForceScan As Boolean)

        ' Read in the size of the temp file containing duplicate sets
        ' If the file is nearly empty
        ' then find duplicate files again
        ' and populate the listbox
        ' else
        ' No need to find duplicate files again, just populate the listbox

        Dim line As String
        Dim iSetNumber As Integer, sPath As String
        Dim iBytes As Integer = 0
        Dim oListViewItem As ListViewItem
        Dim oListSubitem As ListViewItem.ListViewSubItem
        Dim i As Integer


        StopPopulateListView = False
        ' A call made while another load is still running returns here without touching the
        ' controls.
        If Populating Then Exit Sub
        Populating = True

        ' These controls stay disabled on every early exit below and are enabled again only once
        ' the data file is known to hold sets.
        Me.listViewSet.Enabled = False
        Me.btnDelete.Enabled = False
        Me.btnIgnore.Enabled = False
        Me.cboView.Enabled = False

        Me.btnMove.Enabled = False


        Me.lblScroll.Visible = False
        ' This still uses the old scroll maximum; the label is rebuilt further down once a full
        ' read has recounted the sets.
        Me.lblScroll.Text = "Set " & currentSetNumber & " of " & Me.HScrollBar1.Maximum

        Me.lblDupHeading.Visible = False

        ' The file is opened only so LOF can give its length in bytes, then it is closed at once;
        ' a missing file leaves iBytes at 0.
        hDataExactFound = FreeFile()
        If File.Exists(fileDataExactFound) Then
            FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            iBytes = LOF(hDataExactFound)
            FileClose(hDataExactFound)
        End If

        If StopPopulateListView Then
            Exit Sub
        End If

        ' Fewer than 20 bytes is taken to mean there are no sets, so a missing or nearly empty
        ' file both lead here.
        If iBytes < 20 Then ' rescan all the paths
            Me.listViewSet.Items.Clear()
            Me.imageListSetSmall.Images.Clear()
            Me.imageListSetLarge.Images.Clear()

            ' Only the Load handler and the scan menu pass True; every other caller just gets an
            ' empty list.
            If Not abForceScan Then
                Populating = False
                Exit Sub
            End If

            Me.HScrollBar1.Visible = False
            Me.listViewSet.Items.Clear()
            MsgBox("No duplicate files have been found.  Click OK to begin a new search.", MsgBoxStyle.OkOnly, "DFF")
            ' With no license and an expired trial, the message is shown but no scan starts.
            If Licensed = False And TrialExpired = True Then
                Populating = False
                Exit Sub
            End If
            Dim oScanPath As New frmScanNewPath
            oScanPath.ShowDialog()
            ' The scan status dialog runs only when CancelScan is not set after the path dialog
            ' closes.
            If Not CancelScan Then
                oFormScanStatus = New frmScanStatus
                oFormScanStatus.ShowDialog()
            End If
            ' Populating is cleared first so the guard does not block the recursive call. Passing
            ' False means that if the new scan also finds nothing, the list stays empty instead of
            ' prompting again.
            Populating = False
            PopulateListbox(False)
            Exit Sub
        End If

        Me.HScrollBar1.Enabled = True

        Me.listViewSet.Enabled = True
        Me.btnDelete.Enabled = True
        Me.btnIgnore.Enabled = True
        Me.cboView.Enabled = True
        Me.btnMove.Enabled = True
        Me.HScrollBar1.Visible = True
        Me.lblScroll.Visible = True


        ' The file is reopened for reading; if it disappeared after the size check, the method
        ' returns and leaves the list empty.
        hDataExactFound = FreeFile()
        If File.Exists(fileDataExactFound) Then
            FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Else

            Populating = False
            Exit Sub
        End If
        i = 0
        Me.listViewSet.Items.Clear()
        ' Have to reload the iconlist each time we repopulate the listbox to remove orphan icons
        Me.imageListSetSmall.Images.Clear()
        Me.imageListSetLarge.Images.Clear()
        ' The default icon listed first in the iconlist
        Me.imageListSetSmall.Images.Add(Me.Icon) ' It needs 16x16
        Me.imageListSetLarge.Images.Add(Me.Icon)

        ' Starts at -1 so any lines before the first header never match a set number from 1
        ' upward.
        iSetNumber = -1

        While Not EOF(hDataExactFound) And Not StopPopulateListView

            line = LineInput(hDataExactFound)
            ' Val reads the digits after "#set ", so "#set 12" gives 12.
            If Mid(line, 1, 5) = "#set " Then
                iSetNumber = Val(Mid(line, 6))

                ' If maxsetnumber = -1 then we are looking for the highest set number
                If maxSetNumber = -1 Then
                Else

                    ' Is the set numbered higher than the current set?  Yes? abort this
                    If iSetNumber > currentSetNumber Then Exit While
                End If

                ' With maxSetNumber at -1 the whole file is read, so iSetNumber ends as the last set
                ' number. Otherwise reading stops at the first higher set, which relies on the
                ' renumbering in IgnoreSet and IgnoreFiles keeping sets in ascending order.
            Else
                ' We've found the set.  Retrieve each file
                If iSetNumber = currentSetNumber Then

                    Dim sDate As String
                    Dim sExt As String
                    Dim sLOF As String
                    sPath = ""
                    sLOF = ""
                    sDate = ""

                    ' Each file takes two lines: the path line with its tabs removed, and a stats
                    ' line that parseLine splits into size and date text. Reading the second line
                    ' here keeps the loop lined up on path lines.
                    sPath = stripTabs(line)
                    line = LineInput(hDataExactFound)
                    parseLine(line, sLOF, sDate)

                    ' An exception while building the item skips only that file; the loop carries
                    ' on with the next pair.
                    Try

                        oListViewItem = New ListViewItem

                        oListViewItem.Text = FileName(sPath)

                        ' this is a time-consuming step.
                        ' Files without an extension get the default icon
                        sExt = FileExtension(sPath)
                        ' Icon index 0 is the form icon added above. Each file with an extension
                        ' appends one icon to both lists and takes the next index. For a.txt, b
                        ' and c.doc the indexes are 1, 0 and 2.
                        If sExt = "" Then
                            oListViewItem.ImageIndex = 0
                        Else
                            imageListSetSmall.Images.Add(clsIcon.GetDefaultIcon(sPath, clsIcon.IconSize.SmallIcon, ""))
                            imageListSetLarge.Images.Add(clsIcon.GetDefaultIcon(sPath, clsIcon.IconSize.LargeIcon, ""))
                            i += 1
                            oListViewItem.ImageIndex = i
                        End If

                        oListSubitem = New ListViewItem.ListViewSubItem

                        ' Column 1 holds the folder; the open, delete, move and ignore handlers
                        ' rebuild the full path as this text, a backslash and the item text.
                        oListSubitem.Text = PathName(sPath)
                        oListViewItem.SubItems.Add(oListSubitem)

                        oListSubitem = New ListViewItem.ListViewSubItem

                        ' Shows the size with thousands separators, e.g. "1234567" becomes
                        ' "1,234,567" and "0" stays "0".
                        oListSubitem.Text = Format(Val(sLOF), "###,##0")
                        oListViewItem.SubItems.Add(oListSubitem)

                        oListSubitem = New ListViewItem.ListViewSubItem

                        oListSubitem.Text = sDate
                        oListViewItem.SubItems.Add(oListSubitem)

                        Me.listViewSet.Items.Add(oListViewItem)
                    Catch

                    End Try


                    Me.picMain.Image = Nothing
                    oImage = Nothing
                    Try
                        Me.picMain.Image.Dispose()
                        oImage.Dispose()
                    Catch ex As Exception

                    End Try

                End If
            End If

        End While
        FileClose(hDataExactFound)

        If StopPopulateListView Then
            Exit Sub
        End If


        ' After a full read, the last header number becomes both maxSetNumber and the top of the
        ' scroll range. With headers 1 to 7 the range is 1 to 7.
        If maxSetNumber = -1 Then
            maxSetNumber = iSetNumber
            Me.HScrollBar1.Minimum = 1
            Me.HScrollBar1.Maximum = maxSetNumber

            ' This increments +1 - -1 each time the arrows
            Me.HScrollBar1.SmallChange = 1
            ' This increments or decrements when clicking to the right or left of the up/down bar
            If maxSetNumber < 10 Then
                Me.HScrollBar1.LargeChange = 1
            Else
                Me.HScrollBar1.LargeChange = 1

            End If

            Me.lblScroll.Text = "Set " & currentSetNumber & " of " & Me.HScrollBar1.Maximum
        End If

        ' Keeps the current set inside the range after sets are removed. Example: ignoring set 5
        ' of 5 leaves 4 sets, so 5 becomes 4.
        If currentSetNumber > Me.HScrollBar1.Maximum Then
            currentSetNumber = Me.HScrollBar1.Maximum
        End If

        Me.HScrollBar1.Value = currentSetNumber


        ' The position is stored with the VB settings store, so the Load handler can return to the
        ' same set next time.
        SaveSetting("DFF2", "Settings", "currentsetnumber", currentSetNumber)

        Populating = False

    End Sub

    Private Sub frmDups_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PageIsLoading = True

        Dim sView As String
        ' On first run there is no stored value, so the view defaults to "details".
        sView = GetSetting("DFF2", "Settings", "listview.view", "details")
        Me.cboView.Text = sView
        ChangeView(sView)

        ' Val turns the stored text back into a number; with no stored value it starts at set 1.
        currentSetNumber = Val(GetSetting("DFF2", "Settings", "currentsetnumber", "1"))

        ' True here means an empty data file at startup goes straight to a new scan.
        PopulateListbox(True)
        ' The timer reloads the list after the key commands and a change of view.
        Me.Timer1.Enabled = True
        PageIsLoading = False

    End Sub

    ''' <summary>
    ''' The title bar shows the full path of the first selected file, built from the folder column
    ''' and the item text.
    ''' </summary>
    Private Sub listViewSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listViewSet.SelectedIndexChanged

        If Me.listViewSet.SelectedItems.Count > 0 Then

            Dim sPath As String
            Dim sFilename As String
            sFilename = Me.listViewSet.SelectedItems.Item(0).Text
            sPath = Me.listViewSet.SelectedItems.Item(0).SubItems(1).Text
            Debug.WriteLine(sPath & sFilename)
            Me.Text = sPath & "\" & sFilename
        End If
    End Sub

    Private Sub ChangeView(ByVal asView As String)
        ' LCase lets the mixed-case menu captions and the lowercase saved value both match. Any
        ' other text, "details" included, falls through to Details.
        Select Case LCase(asView)
            Case "list" : Me.listViewSet.View = View.List
            Case "small icons" : Me.listViewSet.View = View.SmallIcon
            Case "large icons" : Me.listViewSet.View = View.LargeIcon
            Case Else : Me.listViewSet.View = View.Details
        End Select

    End Sub

    Private Sub btnNextSet_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        currentSetNumber += 1
        If currentSetNumber > maxSetNumber Then currentSetNumber = maxSetNumber

    End Sub

    Private Sub btnPrevSet_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        currentSetNumber -= 1
        If currentSetNumber < 1 Then currentSetNumber = 1

    End Sub

    Private Sub cboView_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboView.SelectedIndexChanged
        ChangeView(Me.cboView.Text)
        ' The view is saved in lowercase; ChangeView lowercases its argument anyway.
        SaveSetting("DFF2", "Settings", "listview.view", LCase(Me.cboView.Text))
        ' -1 differs from every set number, so the next timer tick reloads the list in the new
        ' view.
        If Not PageIsLoading Then lastTimerSetNumber = -1

    End Sub

    Private Sub listViewSet_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listViewSet.DoubleClick
        OpenFiles()
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The shared stop flag is raised so any load that checks it stops. PopulateListbox clears
        ' it again as it starts loading the set under the thumb.
        StopPopulateListView = True

        currentSetNumber = Me.HScrollBar1.Value
        PopulateListbox(False)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' DeleteFiles has already rewritten the data file, so this reload shows the set without
        ' the removed files.
        DeleteFiles()
        PopulateListbox(False)

    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' A reload happens only when the set number changed since the last tick, or after a
        ' handler reset lastTimerSetNumber to -1.
        If currentSetNumber <> lastTimerSetNumber Then
            lastTimerSetNumber = currentSetNumber
            PopulateListbox(False)
        End If
    End Sub

    Private Sub mnuScanNewPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScanNewPath.Click
        ' Scanning is refused only when the program is unlicensed and the trial has expired; the
        ' other menus keep working.
        If Licensed = False And TrialExpired = True Then
            MsgBox("Your 15 day trial has expired.  Please order a license from www.melnorix.com to get your license #.  Your license # will unlock the software for unlimited use.", MsgBoxStyle.OkOnly, "Info")
            Exit Sub

        End If

        Dim oScanPath As New frmScanNewPath
        oScanPath.ShowDialog()

        If Not CancelScan Then

            Me.listViewSet.Items.Clear()
            oFormScanStatus = New frmScanStatus
            ' The status form gets a reference to this form before it is shown modally.
            oFormScanStatus.ofrmDups = Me
            oFormScanStatus.ShowDialog()
        End If
        ' The list is reloaded whether or not the scan was cancelled; True means an empty result
        ' prompts for another scan.
        PopulateListbox(True)

    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Me.Close()
    End Sub

    Private Sub btnIgnore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIgnore.Click
        ' IgnoreAll makes IgnoreFiles drop the whole set no matter what is selected; IgnoreFiles
        ' clears it again.
        IgnoreAll = True
        IgnoreFiles()
        PopulateListbox(False)

    End Sub

    ''' <summary>
    ''' Drops one set from the data file by copying every other set to a temp file, numbering the
    ''' copies 1, 2, 3 in file order. The temp file then replaces the data file. Sets are matched
    ''' against currentSetNumber; the argument is used only for the last-set check below.
    ''' </summary>
    Private Sub IgnoreSet(ByVal aiSetNumber As Integer)
        Dim iTotalSets As Integer
        Dim line As String

        ' Just finished an old set of duplicates.  It's going to be erased.  So move the one before it to
        ' the visible one.
        If aiSetNumber = maxSetNumber Then
            ' When the set being dropped is the highest one and it is also set 1, nothing else
            ' remains. The data file is deleted, and the next load sees 0 bytes.
            aiSetNumber = aiSetNumber - 1
            If aiSetNumber < 1 Then
                If File.Exists(fileDataExactFound) Then
                    Kill(fileDataExactFound)
                End If

                lastTimerSetNumber = -1
                Exit Sub
            End If
        End If

        ' Create a blank temp file to retain the unprocessed sets
        hTemp = FreeFile()
        ' Any earlier temp file is removed so output starts empty.
        If File.Exists(fileTemp) Then Kill(fileTemp)

        FileOpen(hTemp, fileTemp, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

        ' Copy each line of the temp file from section of sets minus the set being deleted.
        hDataExactFound = FreeFile()
        FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Dim bCopyLine As Boolean = True
        Dim iTempSetNumber As Integer = -1
        iTotalSets = 0

        While Not EOF(hDataExactFound)
            line = LineInput(hDataExactFound)
            If Mid(line, 1, 5) = "#set " Then
                bCopyLine = True
                iTempSetNumber = Val(Mid(line, 6))
                ' Renumbering closes the gap. With sets 1, 2, 3 and current set 2, set 1 is
                ' written as "#set 1", set 2 is skipped and set 3 is written as "#set 2".
                If iTempSetNumber = currentSetNumber Then ' If this is the current set, exclude it from the temp file
                    bCopyLine = False
                Else
                    iTotalSets += 1
                    PrintLine(hTemp, "#set " & iTotalSets)
                End If

            Else

                If bCopyLine Then
                    PrintLine(hTemp, line)
                End If


            End If
        End While
        FileClose(hTemp)
        FileClose(hDataExactFound)
        ' The old data file must be gone before Rename can move the temp file into its place.
        If File.Exists(fileDataExactFound) Then
            Kill(fileDataExactFound)
        End If
        Rename(fileTemp, fileDataExactFound)

        ' The next PopulateListbox then reads the whole file to recount the sets and reset the
        ' scroll range.
        maxSetNumber = -1 ' You're not really sure what the new highest setnumber will be
        lastTimerSetNumber = -1
    End Sub

    ''' <summary>
    ''' Rewrites the data file without the files named in asFileList. That list holds paths, each
    ''' wrapped as "*path*". Sets keep their order and are renumbered as they are written.
    ''' </summary>
    Private Sub IgnoreFiles(ByVal asFileList As String)
        ' Get the first two lines of the set to check against our list of files to not return when searching for duplicate files

        ' Create a blank temp file to retain the unprocessed sets
        ' Copy each set to the temp file, leaving out the listed files

        Dim line, sFile, sStats As String

        ' Both the list and each path read from the file are lowercased, so the match ignores
        ' case.
        asFileList = LCase(asFileList)
        ' Create a blank temp file to retain the unprocessed sets
        hTemp = FreeFile()
        If File.Exists(fileTemp) Then Kill(fileTemp)
        FileOpen(hTemp, fileTemp, OpenMode.Output, OpenAccess.Write, OpenShare.Shared)

        ' Copy each line of the temp file from section of sets minus the files being removed.
        hDataExactFound = FreeFile()
        FileOpen(hDataExactFound, fileDataExactFound, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Dim iTotalSets As Integer = 0

        Dim iCount As Integer

        iCount = 0
        sStats = ""
        sFile = ""
        iTotalSets = 0
        While Not EOF(hDataExactFound)

            line = LineInput(hDataExactFound)
            If Mid(line, 1, 5) = "#set " Then
                ' The choice to write a header depends on the set before it. Example: if every
                ' file of set 1 is removed, its "#set 1" is already written and "#set 2" is
                ' skipped, so set 2's files end up under "#set 1".
                If iCount > 0 Or iTotalSets = 0 Then ' if iCount = 0, then the set is entirely comprised of deleted files.  Don't copy anything
                    iTotalSets += 1
                    PrintLine(hTemp, "#set " & iTotalSets)
                End If
                iCount = 0

            Else

                sFile = Trim(stripTabs(line))
                ' The stats line is read along with its path so that a removed file loses both of
                ' its lines.
                sStats = LineInput(hDataExactFound)

                ' Wrapping in asterisks makes InStr match whole paths. "*c:\a\x.txt*" is found in
                ' " *c:\a\x.txt* " but not in " *c:\a\x.txt.bak* ".
                sFile = "*" & LCase(sFile) & "*"
                If InStr(asFileList, sFile) = 0 Then
                    iCount += 1
                    PrintLine(hTemp, line)
                    PrintLine(hTemp, sStats)
                End If

            End If
        End While
        FileClose(hTemp)
        FileClose(hDataExactFound)
        If File.Exists(fileDataExactFound) Then
            Kill(fileDataExactFound)
        End If
        Rename(fileTemp, fileDataExactFound)

        ' display info
        lastTimerSetNumber = -1
    End Sub

    Private Sub mnuPopupOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupOpen.Click
        OpenFiles()
    End Sub

    Private Sub mnuPopupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupDelete.Click
        DeleteFiles()
        PopulateListbox(False)

    End Sub

    Private Sub mnuPopupMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupMove.Click
        MoveFiles()
        PopulateListbox(False)
    End Sub

    Private Sub mnuPopupIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPopupIgnore.Click
        IgnoreFiles()
        PopulateListbox(False)

    End Sub

    ''' <summary>
    ''' Decides whether the user's ignore command drops the whole current set or only the selected
    ''' files, then calls the matching rewrite.
    ''' </summary>
    Private Sub IgnoreFiles()
        Dim sFilename As String
        Dim sPath As String
        Dim i As Integer
        Cursor = Cursors.WaitCursor

        ' The whole set is dropped when IgnoreAll is set, when nothing is selected, or when every
        ' file is selected.
        If IgnoreAll = True Or Me.listViewSet.SelectedItems.Count = 0 Or Me.listViewSet.SelectedItems.Count = Me.listViewSet.Items.Count Then
            IgnoreAll = False
            IgnoreSet(currentSetNumber)
        Else
            Dim sSelectedFiles As String
            For i = 0 To Me.listViewSet.SelectedItems.Count - 1
                sFilename = Trim(Me.listViewSet.SelectedItems.Item(i).Text)
                sPath = Me.listViewSet.SelectedItems.Item(i).SubItems(1).Text
                ' Builds the list that IgnoreFiles(list) searches, e.g. " *C:\dir\a.txt*
                ' *C:\dir\b.txt* ".
                sSelectedFiles &= " *" & sPath & "\" & sFilename & "* "
            Next

            ' Ignoring all but one file leaves no duplicate pair. Example: with 3 files and 2
            ' selected, 2 >= 3 - 1, so the whole set goes.
            If Me.listViewSet.SelectedItems.Count >= Me.listViewSet.Items.Count - 1 Then
                IgnoreSet(currentSetNumber)
            Else

                IgnoreFiles(sSelectedFiles)
            End If

        End If
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Asks for confirmation, deletes each selected file, and then removes the deleted files from
    ''' the data file. The whole set is removed when too few files remain in it.
    ''' </summary>
    Private Sub DeleteFiles()
        Dim sFilename As String
        Dim sPath As String
        Dim i As Integer
        Dim sSuccessfulDeleteFileList As String
        Dim ex As Exception
        Dim iDeletedFiles As Integer
        Cursor = Cursors.WaitCursor

        If Me.listViewSet.SelectedItems.Count = 0 Then
            MsgBox("Click on the files you want to delete.", MsgBoxStyle.OkOnly, "Info")
            Cursor = Cursors.Default
            Exit Sub

        End If
        If MsgBox("Delete " & Me.listViewSet.SelectedItems.Count & " files?", MsgBoxStyle.YesNo, "Question") = MsgBoxResult.No Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        iDeletedFiles = 0
        sSuccessfulDeleteFileList = ""

        For i = 0 To Me.listViewSet.SelectedItems.Count - 1
            sFilename = Me.listViewSet.SelectedItems.Item(i).Text
            sPath = Me.listViewSet.SelectedItems.Item(i).SubItems(1).Text
            Try
                '' Remove the read-only attribute if it exists
                File.SetAttributes(sPath & "\" & sFilename, FileAttributes.Normal)
                File.Delete(sPath & "\" & sFilename)
                ' Only deletes that succeed are listed, so a failed file stays in the set.
                sSuccessfulDeleteFileList &= " *" & sPath & "\" & sFilename & "* "
                iDeletedFiles += 1

            Catch ex

                MsgBox("Error deleting file '" & sPath & "\" & sFilename & "'. " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Error")
            End Try
        Next

        ' At most one file left means the set is no longer a duplicate. Example: 3 files with 2
        ' deleted leaves 1, so the set is dropped; 4 files with 2 deleted keeps the other 2.
        If Me.listViewSet.Items.Count - iDeletedFiles <= 1 Then
            IgnoreSet(currentSetNumber)
        Else

            IgnoreFiles(sSuccessfulDeleteFileList)
        End If

        ' Makes the timer reload the list as well as the caller's own PopulateListbox call.
        lastTimerSetNumber = -1
        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' Opens only the first selected file. Process.Start with a file path launches whatever program
    ''' the system has linked to that file type.
    ''' </summary>
    Private Sub OpenFiles()
        Dim sFilename As String
        Dim sPath As String

        If Me.listViewSet.SelectedItems.Count > 0 Then
            sFilename = Me.listViewSet.SelectedItems.Item(0).Text
            sPath = Me.listViewSet.SelectedItems.Item(0).SubItems(1).Text
            Try
                System.Diagnostics.Process.Start(sPath & "\" & sFilename)
            Catch ex As Exception
                MsgBox("You do not appear to have software loaded that can edit this file.", , "Info")
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Moves the selected files into a folder the user picks. Files that moved are then taken out
    ''' of the data file, with the same at-most-one-left rule as DeleteFiles.
    ''' </summary>
    Private Sub MoveFiles()
        Dim sFilename As String
        Dim sPath As String
        Dim sNewPath As String
        Dim i As Integer
        Dim ex As Exception

        Cursor = Cursors.WaitCursor

        If Me.listViewSet.SelectedItems.Count = 0 Then
            MsgBox("Click on the files you want to move.", MsgBoxStyle.OkOnly, "Info")
            Cursor = Cursors.Default
            Exit Sub

        End If

        ' An empty result from SelectPath means no folder was chosen, and the move is abandoned.
        sNewPath = SelectPath("")

        If sNewPath = "" Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        If MsgBox("Move file(s) to '" & sNewPath & "'?", MsgBoxStyle.YesNo, "Question") = MsgBoxResult.No Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Dim iSuccessCount As Integer = 0
        Dim sSuccessfulMoveFileList As String = ""
        For i = 0 To Me.listViewSet.SelectedItems.Count - 1
            sFilename = Me.listViewSet.SelectedItems.Item(i).Text
            sPath = Me.listViewSet.SelectedItems.Item(i).SubItems(1).Text

            Try
                ' Rename moves the file under the same name into the new folder. If it throws, for
                ' example because the target exists, an error is shown and the file stays in the
                ' set.
                FileSystem.Rename(sPath & "\" & sFilename, sNewPath & "\" & sFilename)
                sSuccessfulMoveFileList &= " *" & sPath & "\" & sFilename & "* "
                iSuccessCount += 1
            Catch ex

                MsgBox("Error moving file '" & sPath & "\" & sFilename & "'. " & ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Error")
            End Try
        Next

        ' Example: 2 files with 1 moved leaves 1 in place, so the whole set is dropped.
        If Me.listViewSet.Items.Count - iSuccessCount <= 1 Then
            IgnoreSet(currentSetNumber)
        Else

            IgnoreFiles(sSuccessfulMoveFileList)
        End If

        lastTimerSetNumber = -1
        Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' MoveFiles has already rewritten the data file; this reload shows the result.
    ''' </summary>
    Private Sub btnMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMove.Click
        MoveFiles()
        PopulateListbox(False)
    End Sub

    Private Sub mnuViewList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewList.Click
        ' While the combo is disabled (during a load or with no sets) these menu items do nothing;
        ' otherwise setting the combo text leads to the view change.
        If Not Me.cboView.Enabled Then Exit Sub
        Me.cboView.Text = "List"

    End Sub

    Private Sub mnuViewDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewDetails.Click
        If Not Me.cboView.Enabled Then Exit Sub
        Me.cboView.Text = "Details"
    End Sub

    Private Sub mnuViewSmallIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewSmallIcons.Click
        If Not Me.cboView.Enabled Then Exit Sub

        Me.cboView.Text = "Small Icons"
    End Sub

    Private Sub mnuViewLargeIcons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewLargeIcons.Click
        If Not Me.cboView.Enabled Then Exit Sub

        Me.cboView.Text = "Large Icons"
    End Sub

    Private Sub mnuErrorLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuErrorLog.Click
        ' Opens the error log file in Notepad.
        System.Diagnostics.Process.Start("notepad.exe", fileErrors)

    End Sub

    Private Sub mnuIgnorePaths_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIgnorePaths.Click
        Dim oForm As New frmIgnore
        oForm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Single-letter keys run the same actions as the buttons, but only while the list is enabled.
    ''' Page Up/Down step between sets.
    ''' </summary>
    Private Sub frmDups_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            Case Keys.I
                If Not Me.listViewSet.Enabled Then Exit Sub

                IgnoreFiles()
            Case Keys.M
                If Not Me.listViewSet.Enabled Then Exit Sub

                MoveFiles()
            Case Keys.D
                If Not Me.listViewSet.Enabled Then Exit Sub

                DeleteFiles()
            Case Keys.Enter
                If Not Me.listViewSet.Enabled Then Exit Sub

                OpenFiles()
            Case Keys.PageDown
                ' The step stays between 1 and maxSetNumber, and the list is reloaded even when
                ' the number did not change.
                If currentSetNumber < maxSetNumber Then currentSetNumber += 1
                PopulateListbox(False)
            Case Keys.PageUp
                If currentSetNumber > 1 Then currentSetNumber -= 1
                PopulateListbox(False)
            Case Keys.Escape
                End
        End Select


    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim oAbout As New frmAbout()
        oAbout.ShowDialog()
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Dim oForm As New frmHowItWorks
        oForm.ShowDialog()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged

    End Sub
End Class
