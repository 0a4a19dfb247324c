''' <summary>Shifting a patient: Save through the page's own checks, and the page methods that the bed pick rests on.</summary>
<Collection("Host")>
Public Class ShiftTests
    ''' <summary>
    ''' Shared through the "Host" collection, so every test class in that collection uses the same
    ''' host.
    ''' </summary>
    Private ReadOnly Host As HostFixture

    Public Sub New(ByVal oHost As HostFixture)
        Host = oHost
        ' xUnit builds a new instance for each test, so every test starts from freshly reset data
        ' and one test's shift cannot leak into the next.
        Host.ResetDatabase()
    End Sub

    ''' <summary>Opens a patient's page and presses Save with the held bed row ticked and a picked bed.</summary>
    Public Shared Function Save(ByVal browser As Browser, ByVal sQuery As String, ByVal iRow As Integer, ByVal sBedCode As String, ByVal sRoomType As String, ByVal dShift As DateTime, Optional ByVal sIcu As String = "N") As String
        ' The page must be opened first so the Save postback carries that page's state.
        browser.Open(sQuery)
        ' The tick key is built by plain concatenation, so row 1 gives "rptBedList$ctl01$ChkSel";
        ' rows 10 and above would give "ctl010", so callers keep iRow within 0 to 9.
        Return browser.PostBack("btSave", New Dictionary(Of String, String) From {
            {"rptBedList$ctl0" & iRow & "$ChkSel", "on"}, {"Hid_Bed_Code", sBedCode}, {"Hid_Bed_Number", "Bed " & sBedCode},
            {"Hid_Nursing_Station", "General Ward Station"}, {"Hid_Room_Type", sRoomType}, {"Hid_Room_TypeDesc", "Room " & sRoomType},
            {"Hid_Room_Category", "RC01"}, {"hidICUBed", sIcu}, {"txtOccuppiedDate", Browser.PageDate(dShift)}})
    End Function

    <Fact>
    Public Sub Save_MovesThePatientToTheNewBed()
        Dim browser As New Browser(Host)
        ' One hour back falls after the patient's existing occupancy and before now, so none of
        ' the date checks refuse it.
        Dim shift As DateTime = DateTime.Now.AddHours(-1)
        Dim html As String = Save(browser, "Pt_No=PT1001&IpNo=IP001&Cmodule=NS", 1, "BD03", "RT01", shift)
        Assert.Contains("ShowError('Info','Bed Shifted Successfully');", html)
        Assert.Contains("ShowDialogCleaningRequest('1','IP001','P','N');", html)
        Assert.Contains("data-currbed=""BD03"">W101-C<", html)
        Assert.DoesNotContain("data-currbed=""BD01""", html)
        ' The second postback shows the bed history, where the old and new rows can be checked
        ' against the shift time.
        html = browser.PostBack("ViewButton", New Dictionary(Of String, String))
        ' The invariant format keeps the expected text independent of the test machine's culture;
        ' a shift at 14:07:09 prints as "2:07:09 PM".
        Dim released As String = shift.ToString("M/d/yyyy h:mm:ss tt", Globalization.CultureInfo.InvariantCulture)
        ' The old bed W101-A keeps its own occupied time and is released exactly at the shift
        ' time. The new bed W101-C is occupied from that same time and has an empty release label.
        Assert.Matches("W101-A[\s\S]*lblOccup[^>]*>[^<]+<[\s\S]*lblRelease[^>]*>" & released & "<[\s\S]*W101-C[\s\S]*lblOccup[^>]*>" & released & "<[\s\S]*lblRelease[^>]*><", html)
    End Sub

    <Theory>
    <InlineData("Pt_No=PT1003&IpNo=IP003", "before admission", "Shift date cannot be less than admission date")>
    <InlineData("Pt_No=PT1003&IpNo=IP003", "before the last occupied bed", "Shift date cannot be less than last occupied date")>
    <InlineData("Pt_No=PT1002&IpNo=IP002", "past the grace period", "Shift date cannot be less than grace period")>
    <InlineData("Pt_No=PT1002&IpNo=IP002", "later than now", "Shift date cannot be greater than current date & time")>
    Public Sub Save_RefusesShiftDatesOutOfRange(ByVal sQuery As String, ByVal sWhen As String, ByVal sMessage As String)
        ' The dates depend on the current time, which attribute arguments cannot hold, so each
        ' InlineData row names its case and the date is computed here.
        Dim shifts As New Dictionary(Of String, DateTime) From {
            {"before admission", DateTime.Now.AddHours(-50)},                              ' IP003 came in yesterday at 08:00
            {"before the last occupied bed", DateTime.Today.AddDays(-1).AddHours(8.5)},    ' its bystander bed is held from 09:00
            {"past the grace period", DateTime.Today.AddDays(-4).AddHours(11)},            ' IP002 came in 4 days ago at 10:00; grace is 48 h
            {"later than now", DateTime.Now.AddHours(1)}}
        ' Row 1 is ticked and the target bed is the same in all cases, so only the date decides
        ' which warning appears.
        Dim html As String = Save(New Browser(Host), sQuery, 1, "BD03", "RT01", shifts(sWhen))
        Assert.Contains("ShowError('Warning', '" & sMessage & "')", html)
    End Sub

    <Fact>
    Public Sub Save_RefusesBystanderToIcuSameBedDischargedAndNoTick()
        ' Row 2 is the bystander bed, and "Y" marks the target as an ICU bed.
        Assert.Contains("Bystander shifting to ICU Bed is not possible", Save(New Browser(Host), "Pt_No=PT1003&IpNo=IP003", 2, "BD06", "RT03", DateTime.Now.AddMinutes(-5), "Y"))
        Assert.Contains("Bed is already Occupied by Same Patient", Save(New Browser(Host), "Pt_No=PT1002&IpNo=IP002", 1, "BD04", "RT02", DateTime.Now.AddMinutes(-5)))
        Assert.Contains("ShowError('Error','Patient Already Discharged');", Save(New Browser(Host), "Pt_No=PT1004&IpNo=IP004", 1, "BD01", "RT01", DateTime.Now.AddMinutes(-5)))
        Dim browser As New Browser(Host)
        browser.Open("Pt_No=PT1003&IpNo=IP003")
        ' No ChkSel field is posted, so no row is ticked even though a bed is picked.
        Assert.Contains("ShowError('Warning','Please Select a Bed');", browser.PostBack("btSave", New Dictionary(Of String, String) From {
            {"Hid_Bed_Code", "BD03"}, {"Hid_Bed_Number", "W101-C"}, {"Hid_Nursing_Station", "General Ward Station"}, {"Hid_Room_Type", "RT01"},
            {"Hid_Room_TypeDesc", "General Ward"}, {"txtOccuppiedDate", Browser.PageDate(DateTime.Now.AddMinutes(-5))}}))
    End Sub

    <Fact>
    Public Sub Save_FromABedAlreadyLeft_SaysSo()
        Dim first As New Browser(Host)
        Dim stale As New Browser(Host)
        ' The stale page must be opened before the first browser saves, so it still shows the bed
        ' the patient is about to leave.
        stale.Open("Pt_No=PT1003&IpNo=IP003")
        Assert.Contains("Bed Shifted Successfully", Save(first, "Pt_No=PT1003&IpNo=IP003", 1, "BD03", "RT01", DateTime.Now.AddMinutes(-5)))
        Dim html As String = stale.PostBack("btSave", New Dictionary(Of String, String) From {
            {"rptBedList$ctl01$ChkSel", "on"}, {"Hid_Bed_Code", "BD06"}, {"Hid_Bed_Number", "ICU-1"}, {"Hid_Nursing_Station", "ICU Station"},
            {"Hid_Room_Type", "RT03"}, {"Hid_Room_TypeDesc", "ICU"}, {"txtOccuppiedDate", Browser.PageDate(DateTime.Now.AddMinutes(-2))}})
        ' The message names the bed that the stale page's row 1 still points at, not the bed that
        ' was picked.
        Assert.Contains("ShowError('Warning','Patient already shifted from the bed: R103-S');", html)
    End Sub

    <Fact>
    Public Sub GetBedPackage_AnswersInPackageUsedUpAndNotInPackage()
        Dim browser As New Browser(Host)
        ' An empty msg with pk echoed back means BD06 is inside package PK01 for IP002.
        Dim icu = CType(browser.CallPage("GetBedPackage", New Dictionary(Of String, String) From {{"pkCode", "PK01"}, {"bdcode", "BD06"}, {"ipNo", "IP002"}}), Dictionary(Of String, Object))
        Assert.Equal("", icu("msg"))
        Assert.Equal("PK01", icu("pk"))
        Dim usedUp = CType(browser.CallPage("GetBedPackage", New Dictionary(Of String, String) From {{"pkCode", "PK01"}, {"bdcode", "BD05"}, {"ipNo", "IP002"}}), Dictionary(Of String, Object))
        ' BD05 is under the package, but its room period is used up, so pk comes back empty.
        Assert.Equal("Package Room period exceed for this Room Type", usedUp("msg"))
        Assert.Equal("", usedUp("pk"))
        Dim outside = CType(browser.CallPage("GetBedPackage", New Dictionary(Of String, String) From {{"pkCode", "PK01"}, {"bdcode", "BD03"}, {"ipNo", "IP002"}}), Dictionary(Of String, Object))
        ' Only msg is checked for a bed outside the package.
        Assert.Equal("Bed not under Package", outside("msg"))
    End Sub

    <Fact>
    Public Sub GetPatientOccupied_NamesWhoHoldTheBed()
        Dim result = CType(New Browser(Host).CallPage("GetPatientOccupied", New Dictionary(Of String, String) From {{"bdcode", "BD05"}, {"hocode", "MH01"}}), Dictionary(Of String, Object))
        Assert.Contains("1. Joseph Thomas", CStr(result("pnames")))
        Assert.Contains("Shift this patient also?", CStr(result("pnames")))
        ' The lower-case name with angle brackets shows how names are rendered.
        Host.Sql("UPDATE PATIENT SET PTC_PTNAME = 'joseph thomas <baby>' WHERE PT_NO = 'PT1003';")
        result = CType(New Browser(Host).CallPage("GetPatientOccupied", New Dictionary(Of String, String) From {{"bdcode", "BD05"}, {"hocode", "MH01"}}), Dictionary(Of String, Object))
        ' The rendered name comes back title-cased and HTML-encoded, with each entry ending in
        ' "</br>".
        Assert.Contains("1. Joseph Thomas &lt;Baby&gt;</br>", CStr(result("pnames")))
    End Sub

    <Fact>
    Public Sub GetBedList_OwnStationOrAllStations()
        Dim browser As New Browser(Host)
        ' With all set to "N", only station NS02's beds are listed.
        Dim own = CStr(CType(browser.CallPage("GetBedList", New Dictionary(Of String, String) From {{"nscode", "NS02"}, {"hocode", "MH01"}, {"all", "N"}}), Dictionary(Of String, Object))("rows"))
        Assert.Contains("data-bd_code='BD06'", own)
        Assert.DoesNotContain("data-ns_code='NS01'", own)
        ' With all set to "Y", the station code is left empty and beds from every station appear,
        ' including BD05, which is occupied and flagged data-occupied='Y'. BD01 is still absent.
        Dim all = CStr(CType(browser.CallPage("GetBedList", New Dictionary(Of String, String) From {{"nscode", ""}, {"hocode", "MH01"}, {"all", "Y"}}), Dictionary(Of String, Object))("rows"))
        Assert.Contains("data-bd_code='BD06'", all)
        Assert.Contains("data-bd_code='BD03'", all)
        Assert.Contains("data-bd_code='BD05'", all)
        Assert.Contains("data-occupied='Y'", all)
        Assert.DoesNotContain("data-bd_code='BD01'", all)
    End Sub
End Class
