Imports System.IO
Imports Xunit

' Runs against the page that test.sh serves, on the rows of tests/data.sql.
Public Class PendingProcedureSearchTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test starts with its own session.
    ''' </summary>
    Private ReadOnly _page As New PageSession()
    ''' <summary>
    ''' These strings match the dd/MM/yyyy text that the page puts in its date boxes.
    ''' </summary>
    Private Shared ReadOnly Today As String = Date.Today.ToString("dd/MM/yyyy")
    Private Shared ReadOnly Yesterday As String = Date.Today.AddDays(-1).ToString("dd/MM/yyyy")

    <Fact>
    Public Sub OpeningListsTodaysPendingRequestsOfTheSessionsHospitals()
        Assert.Equal({"RQ01", "RQ02", "RQ03"}, PageSession.Listed(_page.Get()))
        Assert.Equal(Today, _page.Fields("txtFrom"))
        Assert.Equal(Today, _page.Fields("txtTo"))
    End Sub

    <Fact>
    Public Sub ShowNarrowsByDateRangePatientNumberNameAndMrn()
        _page.Get()
        ' The dates run from yesterday to today, so RQ06 from yesterday comes before RQ01. The
        ' lowercase p100 still matches, and the page writes it back in capitals.
        Assert.Equal({"RQ06", "RQ01"}, PageSession.Listed(_page.Post("BtnShow", "txtFrom", Yesterday, "txtPatientNo", "p100")))
        Assert.Equal("P100", _page.Fields("txtPatientNo"))
        ' Every post resends the last answer's inputs, so the earlier filter has to be emptied
        ' here.
        Assert.Equal({"RQ02"}, PageSession.Listed(_page.Post("BtnShow", "txtPatientNo", "", "txtPatientName", "jon")))
        Assert.Equal({"RQ03"}, PageSession.Listed(_page.Post("BtnShow", "txtPatientName", "", "txtMrnId", "ABC")))
        Assert.Contains("ShowError('Warning','Please select from date');", _page.Post("BtnShow", "txtFrom", ""))
        ' A date not in dd/MM/yyyy form fails the check and gives this warning.
        Assert.Contains("ShowError('Warning','Please select a valid from date');", _page.Post("BtnShow", "txtFrom", "2026-12-14"))
        Assert.Contains("ShowError('Warning','Please select a valid to date');", _page.Post("BtnShow", "txtFrom", Today, "txtTo", "2026-12-20"))
    End Sub

    <Fact>
    Public Sub ClearBringsBackTodayEmptyFiltersAndTheWholeList()
        _page.Get()
        _page.Post("BtnShow", "txtFrom", Yesterday, "txtPatientNo", "P100", "txtPatientName", "smith", "txtMrnId", "0100")
        Assert.Equal({"RQ01", "RQ02", "RQ03"}, PageSession.Listed(_page.Post("btnClear")))
        Assert.Equal({Today, Today, "", "", ""}, {"txtFrom", "txtTo", "txtPatientNo", "txtPatientName", "txtMrnId"}.Select(Function(f) _page.Fields(f)))
    End Sub

    <Fact>
    Public Sub PagingListsTheRestWithThePageSizeFromHidHeight()
        _page.Get()
        ' hidHeight sets the page size to 2 rows, and the postback below asks for page 2.
        Assert.Equal({"RQ01", "RQ02"}, PageSession.Listed(_page.Post("BtnShow", "hidHeight", "2")))
        Assert.Equal({"RQ03"}, PageSession.Listed(_page.Post(Nothing, "__EVENTTARGET", "rptProcedureSearch", "__EVENTARGUMENT", "Page$2")))
    End Sub

    <Fact>
    Public Sub AFailureIsLoggedAndThePageStillAnswers()
        Dim log As String = Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/LabPortal.log")
        ' The log length is saved before the post, so only new log text is searched.
        Dim before As Integer = If(File.Exists(log), File.ReadAllText(log).Length, 0)
        _page.Get()
        ' The test expects this size to make loading fail while the page still shows the grid.
        Dim html As String = _page.Post("BtnShow", "hidHeight", "99999999999")
        Assert.Contains("id=""rptProcedureSearch""", html)
        Assert.Contains("ShowError('Error','The pending procedures could not be loaded');", html)
        Assert.Contains("Method : GetData", File.ReadAllText(log).Substring(before))
    End Sub
End Class
