''' <summary>After a shift: the cleaning request for the bed left, and View Previous with Back.</summary>
<Collection("Host")>
Public Class AfterShiftTests
    Private ReadOnly Host As HostFixture

    Public Sub New(ByVal oHost As HostFixture)
        Host = oHost
        Host.ResetDatabase()
    End Sub

    <Fact>
    Public Sub CleaningRequest_StoredForABed_RefusedWithoutOne()
        Dim browser As New Browser(Host)
        Dim request As New Dictionary(Of String, String) From {{"bedcode", "BD01"}, {"status", "U"}, {"reason", "Bystander's linen"}, {"docode", "DR01"}, {"ipno", "IP001"}}
        Assert.Equal(True, browser.CallPage("CleaningRequest", request))
        Assert.Equal("BD01|Bystander's linen", Host.Sql("SELECT BD_CODE, CRC_REMARKS FROM CLEANING_REQUEST;").Trim())
        request("bedcode") = ""
        Assert.Equal(False, browser.CallPage("CleaningRequest", request))
    End Sub

    <Fact>
    Public Sub ViewPrevious_ListsTheStaysInPages_BackShowsTheForm()
        Dim browser As New Browser(Host)
        ShiftTests.Save(browser, "Pt_No=PT1001&IpNo=IP001", 1, "BD03", "RT01", DateTime.Now.AddHours(-1))
        Dim html As String = browser.PostBack("ViewButton", New Dictionary(Of String, String))
        Assert.Contains("$('#divPatientRoomRent').show();$('#DivHid').hide();", html)
        Assert.Contains("setMultiServicePageNation()", html)
        Assert.Equal(2, Text.RegularExpressions.Regex.Matches(html, "lblRelease_\d").Count)
        Assert.Matches("id=""ViewButton""[^>]*value=""Back""|value=""Back""[^>]*id=""ViewButton""", html)
        Assert.DoesNotContain("id=""btSave""", html)
        html = browser.PostBack("ViewButton", New Dictionary(Of String, String))
        Assert.Contains("$('#divPatientRoomRent').hide();$('#DivHid').show();", html)
        Assert.Matches("value=""View Previous""[^>]*id=""ViewButton""|id=""ViewButton""[^>]*value=""View Previous""", html)
        Assert.Contains("id=""btSave""", html)
    End Sub
End Class
