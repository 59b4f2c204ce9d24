Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Plain HTTP tests of the screen and its SelectOpnKey page method, each Site being its own cookie
''' session on the running site's fixed orders.
''' </summary>
Public Class ScreenTests

    <Fact>
    Public Sub SignedOutIsSentToSignInThenTheScreenOpensOnTodaysOrders()
        ' Redirects are off, so the 302 from CheckSession is seen rather than followed.
        Dim response As HttpResponseMessage = New Site(signIn:=False).Send(New HttpRequestMessage(HttpMethod.Get, Site.Screen))
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.StartsWith("/stubs/SignIn.aspx?ReturnUrl=", response.Headers.Location.ToString())

        Dim page As String = New Site().Open()
        Assert.Contains("value=""" & Site.Today & """ name=""txtFrom""", page)
        Assert.Contains("value=""" & Site.Today & """ name=""txtTo""", page)
        ' Today's two orders, sorted by reqdate then dr_slno.
        Assert.Equal({"PT000345", "PT000012"}, Site.Patients(page))
        Assert.Contains("name=""hdnDigitalPrint"" id=""hdnDigitalPrint"" type=""hidden"" value=""Y""", page)
    End Sub

    <Fact>
    Public Sub ShowListsTheOrdersOfTheDatesAndFilters()
        Dim session As New Site()
        Dim weekAgo As String = DateTime.Today.AddDays(-7).ToString("dd/MM/yyyy")
        ' From a week ago to today's To: four orders, PT000012 twice.
        Assert.Equal({"PT000012", "PT000678", "PT000345", "PT000012"}, Site.Patients(session.Show("txtFrom", weekAgo)))
        ' The name matches as a part, ignoring case.
        Assert.Equal({"PT000678"}, Site.Patients(session.Show("txtFrom", weekAgo, "txtPatientName", "MEERA")))
        ' 12 is converted to PT000012 and matched exactly.
        Assert.Equal({"PT000012", "PT000012"}, Site.Patients(session.Show("txtFrom", weekAgo, "txtPatientNo", "12")))
        Assert.Equal({"PT000678", "PT000345"}, Site.Patients(session.Show("txtFrom", weekAgo, "txtDoctor", "latha")))
        ' The radio group posts the checked radio's id as its value.
        Assert.Equal({"PT000678", "PT000012"}, Site.Patients(session.Show("txtFrom", weekAgo, "pttype", "radOp")))
        Assert.Equal({"PT000345"}, Site.Patients(session.Show("txtFrom", weekAgo, "pttype", "radIp")))
        Assert.Equal({"PT000012"}, Site.Patients(session.Show("txtFrom", weekAgo, "pttype", "radDS")))
    End Sub

    <Fact>
    Public Sub PatientNumbersAreTakenShortOrInAnyCase()
        Dim session As New Site()
        Assert.Equal({"PT000345"}, Site.Patients(session.Show("txtPatientNo", "pt000345")))
        ' 345X is not all digits, so it is only upper-cased and matches nothing.
        Assert.Empty(Site.Patients(session.Show("txtPatientNo", "345X")))
    End Sub

    <Fact>
    Public Sub AFromDateNotInDayMonthYearListsEverythingUpToTheToDate()
        Dim session As New Site()
        ' A From that fails dd/MM/yyyy becomes DateTime.MinValue, listing all four orders up to
        ' today.
        Assert.Equal(4, Site.Patients(session.Show("txtFrom", DateTime.Today.ToString("yyyy-MM-dd"))).Length)
        ' With both dates junk, To falls back to From, a one-day range at DateTime.MinValue.
        Assert.Empty(Site.Patients(session.Show("txtFrom", "junk", "txtTo", "junk")))
    End Sub

    <Fact>
    Public Sub NeedSlipListsOnlyTheOrdersWithThatFlag()
        Dim session As New Site()
        ' NSReq is read from the query string on the first GET, which lists orders right away.
        Assert.Equal({"PT000345"}, Site.Patients(session.Open(Site.Screen & "?NSReq=Y")))
        Assert.Equal({"PT000012"}, Site.Patients(session.Open(Site.Screen & "?NSReq=N")))
    End Sub

    Private Shared Function SelectOpnKey(ByVal paramData As String) As String
        ' Page methods take a JSON body whose member names the parameter; the answer comes back
        ' wrapped in d.
        Dim request As New HttpRequestMessage(HttpMethod.Post, Site.Screen & "/SelectOpnKey") With {
            .Content = New StringContent("{""paramData"":{" & paramData & "}}", Encoding.UTF8, "application/json")}
        ' Sent signed out; the page method answers without a session.
        Return New Site(signIn:=False).Send(request).Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub SelectOpnKeyAnswersTheKeyOfTheRowsConsultation()
        Assert.Equal("{""d"":{""OpnKey"":""OPN5001""}}", SelectOpnKey("""patType"":""OP"",""vscslno"":""5001"",""ptNo"":""PT000012"",""doCode"":""D01"""))
        ' The IP case matches on the reqdate day.
        Assert.Equal("{""d"":{""OpnKey"":""IPN0101""}}", SelectOpnKey("""patType"":""IP"",""ipNo"":""IP0101"",""ptNo"":""PT000345"",""doCode"":""D02"",""reqdate"":""" & Site.Today & """"))
    End Sub

    <Fact>
    Public Sub AnUnknownConsultationGivesNoKey()
        ' The same visit under another doctor has no row, so OpnKey is null.
        Assert.Equal("{""d"":{""OpnKey"":null}}", SelectOpnKey("""patType"":""OP"",""vscslno"":""5001"",""ptNo"":""PT000012"",""doCode"":""D02"""))
        Dim yesterday As String = DateTime.Today.AddDays(-1).ToString("dd/MM/yyyy")
        ' The IP consultation is today's, so yesterday finds none.
        Assert.Equal("{""d"":{""OpnKey"":null}}", SelectOpnKey("""patType"":""IP"",""ipNo"":""IP0101"",""ptNo"":""PT000345"",""doCode"":""D02"",""reqdate"":""" & yesterday & """"))
    End Sub

End Class
