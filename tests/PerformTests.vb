Imports Cylaza.Sysatro.CAS.Domain

''' <summary>Marking ticked studies as performed.</summary>
Public Class PerformTests
    Inherits SampleData

    ''' <summary>
    ''' Joins the status, performed_by, and whether performed_at falls within the last minute; a
    ''' line never performed reads "Ordered  " because both coalesces give empty text.
    ''' </summary>
    Private Shared Function Status(slno As Integer, cnt As Integer, pd As String) As String
        Return CStr(Db.Value("SELECT status || ' ' || coalesce(performed_by, '') || ' ' || coalesce((performed_at > now() - interval '1 minute')::text, '') FROM bill_lines " &
                             "WHERE bmc_slno = @s AND bmc_cnt = @c AND pd_code = @p", "s", slno, "c", cnt, "p", pd))
    End Function

    Private Shared Function Study(bill As String, slno As String, cnt As String, pd As String) As RadiologyOrderAcceptanceDTO
        ' The user BEN differs from the signed-in ANNA, so Status shows the user passed straight
        ' to the BLL.
        Return New RadiologyOrderAcceptanceDTO With {.BMNo = bill, .BmcSlno = slno, .BmcCnt = cnt, .pdcode = pd, .User = "BEN"}
    End Function

    <Fact>
    Public Sub TickedStudiesAreStoredAsPerformedAndLeaveTheList()
        Dim browser = Site.Open("ANNA")
        ' Ticks the Select box of the CTA row through its repeater item name, then posts Process.
        browser.PostBack("BTNprocess", browser.RowItem("B1002/CTA") & "$chkSelect", "on")
        Assert.Contains("ShowError('info', 'Data Saved successfully');", browser.Html)
        Assert.Equal({"B1001/CTH", "B1001/XCH", "B1002/XKN", "B1005/CTH"}, browser.Rows())
        ' Through the page, the signed-in user ANNA is recorded as the performer.
        Assert.Equal("Performed ANNA true", Status(1002, 1, "CTA"))
    End Sub

    <Fact>
    Public Sub WithNoRowTickedNothingChanges()
        Dim browser = Site.Open("ANNA")
        browser.PostBack("BTNprocess")
        Assert.Contains("ShowError('Warning', 'Select any item to Process');", browser.Html)
        ' count(*) comes back as a Long, hence 0L; bill 1004 is left out of the count.
        Assert.Equal(0L, Db.Value("SELECT count(*) FROM bill_lines WHERE status = 'Performed' AND bmc_slno <> 1004"))
    End Sub

    <Fact>
    Public Sub OnlyTheStudiesGivenAreMarkedAndAllOrNone()
        Assert.True((New RadiologyBLL).UpdateStudyStatus(New List(Of RadiologyOrderAcceptanceDTO) From {Study("B1002", "1002", "1", "CTA")}))
        Assert.Equal("Performed BEN true", Status(1002, 1, "CTA"))
        Assert.Equal("Ordered  ", Status(1002, 1, "XKN"))
        Assert.Equal("Ordered  ", Status(1001, 1, "XCH"))
        ' CTA is no longer Ordered, so its update touches 0 rows and everything rolls back, which
        ' leaves XCH still Ordered.
        Assert.False((New RadiologyBLL).UpdateStudyStatus(New List(Of RadiologyOrderAcceptanceDTO) From {Study("B1001", "1001", "1", "XCH"), Study("B1002", "1002", "1", "CTA")}))
        Assert.Equal("Ordered  ", Status(1001, 1, "XCH"))
        ' The subquery ties bmc_slno to bill B1002's own number, so slno 1001 matches no row and
        ' the call returns False.
        Assert.False((New RadiologyBLL).UpdateStudyStatus(New List(Of RadiologyOrderAcceptanceDTO) From {Study("B1002", "1001", "2", "CTH")}))
    End Sub

End Class
