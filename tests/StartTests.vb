''' <summary>
''' Runs the test methods of a class in the order of their names.
''' </summary>
Public Class ByName
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(ByVal testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(oCase) oCase.TestMethod.Method.Name)
    End Function
End Class

''' <summary>
''' Sub Main, run as the program runs it. The run starts from a fresh settings store, so test 1 sees
''' the first start.
''' </summary>
<TestCaseOrderer("DFF2.ByName", "DFF2.Tests")>
Public Class StartTests
    Private Const NODUPS As String = "MsgBox:No duplicate files have been found.  Click OK to begin a new search."
    Private oMainForm As frmDups

    ''' <summary>
    ''' Runs Sub Main. The closed main window, which the end of the process would drop, is then
    ''' disposed so that its timer stops.
    ''' </summary>
    Private Function RunMain(ByVal aAnswer As Func(Of Form, String, DialogResult)) As List(Of String)
        Dim oSeen = Drive(AddressOf modMain.main, Function(oForm, sName)
                                                      If TypeOf oForm Is frmDups Then oMainForm = oForm
                                                      Return aAnswer(oForm, sName)
                                                  End Function)
        oMainForm.Dispose()
        Return oSeen
    End Function

    <Fact>
    Public Sub Test1_FirstStartShowsHowItWorksNagAndMainWindowThenExitNags()
        Dim oAnswer = Function(oForm As Form, sName As String) As DialogResult
                          If TypeOf oForm Is frmScanNewPath Then CType(oForm, frmScanNewPath).btnCancel.PerformClick() : Return DialogResult.None
                          If TypeOf oForm Is frmDups Then CType(oForm, frmDups).mnuExit.PerformClick() : Return DialogResult.None
                          Return DialogResult.OK
                      End Function

        Assert.Equal({"frmHowItWorks", "frmNag", "frmDups", NODUPS, "frmScanNewPath", "frmNag"}, RunMain(oAnswer))
        Assert.Equal(Format(Now, "MM/dd/yyyy"), GetSetting(REGAPP, REGSECTION, "dofu", ""))

        Assert.Equal({"frmNag", "frmDups", NODUPS, "frmScanNewPath", "frmNag"}, RunMain(oAnswer))
    End Sub

    ''' <summary>
    ''' The first-use date is moved back for this test alone; the date that the program recorded
    ''' is put back afterwards.
    ''' </summary>
    <Fact>
    Public Sub Test2_AfterFifteenDaysScanIsRefusedAndNagSavesLicenseNumber()
        Dim sDofu As String = GetSetting(REGAPP, REGSECTION, "dofu", "")
        Dim oLicense As New List(Of String)
        Try
            SaveSetting(REGAPP, REGSECTION, "dofu", Format(Now.AddDays(-16), "MM/dd/yyyy"))
            Dim oSeen = RunMain(
                              Function(oForm As Form, sName As String) As DialogResult
                                  If TypeOf oForm Is frmNag Then
                                      ' An empty box saves nothing; then a number that is not the key.
                                      If oLicense.Count = 1 Then CType(oForm, frmNag).txtLicense.Text = "NOT-A-KEY"
                                      CType(oForm, frmNag).btnOK.PerformClick()
                                      oLicense.Add(GetSetting(REGAPP, REGSECTION, "license", ""))
                                      Return DialogResult.None
                                  End If
                                  If TypeOf oForm Is frmDups Then
                                      CType(oForm, frmDups).mnuScanNewPath.PerformClick()
                                      CType(oForm, frmDups).mnuExit.PerformClick()
                                      Return DialogResult.None
                                  End If
                                  Return DialogResult.OK
                              End Function)

            Assert.Equal({"", "NOT-A-KEY"}, oLicense)
            Assert.True(TrialExpired)
            Assert.False(Licensed)
            Assert.Equal(5, oSeen.Count)
            Assert.Equal({"frmNag", "frmDups", NODUPS}, oSeen.Take(3))
            Assert.StartsWith("MsgBox:Your 15 day trial has expired.", oSeen(3))
            Assert.Equal("frmNag", oSeen(4))
        Finally
            SaveSetting(REGAPP, REGSECTION, "dofu", sDofu)
            DeleteSetting(REGAPP, REGSECTION, "license")
            TrialExpired = False
        End Try
    End Sub

    <Fact>
    Public Sub CDateUSReadsMonthDayYear()
        Assert.Equal(New Date(2024, 3, 7), CDateUS("03/07/2024"))
        Assert.Equal(New Date(2024, 12, 31), CDateUS("12.31.2024"))
        Assert.Equal(Nothing, CDateUS("03/07"))
        Assert.Equal(Nothing, CDateUS("03//2024"))
        Assert.Equal(Nothing, CDateUS(""))
    End Sub
End Class
