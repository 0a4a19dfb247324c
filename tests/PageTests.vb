''' <summary>Opening a patient's page: what it shows, and who sees All and Save.</summary>
<Collection("Host")>
Public Class PageTests
    Private ReadOnly Host As HostFixture

    Public Sub New(ByVal oHost As HostFixture)
        Host = oHost
        Host.ResetDatabase()
    End Sub

    <Fact>
    Public Sub SignedIn_PageShowsPatientAdmissionPackageAndHeldBeds()
        Dim browser As New Browser(Host)
        browser.Open("Pt_No=PT1002&IpNo=IP002&AdmitDate=x&DoCode=DR02")
        Assert.Matches("Meera Nair&nbsp;,&nbsp;  <span>F/ \d+Y( \d+M)?( \d+D)?</span>", browser.Html)
        Assert.Matches("id=""Div_IP_Number""[^>]*>IP002<", browser.Html)
        Assert.Contains(">Dr. Vikram Menon<", browser.Html)
        Assert.Contains(">Knee Replacement Package<", browser.Html)
        Assert.Matches("lblBedNo_0"" data-currbed=""BD04"">R102<", browser.Html)
        Host.Sql("UPDATE PATIENT SET PTC_PTNAME = 'meera nair <twin a>' WHERE PT_NO = 'PT1002';")
        browser.Open("Pt_No=PT1002&IpNo=IP002&AdmitDate=x&DoCode=DR02")
        Assert.Contains(">Meera Nair &lt;Twin A&gt;&nbsp;,", browser.Html)
    End Sub

    <Fact>
    Public Sub AllShowsOnlyWithItsMenu()
        Dim withMenu As New Browser(Host, "U01")
        withMenu.Open("Pt_No=PT1001&IpNo=IP001")
        Assert.Contains("id=""ChkAll""", withMenu.Html)
        Dim withoutMenu As New Browser(Host, "U02")
        withoutMenu.Open("Pt_No=PT1001&IpNo=IP001")
        Assert.DoesNotContain("id=""ChkAll""", withoutMenu.Html)
    End Sub

    <Fact>
    Public Sub FromIP_SaveNeedsTheAddRight()
        Dim withRight As New Browser(Host, "U01")
        withRight.Open("Pt_No=PT1001&IpNo=IP001&From=IP")
        Assert.Contains("id=""btSave""", withRight.Html)
        Dim withoutRight As New Browser(Host, "U02")
        withoutRight.Open("Pt_No=PT1001&IpNo=IP001&From=IP")
        Assert.DoesNotContain("id=""btSave""", withoutRight.Html)
    End Sub

    <Fact>
    Public Sub WithoutSession_RedirectsToSignIn_WithoutHoCode_StillShowsThePatient()
        Dim browser As New Browser(Host, Nothing)
        Dim response = browser.Open("Pt_No=PT1001&IpNo=IP001")
        Assert.Equal(Net.HttpStatusCode.Found, response.StatusCode)
        Assert.Contains("/Login.aspx?ReturnUrl=%2fNS%2fBedShifting.aspx", response.Headers.Location.OriginalString)
        Dim withoutHoCode As New Browser(Host, "U01", Nothing)
        Assert.Equal(Net.HttpStatusCode.OK, withoutHoCode.Open("Pt_No=PT1001&IpNo=IP001").StatusCode)
        Assert.Contains(">Ravi Kumar&nbsp;,", withoutHoCode.Html)
    End Sub
End Class
