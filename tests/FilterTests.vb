Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>Show and the filters of the worklist, posted back as the page's script posts them.</summary>
Public Class FilterTests
    Inherits SampleData

    ''' <summary>
    ''' xUnit makes a new instance for each test, and this field runs after the SampleData
    ''' constructor has reloaded the rows, so each test starts signed in on a fresh page.
    ''' </summary>
    Private ReadOnly browser As Site = Site.Open("ANNA")

    ''' <summary>
    ''' PostBack builds its form from the last whole page, not from the previous partial answer, so
    ''' the changes of one call do not carry into the next.
    ''' </summary>
    Private Function Shown(ParamArray changes() As String) As String()
        browser.PostBack("btnshow", changes)
        Return browser.Rows()
    End Function

    <Fact>
    Public Sub ShowListsTheStudiesOfTheRangeGiven()
        ' Day gives dates as dd/MM/yyyy strings; this range holds 2 studies, which divtotReq also
        ' counts.
        Assert.Equal({"B1005/CTH", "B1006/XCH"}, Shown("txtFdate", Day(-10), "txtTdate", Day(-5)))
        Assert.Equal("2", browser.Text("divtotReq"))
        ' In the partial answer, the opening div tags that are not self-closed must balance the
        ' closing ones.
        Assert.Equal(Regex.Matches(browser.Html, "<div\b[^>]*[^/]>").Count, Regex.Matches(browser.Html, "</div>").Count)
    End Sub

    <Fact>
    Public Sub TheSearchBoxSearchesInTheChosenMode()
        ' BW looks the text up as a bill number, PW as a patient number and WW as a work order.
        Assert.Equal({"B1002/CTA", "B1002/XKN"}, Shown("cmbWiseSelection", "BW", "txtID", "1002"))
        Assert.Equal({"B1005/CTH"}, Shown("cmbWiseSelection", "PW", "txtID", "P005"))
        Assert.Equal({"B1001/CTH"}, Shown("cmbWiseSelection", "WW", "txtID", "WO-12"))
    End Sub

    <Fact>
    Public Sub TypePatientClassNamesAndCategoryNarrowTheList()
        Assert.Equal({"B1002/CTA", "B1002/XKN"}, Shown("cmbType", "R"))
        Assert.Equal({"B1001/CTH", "B1001/XCH", "B1005/CTH"}, Shown("cmbOPIP", "OP"))
        Assert.Equal({"B1001/CTH", "B1001/XCH"}, Shown("txtPatName", "ravi"))
        Assert.Equal({"B1001/CTH", "B1005/CTH"}, Shown("txtTestName", "head"))
        Assert.Equal({"B1001/XCH"}, Shown("txtDoctor", "nair"))
        Assert.Equal({"B1002/CTA"}, Shown("CmbCategory", "CON"))
    End Sub

    <Fact>
    Public Sub ASummaryBoxListsItsStudiesAndIsMarkedActive()
        ' The summary box radHp lists its studies, the answer's script marks .HPSub active, and a
        ' summary still combines with the other filters.
        Assert.Equal({"B1001/XCH", "B1002/CTA"}, Shown("Summery", "radHp"))
        Assert.Contains("$('.HPSub').addClass('SummaryActive');", browser.Html)
        Assert.Equal({"B1002/CTA", "B1002/XKN"}, Shown("Summery", "radIp", "txtPatName", "sara"))
    End Sub

    <Fact>
    Public Sub TheChosenProcedureGroupsNarrowTheListToTheUsersGroups()
        Assert.Equal({"B1001/CTH", "B1002/CTA", "B1005/CTH"}, Shown("hdnNSCode", "CT"))
        ' The group US yields no rows and a warning.
        Assert.Empty(Shown("hdnNSCode", "US"))
        Assert.Contains("ShowError('Warning','Procedure Group Not Found ')", browser.Html)
    End Sub

    <Fact>
    Public Sub ABadDateOrRangeShowsAnErrorAndIsLogged()
        Dim log = Path.Combine(Folder, "src/App_Data/error.log")
        ' Deleting the log first means it later holds only this test's entries.
        File.Delete(log)
        ' 31 February is not a real date, so the from date fails to parse.
        Shown("txtFdate", "31/02/2026")
        Assert.Contains("ShowError('Error','Error on loading results ')", browser.Html)
        ' A from date later than the to date is rejected as a range.
        Shown("txtFdate", Day(0), "txtTdate", Day(-1))
        Assert.Contains("ShowError('Error','Error on loading results ')", browser.Html)
        Dim logged = File.ReadAllText(log)
        Assert.Contains("Exception: Invalid From Date", logged)
        Assert.Contains("Exception: Please select a valid date range", logged)
    End Sub

End Class
