Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Runs the served ChartLocator.aspx over HTTP against the patients of data.sql.
''' </summary>
Public Class ChartLocatorTests
    ''' <summary>
    ''' A set CHARTLOCATOR_URL replaces the local default, which is used only when the variable is
    ''' unset.
    ''' </summary>
    Private Shared ReadOnly PageUrl As String = If(Environment.GetEnvironmentVariable("CHARTLOCATOR_URL"), "http://127.0.0.1:8080/ChartLocator.aspx")
    Private ReadOnly Client As New HttpClient

    Public Sub New()
        ' Mono renders the focus script only for a browser it knows.
        Client.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36")
    End Sub

    Private Function Open(Optional ByVal query As String = "") As String
        ' Result blocks until the body arrives; a non-success status makes GetStringAsync fail,
        ' which surfaces here as an AggregateException.
        Return Client.GetStringAsync(PageUrl & query).Result
    End Function

    ''' <summary>
    ''' Posts back the text and hidden fields of a page to its form's address, as the client script
    ''' does when it clicks a server button, with some fields changed.
    ''' </summary>
    Private Function Post(ByVal page As String, ByVal button As String, ByVal ParamArray changes() As String) As String
        Dim form As New Dictionary(Of String, String)
        ' The lookahead only needs type text or hidden somewhere in the tag, so type may sit
        ' before or after name; names outside \w, buttons and checkboxes are never sent.
        For Each input As Match In Regex.Matches(page, "<input (?=[^>]*type=""(?:text|hidden)"")[^>]*name=""(\w+)""[^>]*>")
            ' An input without a value attribute posts an empty string, and a later input with the
            ' same name overwrites an earlier one.
            form(input.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        ' The hidden fields, the page's view state among them, travel back unchanged;
        ' __EVENTTARGET tells the page which server button raised the postback.
        form("__EVENTTARGET") = button
        ' Changes are name/value pairs: ("txtPatientID", "TEST1") sets one field, and an odd count
        ' throws on changes(i + 1).
        For i As Integer = 0 To changes.Length - 1 Step 2
            form(changes(i)) = changes(i + 1)
        Next
        ' The action is decoded and resolved against PageUrl, so a relative action such as
        ' "./ChartLocator.aspx" stays in the page's folder.
        Dim action = WebUtility.HtmlDecode(Regex.Match(page, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
        ' The status is not checked; whatever body the server returns becomes the next page.
        Return Client.PostAsync(New Uri(New Uri(PageUrl), action), New FormUrlEncodedContent(form)).Result.Content.ReadAsStringAsync().Result
    End Function

    Private Function Locate(ByVal page As String, ByVal number As String) As String
        Return Post(page, "btnloadgraph", "txtPatientID", number)
    End Function

    ''' <summary>
    ''' The value of an input, the address of a frame, or else the text of the element with that id.
    ''' </summary>
    Private Shared Function Shown(ByVal page As String, ByVal id As String) As String
        ' Groups are tag name, attributes before and after the id, and text up to the first "<"; a
        ' missing id leaves every group empty, so the result is "".
        Dim element = Regex.Match(page, "<(\w+)([^>]*) id=""" & id & """([^>]*)>([^<]*)")
        If element.Groups(1).Value = "input" OrElse element.Groups(1).Value = "iframe" Then
            Return WebUtility.HtmlDecode(Regex.Match(element.Groups(2).Value & element.Groups(3).Value, " (?:value|src)=""([^""]*)""").Groups(1).Value)
        End If
        Return element.Groups(4).Value
    End Function

    <Fact>
    Public Sub OpeningThePageFocusesThePatientBoxAndShowsNoDetails()
        Dim page = Open()
        Assert.Contains("WebForm_AutoFocus('txtPatientID')", page)
        Assert.Equal("", Shown(page, "divLbl_PatientName"))
        Assert.Equal("", Shown(page, "iFrameGraphPage"))
        Assert.DoesNotContain("LblConStatus", page)
    End Sub

    <Fact>
    Public Sub LocateShowsTheLatestMovementAndTheEarlierDates()
        ' Spaces and lower case show that the typed number is normalized before the box shows it
        ' again.
        Dim page = Locate(Open(), " test1 ")
        Assert.Equal("TEST1", Shown(page, "txtPatientID"))
        Assert.Equal("Asha Menon", Shown(page, "divLbl_PatientName"))
        Assert.Equal("40", Shown(page, "txtAge"))
        Assert.Equal("Female", Shown(page, "divLbl_gender"))
        Assert.Equal("Ward 3", Shown(page, "divLbl_chartocation"))
        ' The alternation accepts either a 24-hour or a 12-hour hour, so the test pins the date
        ' and minutes but not the clock style.
        Assert.Matches("2026 (14|2):05", Shown(page, "divLbl_chartoutdate"))
        Assert.Matches("2026 (08|8):00", Shown(page, "divLbl_chartindate"))
        Assert.Equal("Last Consult : Online", Shown(page, "LblConStatus"))
        ' Singleline lets the dot cross lines; the order proves the earlier movement is listed
        ' before the later one.
        Assert.Matches(New Regex("05/01/2026 09:30 AM.*\(Direct Chart Issue\).*10/03/2026 02:05 PM.*\(Admission\)", RegexOptions.Singleline), page)
        Assert.Contains("$('#tblprev tr:last div').addClass('selectdate')", page)
        ' For the latest movement refno is filled and Outdate left empty, so TrackChart selects by
        ' check-in serial.
        Assert.Equal("../MRD/TrackChart.aspx?refno=9002&ptno=TEST1&callfrom=trackchart&type=I&Outdate=&Ipno=IP200", Shown(page, "iFrameGraphPage"))
    End Sub

    <Theory>
    <InlineData("NOPE")>
    <InlineData("")>
    Public Sub UnknownOrEmptyNumberWarnsAndClearsTheForm(ByVal number As String)
        ' Locating TEST1 first fills the form, so the assertions see it cleared rather than merely
        ' never filled.
        Dim page = Locate(Locate(Open(), "TEST1"), number)
        Assert.Contains("ShowError('Warning','No data available to track chart')", page)
        Assert.Equal("", Shown(page, "txtPatientID"))
        Assert.Equal("", Shown(page, "txtPatientName"))
        Assert.Equal("", Shown(page, "divLbl_PatientName"))
        Assert.Equal("", Shown(page, "divLbl_gender"))
        Assert.Equal("", Shown(page, "divLbl_pId"))
        Assert.Equal("", Shown(page, "divLbl_chartocation"))
        Assert.DoesNotContain("LblConStatus", page)
        Assert.Equal("", Shown(page, "iFrameGraphPage"))
        Assert.DoesNotContain("tblprev'", page)
    End Sub

    <Theory>
    <InlineData("9002", "10/03/2026 14:05:00", "IP200", "I", "refno=9002&ptno=TEST1&callfrom=trackchart&type=I&Outdate=10%2f03%2f2026+14%3a05%3a00&Ipno=IP200")>
    <InlineData("", "05/01/2026 09:30:00", "", "R", "refno=&ptno=TEST1&callfrom=trackchartprev&type=R&Outdate=05%2f01%2f2026+09%3a30%3a00&Ipno=")>
    Public Sub PickingAPreviousDateLoadsItsMovementIntoTheFrame(ByVal refno As String, ByVal outdate As String, ByVal visit As String, ByVal type As String, ByVal query As String)
        ' The hidden fields carry what the client script sets when a date is picked; the expected
        ' query has Outdate form-encoded, so "10/03/2026 14:05:00" becomes
        ' "10%2f03%2f2026+14%3a05%3a00".
        Dim page = Post(Locate(Open(), "TEST1"), "btnprevload", "hdnrefno", refno, "hdnoutdate", outdate, "hdnVscSlno", visit, "hdnipop", type)
        Assert.Equal("../MRD/TrackChart.aspx?" & query, Shown(page, "iFrameGraphPage"))
    End Sub

    <Fact>
    Public Sub LocateAfterAnotherPatientShowsNoneOfTheEarlierOne()
        ' Picking TEST1's earlier date first leaves state behind that the TEST2 locate must not
        ' carry over.
        Dim page = Post(Locate(Open(), "TEST1"), "btnprevload", "hdnoutdate", "05/01/2026 09:30:00", "hdnrefno", "")
        page = Locate(page, "TEST2")
        Assert.Equal("Ravi Nair", Shown(page, "divLbl_PatientName"))
        Assert.Equal("", Shown(page, "divLbl_gender"))
        Assert.Equal("", Shown(page, "divLbl_chartindate"))
        Assert.DoesNotContain("LblConStatus", page)
        Assert.Equal("../MRD/TrackChart.aspx?refno=&ptno=TEST2&callfrom=trackchart&type=N&Outdate=&Ipno=", Shown(page, "iFrameGraphPage"))
    End Sub

    <Theory>
    <InlineData("refno=9002&ptno=TEST1&type=I&Outdate=05%2f01%2f2026+09%3a30%3a00&Ipno=IP200", "Ward 3", "12/03/2026 08:00 AM")>
    <InlineData("refno=&ptno=TEST1&type=R&Outdate=05%2f01%2f2026+09%3a30%3a00&Ipno=", "Records Desk", "Direct Chart Issue")>
    <InlineData("refno=&ptno=TEST1&type=I&Outdate=&Ipno=IP200", "Ward 3", "10/03/2026 02:05 PM")>
    <InlineData("refno=&ptno=NOPE&type=&Outdate=&Ipno=", "No data available to track chart", "No data")>
    Public Sub TrackChartShowsTheMovementItsAddressNames(ByVal query As String, ByVal shown1 As String, ByVal shown2 As String)
        ' Rows trace TrackChart's lookup: refno 9002 wins over an Outdate naming the older
        ' movement, so Ward 3 shows; without refno, Outdate picks Records Desk; with neither, the
        ' latest row shows; an unknown patient gets the no-data text.
        Dim page = Client.GetStringAsync(New Uri(New Uri(PageUrl), "MRD/TrackChart.aspx?" & query)).Result
        Assert.Contains(shown1, page)
        Assert.Contains(shown2, page)
    End Sub

    <Fact>
    Public Sub OpenedFromTheListLocatesAtOnceAndKeepsThePatientBoxDisabled()
        ' Opened from the list, the box keeps the number as passed, in lower case, and no clear
        ' button is rendered.
        Dim page = Open("?callfrom=List&ptno=test1")
        Assert.Equal("test1", Shown(page, "txtPatientID"))
        Assert.DoesNotContain("btnClear", page)
        Assert.Contains("$(document).ready(function() {   enterkeypress();});", page)
        ' The box's own value is posted back to locate the patient.
        page = Locate(page, Shown(page, "txtPatientID"))
        Assert.Equal("Asha Menon", Shown(page, "divLbl_PatientName"))
        Assert.Contains("$('#txtPatientID').prop('disabled', true);", page)
    End Sub
End Class
