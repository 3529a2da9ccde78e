''' <summary>
''' Checks the CheckConflicts page end to end against one running site, which the Site fixture
''' starts once for every test in the class. Each test opens a fresh Browser on its URL, then clicks
''' links or picks layout actions by posting back. It then checks the rendered rows, status codes or
''' redirect targets. Tests that hand page.Cookies to a new Browser check what a later visit with
''' the same cookies sees.
''' </summary>
Public Class CheckConflictsTests
    Implements IClassFixture(Of Site)
    Private ReadOnly Url As String

    Public Sub New(site As Site)
        Url = site.Url
    End Sub

    <Fact>
    Public Sub OpensWithTitleColumnsAndLayoutActions()
        Dim page As New Browser(Url)
        Assert.Equal(HttpStatusCode.OK, page.Response.StatusCode)
        For Each shown In {"User Account Policy Conflicts", ">Policy Name<", ">Policy Description<", ">Conflicting Setting IDs<", ">UserID Affected<", ">Permissions Applied Via<", "Grid Layout Actions...", "Save Grid Layout", "Reset to All Records"}
            Assert.Contains(shown, page.Html)
        Next
    End Sub

    <Fact>
    Public Sub ShowsTheConflictsOfTheSampleData()
        Dim rows = New Browser(Url).Rows()
        ' Cells run name, description, setting IDs, user and applied-via. Skip(1) leaves out the
        ' name cell, and the next check joins name, user and setting IDs for each of the ten
        ' first-page rows in order.
        Assert.Equal({"Settings for all staff", "1, 2", "alice", "Staff"}, rows(0).Skip(1))
        Assert.Equal({"Standard alice 1, 2", "Standard bob 1, 2", "Standard carol 1, 2", "Standard dave 2", "Managers alice 1, 2", "Managers bob 1, 2", "Managers carol 1, 2",
                      "Remote Workers alice 2", "Remote Workers carol 2", "Remote Workers dave 2"}, rows.Select(Function(row) $"{row(0)} {row(3)} {row(2)}"))
    End Sub

    ' Audit and Bob Audit both reach bob, setting 3 to the same value: neither shows on either page.
    <Fact>
    Public Sub PagesToTheDirectlyAppliedPolicyAndNotTheSameValueOnes()
        Dim page As New Browser(Url)
        Dim firstPage = page.Html
        ' Ten rows fill the first page, so page 2 holds just the eleventh, the policy applied
        ' straight to alice.
        page.Click("2")
        Assert.Equal({"Alice Exception", "Forced reset for Alice", "1", "alice", "User"}, page.Rows().Single())
        Assert.DoesNotContain("Audit", firstPage & page.Html)
    End Sub

    <Fact>
    Public Sub SortsByAColumnAscendingThenDescending()
        Dim page As New Browser(Url)
        page.Click("Policy Name")
        Assert.Equal("Alice Exception", page.Rows()(0)(0))
        page.Click("Policy Name")
        Dim names = page.Rows().Select(Function(row) row(0)).ToList()
        Assert.Equal(names.OrderByDescending(Function(name) name), names)
        Assert.Equal("Managers", names.Last())
    End Sub

    ' A policy's name opens that row's policy in the editor; Return opens the previous screen.
    <Theory>
    <InlineData("Managers", "/EditPolicy.aspx?UserAccountPolicyID=2")>
    <InlineData("Return", "/Default.aspx")>
    Public Sub ClickRedirects(linkText As String, target As String)
        Dim page As New Browser(Url)
        page.Click(linkText)
        Assert.Equal(HttpStatusCode.Found, page.Response.StatusCode)
        Assert.EndsWith(target, page.Response.Headers.Location.ToString())
    End Sub

    <Fact>
    Public Sub ResetShowsAllRowsOrThatManyFromTheFirstPageUnsorted()
        Dim page As New Browser(Url)
        page.Click("2")
        page.Click("Policy Name")
        ' Choosing 0 clears both paging and sort, giving all 11 rows in their first order with the
        ' empty-valued option shown as chosen. The same cookies keep that layout on a new visit.
        page.Choose("0")
        Assert.Equal(11, page.Rows().Count)
        Assert.Equal("Standard", page.Rows()(0)(0))
        Assert.Contains("<option selected=""selected"" value="""">", page.Html)
        Assert.Equal(11, New Browser(Url, page.Cookies).Rows().Count)
        page.Choose("10")
        Assert.Equal(10, page.Rows().Count)
    End Sub

    <Fact>
    Public Sub SavedLayoutIsRestoredOnANewVisit()
        Dim page As New Browser(Url)
        page.Choose("0")
        page.Click("Policy Name")
        ' Save keeps the unpaged, name-sorted layout, which a new visit with the same cookies
        ' shows again.
        page.Choose("Save")
        Dim rows = New Browser(Url, page.Cookies).Rows()
        Assert.Equal(11, rows.Count)
        Assert.Equal("Alice Exception", rows(0)(0))
    End Sub
End Class
