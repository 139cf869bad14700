<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the program's modal windows as a user would, from a WinForms timer started before the
''' call that opens them. Each window is recorded as it opens: "MsgBox:" and its text for a message
''' box, "FolderBrowserDialog" for the folder picker, else the form's type name.
''' </summary>
Friend Module modUI
    ''' <summary>
    ''' Runs aAction. Each modal window that opens meanwhile is recorded, and once it is the top one
    ''' it is handed to aAnswer, posted to its own message loop so that the answer may open further
    ''' windows. The window is then closed with the DialogResult that aAnswer returns; None leaves
    ''' it to aAnswer. Without an answer a window is closed by its Cancel button or with Cancel.
    ''' </summary>
    Public Function Drive(ByVal aAction As Action, Optional ByVal aAnswer As Func(Of Form, String, DialogResult) = Nothing) As List(Of String)
        Dim oSeenForms As New List(Of Form)
        Dim oDone As New List(Of Form)
        Dim oTimer As New Timer
        Dim oSeen As New List(Of String)
        oTimer.Interval = 50
        AddHandler oTimer.Tick, Sub()
                                    Dim oTop As Form = Nothing
                                    For Each oForm As Form In Application.OpenForms
                                        If oForm.Visible AndAlso oForm.Modal Then
                                            oTop = oForm
                                            If Not oSeenForms.Contains(oForm) Then oSeenForms.Add(oForm) : oSeen.Add(Describe(oForm))
                                        End If
                                    Next
                                    If oTop IsNot Nothing AndAlso Not oDone.Contains(oTop) Then
                                        oDone.Add(oTop)
                                        Dim sName As String = oSeen(oSeenForms.IndexOf(oTop))
                                        oTop.BeginInvoke(New MethodInvoker(Sub() Answer(oTop, sName, aAnswer)))
                                    End If
                                End Sub
        oTimer.Start()
        Try
            aAction()
        Finally
            oTimer.Dispose()
        End Try
        Settle()
        Return oSeen
    End Function

    ''' <summary>
    ''' Lets the open forms' timers run for a moment, as they do while a user reads the screen.
    ''' </summary>
    Public Sub Settle()
        For i As Integer = 1 To 5
            Threading.Thread.Sleep(20)
            Application.DoEvents()
        Next
    End Sub

    Private Sub Answer(ByVal oForm As Form, ByVal sName As String, ByVal aAnswer As Func(Of Form, String, DialogResult))
        Dim oResult As DialogResult = DialogResult.Cancel
        If aAnswer IsNot Nothing Then oResult = aAnswer(oForm, sName)
        If oResult = DialogResult.Cancel AndAlso oForm.CancelButton IsNot Nothing Then
            oForm.CancelButton.PerformClick()
        ElseIf oResult <> DialogResult.None Then
            oForm.DialogResult = oResult
        End If
    End Sub

    Private Function Describe(ByVal oForm As Form) As String
        Dim oField As FieldInfo = oForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If oField IsNot Nothing Then Return "MsgBox:" & oField.GetValue(oForm)
        If oForm.GetType().Name = "DialogForm" Then Return "FolderBrowserDialog"
        Return oForm.GetType().Name
    End Function

    ''' <summary>
    ''' Answers the folder picker with asPath, as if the user had chosen it and clicked OK.
    ''' </summary>
    Public Function Pick(ByVal oForm As Form, ByVal asPath As String) As DialogResult
        Dim oDialog As FolderBrowserDialog = oForm.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(oForm)
        oDialog.SelectedPath = asPath
        Return DialogResult.OK
    End Function
End Module

''' <summary>
''' A fresh folder for one test: the program's data files sit in it, as Sub Main puts them in the
''' startup folder, and the files to scan go below it in "s".
''' </summary>
Friend Class TestTree
    Public Root As String
    Public ScanRoot As String

    Public Sub New()
        Root = Path.Combine(Path.GetTempPath(), "dff2test", Guid.NewGuid().ToString("N"))
        ScanRoot = Path.Combine(Root, "s")
        Directory.CreateDirectory(ScanRoot)
        fileDataExact = Path.Combine(Root, "dff2exact.txt")
        fileDataExactSort = Path.Combine(Root, "dff2exact_sort.txt")
        fileErrors = Path.Combine(Root, "dff2errors.txt")
        fileTemp = Path.Combine(Root, "dff2temp.txt")
        fileDataExactFound = Path.Combine(Root, "dff2exactfound.txt")
    End Sub

    ''' <summary>
    ''' Writes asText to the file asName (a path below "s", "/" separated) and returns its full path.
    ''' </summary>
    Public Function Add(ByVal asName As String, ByVal asText As String) As String
        Dim sFile As String = Path.Combine(ScanRoot, asName)
        Directory.CreateDirectory(Path.GetDirectoryName(sFile))
        File.WriteAllText(sFile, asText)
        Return sFile
    End Function

    ''' <summary>
    ''' Scans "s" as frmScanNewPath and Sub Main set it up, with frmScanStatus' own timer, and closes
    ''' "Scan complete.". Returns the sets found.
    ''' </summary>
    Public Function Scan(ByVal asFileTypes As String, Optional ByVal abSubfolders As Boolean = True, Optional ByVal abNamesMustMatch As Boolean = False, _
                         Optional ByVal alngMin As Long = 0, Optional ByVal alngMax As Long = 999999999999) As List(Of String)
        ScanPath = ScanRoot
        ScanFileTypes = asFileTypes
        ScanSubfolder = abSubfolders
        ScanFileNamesMustMatch = abNamesMustMatch
        ScanFileDatesMustMatch = False
        ScanBytesMin = alngMin
        ScanBytesMax = alngMax
        CancelScan = False
        Count = 0
        oFormScanStatus = New frmScanStatus
        Assert.Equal({"frmScanStatus", "MsgBox:Scan complete."}, Drive(Sub() oFormScanStatus.ShowDialog(), Function(oForm, sName) DialogResult.OK))
        Return Sets()
    End Function

    ''' <summary>
    ''' The sets in the found file, each as its file names in order, joined by ",".
    ''' </summary>
    Public Function Sets() As List(Of String)
        Dim oSets As New List(Of List(Of String))
        If Not File.Exists(fileDataExactFound) Then Return New List(Of String)
        Dim asLines() As String = File.ReadAllLines(fileDataExactFound)
        Dim i As Integer = 0
        While i < asLines.Length
            If asLines(i).StartsWith("#set ") Then
                Assert.Equal("#set " & (oSets.Count + 1), asLines(i))
                oSets.Add(New List(Of String))
                i += 1
            Else
                ' A path line, then its size and date line.
                oSets.Last().Add(FileName(asLines(i)))
                i += 2
            End If
        End While
        Return oSets.Select(Function(oSet) String.Join(",", oSet.OrderBy(Function(sName) sName, StringComparer.Ordinal))).ToList()
    End Function
End Class

Friend Module modMainWindow
    ''' <summary>
    ''' Opens the main window on the found file without waiting for it to close.
    ''' </summary>
    Public Function ShowDups() As frmDups
        Dim ofrm As New frmDups
        ofrm.Show()
        Settle()
        Return ofrm
    End Function

    ''' <summary>
    ''' Presses aKey on the form; KeyPreview hands every key to the form's KeyDown.
    ''' </summary>
    Public Sub Press(ByVal ofrm As Form, ByVal aKey As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ofrm, {New KeyEventArgs(aKey)})
        Settle()
    End Sub

    ''' <summary>
    ''' The file names in the list, joined by ",".
    ''' </summary>
    Public Function Rows(ByVal ofrm As frmDups) As String
        Return String.Join(",", ofrm.listViewSet.Items.Cast(Of ListViewItem).Select(Function(oItem) oItem.Text))
    End Function

    ''' <summary>
    ''' Selects the rows that show the named files and no others.
    ''' </summary>
    Public Sub SelectRows(ByVal ofrm As frmDups, ByVal ParamArray asNames() As String)
        For Each oItem As ListViewItem In ofrm.listViewSet.Items
            oItem.Selected = asNames.Contains(oItem.Text)
        Next
    End Sub
End Module
