<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Opening the page: the signed-in user's ordered studies.</summary>
Public Class WorklistTests
    Inherits SampleData

    ''' <summary>
    ''' Asks for Ordered studies with no bill, show procedure Y and assigned N, and sorts the
    ''' bill/procedure keys so that the checks do not depend on the query's date order.
    ''' </summary>
    Private Shared Function Studies(groups As String, firstDay As Integer, lastDay As Integer, Optional outlet As String = "RAD1", Optional orderAcceptance As String = "Y", Optional category As String = "") As String()
        Return (New RadiologyBLL).GetResultEntryDetails("Ordered", outlet, groups, Today.AddDays(firstDay), Today.AddDays(lastDay), "", orderAcceptance, "Y", "N", category, "").
            Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("bm_no")) & "/" & CStr(r("pd_code"))).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub OpeningThePageShowsTheUsersOrderedStudiesAndCounts()
        Dim browser = Site.Open("ANNA")
        ' By default, the range runs from seven days back through today.
        Assert.Matches("_txtFdate""[^>]*value=""" & Day(-7) & """", browser.Html)
        Assert.Matches("_txtTdate""[^>]*value=""" & Day(0) & """", browser.Html)
        Assert.Contains("<option value=""CON"">Contrast</option>", browser.Html)
        ' Only the user's procedure groups become list items, so HEM is absent.
        Assert.Contains("<li data-Nscode=CT>", browser.Html)
        Assert.DoesNotContain("data-Nscode=HEM", browser.Html)
        Assert.Contains("<th>Patient ID</th>", browser.Html)
        Assert.Equal({"B1001/CTH", "B1001/XCH", "B1002/CTA", "B1002/XKN", "B1005/CTH"}, browser.Rows())
        ' These are the counts of the summary boxes for the five studies listed.
        Assert.Equal({"2", "2", "2", "2", "3", "3", "5"}, {"divVvipReq", "divVipreq", "divHpReq", "div1", "div2", "divEmerg", "divtotReq"}.Select(Function(id) browser.Text(id)))
        Assert.Equal({"2", "2", "3", "3", "2"}, {"SpnVVip", "SpnVip", "SpnEmerg", "SpnOp", "SpnIp"}.Select(Function(id) browser.Text(id)))
        ' Here the script that hides the order-acceptance column is absent; for DINA in the next
        ' test it is present.
        Assert.DoesNotContain("$('.OrdrActnce').css('display','none')", browser.Html)
        ' IsSysatroPACSEnabled is false unless the setting reads "true" in any case.
        Assert.Matches("_hdnSysatroPacs""[^>]*value=""False""", browser.Html)
    End Sub

    <Fact>
    Public Sub AnOutletWithoutOrderAcceptanceListsStudiesWithoutWorkOrderAndHidesTheColumn()
        ' DINA's studies come from RAD2, where studies without a work order are listed.
        Dim browser = Site.Open("DINA")
        Assert.Equal({"B1007/XCH"}, browser.Rows())
        Assert.Contains("$('.OrdrActnce').css('display','none')", browser.Html)
    End Sub

    <Fact>
    Public Sub WithoutSignInThePageSendsToTheSignInPage()
        Dim browser As New Site
        ' HttpWebRequest follows the redirect, so Html is the sign-in page.
        browser.Send(Site.PagePath & "?Module=RAD")
        Assert.Contains("name=""txtUser""", browser.Html)
        Assert.Empty(browser.Rows())
    End Sub

    <Fact>
    Public Sub TheWorklistKeepsToTheGroupsAndTheOutlet()
        ' The quotes are trimmed from the group list "'XR','US'", giving the array XR, US.
        Assert.Equal({"B1001/XCH", "B1002/XKN", "B1003/USA"}, Studies("'XR','US'", -7, 0))
        ' An empty list makes the groups array empty, and ANY over it matches nothing.
        Assert.Empty(Studies("", -7, 0))
        Assert.Empty(Studies("'HEM'", -7, 0))
        ' With order acceptance N, the work-order condition drops out and B1003/XKN joins the
        ' list.
        Assert.Equal({"B1001/XCH", "B1002/XKN", "B1003/XKN", "B1003/USA"}.OrderBy(Function(s) s), Studies("'XR','US'", -7, 0, orderAcceptance:="N"))
        Assert.Equal({"B1007/XCH"}, Studies("'XR'", -7, 0, "RAD2", "N"))
    End Sub

    <Fact>
    Public Sub TheWorklistTakesTheFirstDayAndTheWholeLastDay()
        ' The to date is cast to date and one day is added, so -1, -1 takes all of yesterday and
        ' nothing of today.
        Assert.Equal({"B1002/CTA", "B1002/XKN"}, Studies("'XR','CT'", -1, -1))
        Assert.Equal({"B1001/CTH", "B1001/XCH"}, Studies("'XR','CT'", 0, 0))
        Assert.Equal({"B1005/CTH", "B1006/XCH"}, Studies("'XR','CT'", -10, -5))
    End Sub

    <Fact>
    Public Sub TheWorklistKeepsToTheCategory()
        ' CON keeps only the studies whose procedure is in that category.
        Assert.Equal({"B1002/CTA"}, Studies("'XR','CT'", -7, 0, category:="CON"))
    End Sub

End Class
