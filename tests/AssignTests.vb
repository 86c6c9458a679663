Imports Cylaza.Sysatro.CAS.Domain

''' <summary>Assigning radiologists to a study and looking them up, through the page methods.</summary>
Public Class AssignTests
    Inherits SampleData

    Private Shared ReadOnly ChestXRay As New Dictionary(Of String, String) From {{"docode", ""}, {"bmcslno", "1001"}, {"bmccnt", "1"}, {"pdcode", "XCH"}}

    ''' <summary>
    ''' Returns the docode of each radiologist box rendered as checked, in page order; the
    ''' attributes must appear in exactly this order to match.
    ''' </summary>
    Private Shared Function Ticked(table As String) As String()
        Return Text.RegularExpressions.Regex.Matches(table, "checked='checked' class='chkDoctor' data-docode='(\w+)'").Cast(Of Text.RegularExpressions.Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function

    ''' <summary>
    ''' Copies the study key into an Object dictionary and adds paramData, whose RadiologistDetails
    ''' carries the codes joined by ~ as given.
    ''' </summary>
    Private Shared Function Assign(browser As Site, radiologists As String) As String
        Return browser.PageMethod("AssignStudy", New Dictionary(Of String, Object)(ChestXRay.ToDictionary(Function(p) p.Key, Function(p) CObj(p.Value))) From {{"paramData", New With {.RadiologistDetails = radiologists}}})
    End Function

    <Fact>
    Public Sub LoadRadiologistTicksTheStudysRadiologists()
        ' Three radiologist boxes are rendered, and only D01 is ticked for this study.
        Dim table = Site.Open("ANNA").PageMethod("LoadRadiologist", ChestXRay)
        Assert.Equal(3, Text.RegularExpressions.Regex.Matches(table, "class='chkDoctor'").Count)
        Assert.Equal({"D01"}, Ticked(table))
    End Sub

    <Fact>
    Public Sub AssignStudyReplacesTheRadiologistsAndTheWorklistFindsThem()
        Dim browser = Site.Open("ANNA")
        ' Assigning D02 and D03 replaces the earlier D01, so only those two come back ticked.
        Assert.Equal("Success", Assign(browser, "D02~D03~"))
        Assert.Equal({"D02", "D03"}, Ticked(browser.PageMethod("LoadRadiologist", ChestXRay)))
        browser.Send(Site.PagePath & "?Module=RAD")
        ' The worklist filtered by the doctor name Menon still lists the study after the
        ' reassignment.
        browser.PostBack("btnshow", "txtDoctor", "Menon")
        Assert.Equal({"B1001/XCH"}, browser.Rows())
        ' The unknown code D99 makes the insert fail, and AssignStudy returns without committing,
        ' so the earlier delete is rolled back and D02 and D03 stay.
        Assert.Equal("Failure", Assign(browser, "D99"))
        Assert.Equal({"D02", "D03"}, Ticked(browser.PageMethod("LoadRadiologist", ChestXRay)))
    End Sub

    <Fact>
    Public Sub AssignStudyOfNoSuchStudyAnswersAMessage()
        ' With a count of 9, no bill line matches the key, so the message is returned before
        ' anything is deleted.
        Assert.Equal("Study not found", (New RadiologyBLL).AssignStudy(New List(Of AssignStudy) From {New AssignStudy With {.DO_CODE = "D01"}}, "", "1001", "9", "XCH"))
    End Sub

    <Fact>
    Public Sub TheWorklistKeepsToTheAssignedRadiologist()
        ' The arguments are: Ordered studies, outlet RAD1, groups XR and CT, the last seven days,
        ' no bill, and order acceptance and show procedure both Y.
        Dim studies = Function(assigned As String, radiologist As String) (New RadiologyBLL).GetResultEntryDetails("Ordered", "RAD1", "'XR','CT'", Today.AddDays(-7), Today, "", "Y", "Y", assigned, "", radiologist).Rows.Count
        Assert.Equal(1, studies("Y", "D01"))
        Assert.Equal(0, studies("Y", "D02"))
        ' When assigned is not Y, or the radiologist is empty, the assignment condition drops out
        ' and all 5 studies return.
        Assert.Equal(5, studies("N", "D02"))
        Assert.Equal(5, studies("Y", ""))
    End Sub

    <Fact>
    Public Sub LoadAjaxFindsRadiologistsByName()
        Dim browser = Site.Open("ANNA")
        ' The matched part of the name is wrapped in a red span, and the link carries the name and
        ' code.
        Dim found = browser.PageMethod("LoadAjax", New With {.paramData = New With {.Type = "Radiologist", .sFilter = "nair"}})
        Assert.Contains("InsertRadiolgist('Dr. Priya Nair','D01');"">Dr. Priya <span style='color:red'>nair</span></a>", found)
        Assert.DoesNotContain("D02", found)
        Assert.Contains("No Data Found", browser.PageMethod("LoadAjax", New With {.paramData = New With {.Type = "Radiologist", .sFilter = "zz"}}))
        ' A fresh Site has never signed in, so it gets the session message.
        Assert.Contains("Session Expired", (New Site).PageMethod("LoadAjax", New With {.paramData = New With {.Type = "Radiologist", .sFilter = "nair"}}))
    End Sub

End Class
