Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

' Drives the page that start.sh serves, over HTTP, as a browser does.
Public Class PageTests

    ''' <summary>
    ''' The address the tests expect the page to be served on. Every Open appends its path to it.
    ''' </summary>
    Private Const Site As String = "http://127.0.0.1:8080"

    ' One visitor: its cookies, the page it is on and the form fields that the page holds.
    Private Class Browser
        ''' <summary>
        ''' The cookie container keeps the session cookie between requests, so the sign-in stays in
        ''' effect for later pages.
        ''' </summary>
        Private ReadOnly Client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
        Public Html As String
        Public Address As Uri
        Private ReadOnly Fields As New Dictionary(Of String, String)

        Public Sub Open(Url As String)
            ' Blocks on the task. Redirects are followed, so the page shown is the last one.
            Show(Client.GetAsync(Site & Url).Result)
        End Sub

        ' Posts the form back with its fields, changed by the name/value pairs given.
        Public Sub Post(ParamArray Pairs() As String)
            ' Pairs are read two at a time, name then value. Later pairs overwrite earlier ones
            ' and any field the page already held.
            For i = 0 To Pairs.Length - 1 Step 2
                Fields(Pairs(i)) = Pairs(i + 1)
            Next
            ' The action attribute is HTML-decoded so that an &amp; in its query string becomes &.
            Dim Action = WebUtility.HtmlDecode(Regex.Match(Html, "<form [^>]*action=""([^""]*)""").Groups(1).Value)
            ' A relative action resolves against the address of the current page.
            Show(Client.PostAsync(New Uri(Address, Action), New FormUrlEncodedContent(Fields)).Result)
        End Sub

        Public Function Value(Name As String) As String
            Return Fields(Name)
        End Function

        Private Sub Show(Response As HttpResponseMessage)
            Html = Response.Content.ReadAsStringAsync().Result
            ' RequestMessage is the last request after any redirects, so Address is the page where
            ' the browser ended up, which the sign-in assertions check.
            Address = Response.RequestMessage.RequestUri
            ' Clearing drops the fields of the previous page, so a post sends only what this page
            ' holds.
            Fields.Clear()
            For Each M As Match In Regex.Matches(Html, "<input ([^>]*)>")
                ' Buttons are left out so that only the button named in the posted pairs counts as
                ' clicked, as a browser sends just the pressed one.
                If Not Regex.IsMatch(M.Value, "type=""(button|submit)""") Then Fields(Attr(M.Value, "name")) = Attr(M.Value, "value")
            Next
            For Each M As Match In Regex.Matches(Html, "<select name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
                ' A select posts the value of its option marked selected, or an empty string when
                ' none is marked.
                Fields(M.Groups(1).Value) = Attr(Regex.Match(M.Groups(2).Value, "<option selected=""selected""[^>]*>").Value, "value")
            Next
            For Each M As Match In Regex.Matches(Html, "<textarea name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
                ' Line breaks right after the opening tag are dropped, so that saved text compares
                ' equal to what was typed.
                Fields(M.Groups(1).Value) = WebUtility.HtmlDecode(M.Groups(2).Value.TrimStart(ControlChars.Cr, ControlChars.Lf))
            Next
        End Sub

        Private Shared Function Attr(Tag As String, Name As String) As String
            ' The leading space stops, for example, value from matching inside another attribute
            ' whose name ends in value.
            Return WebUtility.HtmlDecode(Regex.Match(Tag, " " & Name & "=""([^""]*)""").Groups(1).Value)
        End Function
    End Class

    Private Shared Function PageUrl(PtNo As String, VisitNo As String, Optional VisitDate As String = "15/12/2026") As String
        ' Visit dates are dd/MM/yyyy by default, and the doctor is always D01.
        Return "/Infertilitysurgical.aspx?PT_NO=" & PtNo & "&VisitNo=" & VisitNo & "&DoCode=D01&VisitDate=" & VisitDate
    End Function

    ' A visit number of its own for each test.
    Private Shared Function NewVisit() As String
        ' Ticks give a fresh visit number, so each test starts on a visit with no saved record.
        Return "T" & DateTime.Now.Ticks
    End Function

    Private Shared Function OpenSignedIn(Url As String) As Browser
        Dim B As New Browser
        ' Signed out, this lands on the sign-in page, whose form stores the user code and returns
        ' to Url.
        B.Open(Url)
        B.Post("txtusercode", "U01", "btSignIn", "Sign in")
        Return B
    End Function

    Private Shared Sub Save(B As Browser, ParamArray Pairs() As String)
        ' __EVENTTARGET set to btSave makes the postback look like a click on the save control. It
        ' is appended last, so it wins over any pair with the same name.
        B.Post(Pairs.Concat({"__EVENTTARGET", "btSave"}).ToArray())
    End Sub

    <Fact>
    Public Sub Open_SignedOut_GoesThroughSignIn_AndFillsTheWifesFieldsForAWoman()
        Dim B As New Browser
        B.Open(PageUrl("P1001", NewVisit()))
        ' Without UserCode in the session, the request ends on the sign-in page.
        Assert.Equal("/stubs/SignIn.aspx", B.Address.AbsolutePath)
        B.Post("txtusercode", "U01", "btSignIn", "Sign in")
        Assert.Equal("/Infertilitysurgical.aspx", B.Address.AbsolutePath)
        ' hdnnew is Y because this fresh visit has no record yet.
        Assert.Equal("Y", B.Value("hdnnew"))
        ' P1001 is expected to be a woman, so only the wife's fields are prefilled from the
        ' patient row.
        Assert.Equal({"Anita Rao", "31", "", ""}, {B.Value("txtwifename"), B.Value("txtwifeage"), B.Value("txthusname"), B.Value("txthusage")})
    End Sub

    <Fact>
    Public Sub Open_FillsTheHusbandsFieldsForAMan()
        Dim B = OpenSignedIn(PageUrl("P1002", NewVisit()))
        Assert.Equal({"Ravi Rao", "35", "", ""}, {B.Value("txthusname"), B.Value("txthusage"), B.Value("txtwifename"), B.Value("txtwifeage")})
    End Sub

    ' The ovary detail is kept in the PCO select when the ovary is PCO, else in the abnormal text: both are posted here.
    <Fact>
    Public Sub Save_New_ShowsEveryValueWhenOpenedAgain()
        Dim Url = PageUrl("P1001", NewVisit())
        Dim B = OpenSignedIn(Url)
        Dim Values = {"txthusname", "Kumar Rao", "txthusoccupation", "Teacher", "txthusqalification", "MA", "txthusage", "36",
            "txtwifename", "Anita Rao", "txtwifeoccupation", "Nurse", "txtwifequalification", "BSc", "txtwifeage", "31",
            "txtdate", "10/12/2026", "selutrus", "Abnormal", "txtutrusabnormal", "Fibroid", "selrightovery", "PCO", "selrightoverypco", "Moderate",
            "selleftovery", "Abnormal", "txtleftoveryabnormal", "Endometrioma", "txtcystectomy", "Left", "sellod", "Done",
            "selrighttube", "Patent", "sellefttube", "Blocked", "seladhesion", "Mild", "selendometriosis", "Stage II", "txtotherlapro", "Clear fluid",
            "selcavity", "Abnormal", "txtcavityabnormal", "Septum", "selgalactorrhea", "No", "selhirsutisam", "Yes", "txtbaseline", "Day 2",
            "selbaseutrus", "Abnormal", "txtbaseutrusnormal", "Bulky", "selbaserightovery", "Abnormal", "txtbaserightoveryabnormal", "Cyst",
            "selbaseleftovery", "PCO", "selbaseleftoverypco", "Mild", "txtbaseothers", "None seen"}
        ' These four extra fields belong to the alternative that the chosen ovary type does not
        ' use, so they must come back empty.
        Save(B, Values.Concat({"txtrightoveryabnormal", "Ignored", "selleftoverypco", "Severe", "selbaserightoverypco", "Severe", "txtbaseleftoveryabnormal", "Ignored"}).ToArray())
        Assert.Contains("ShowSuccess();NextPage();", B.Html)

        B.Open(Url)
        ' After a save, reopening the visit marks the form as editing an existing record.
        Assert.Equal("N", B.Value("hdnnew"))
        For i = 0 To Values.Length - 1 Step 2
            ' The message names the field and the value it shows when they differ.
            Assert.True(Values(i + 1) = B.Value(Values(i)), Values(i) & ": " & B.Value(Values(i)))
        Next
        Assert.Equal({"", "", "", ""}, {B.Value("txtrightoveryabnormal"), B.Value("selleftoverypco"), B.Value("selbaserightoverypco"), B.Value("txtbaseleftoveryabnormal")})
    End Sub

    ' Saving again updates the visit's record; a stale form that would create a second record fails and keeps the user's edits.
    <Fact>
    Public Sub Save_Again_UpdatesTheSameRecord()
        Dim Url = PageUrl("P1001", NewVisit())
        Dim B = OpenSignedIn(Url)
        Save(B, "txthusname", "Kumar Rao", "txthusage", "36")
        ' This is the key the first save made, and later saves must keep it.
        Dim OpnKey = B.Value("hdnopnkey")
        Save(B, "txthusage", "37")
        Assert.Contains("ShowSuccess();NextPage();", B.Html)
        ' Forcing hdnnew back to Y sends the page down the create path for a visit that already
        ' has a record, which must fail.
        Save(B, "hdnnew", "Y", "txthusage", "38")
        Assert.Contains("ShowError('Error','Failed to save data.')", B.Html)
        Assert.DoesNotContain("ShowSuccess();", B.Html)
        ' The failed post still shows the user's 38.
        Assert.Equal("38", B.Value("txthusage"))

        B.Open(Url)
        ' Reopened, the record holds 37 from the second save, not 38.
        Assert.Equal({"N", OpnKey, "37"}, {B.Value("hdnnew"), B.Value("hdnopnkey"), B.Value("txthusage")})
    End Sub

    <Fact>
    Public Sub Save_MissingName_WarnsAndStoresNothing()
        Dim Url = PageUrl("P1002", NewVisit())
        Dim B = OpenSignedIn(Url)
        ' Nothing is changed. For the man P1002 the husband's name is prefilled, so the wife's
        ' name is reported missing.
        Save(B)
        Assert.Contains("ShowError('Warning','Wife Name Missing ')", B.Html)
        ' Now the wife's name is given and the husband's is cleared.
        Save(B, "txthusname", "", "txtwifename", "Lata Rao")
        Assert.Contains("ShowError('Warning','Husband Name Missing ')", B.Html)

        B.Open(Url)
        ' Neither of the warned saves stored a record.
        Assert.Equal("Y", B.Value("hdnnew"))
    End Sub

    <Fact>
    Public Sub Save_VisitDateNotDdMmYyyy_StoresNothingAndLogs()
        Dim Visit = NewVisit()
        ' yyyy-MM-dd is used here instead of the expected dd/MM/yyyy.
        Dim Url = PageUrl("P1001", Visit, "2026-12-15")
        Dim B = OpenSignedIn(Url)
        Save(B, "txthusname", "Kumar Rao")
        Assert.Contains("ShowError('Error','Failed to save data.')", B.Html)

        B.Open(Url)
        Assert.Equal("Y", B.Value("hdnnew"))
        ' The path climbs from the test output folder to the site's App_Data log.
        Dim Log = File.ReadAllLines(Path.Combine(AppContext.BaseDirectory, "../../../../src/App_Data/emr.log"))
        ' The log line must name the cause and this visit number.
        Assert.Contains(Log, Function(Line) Line.Contains("Invalid Visit Date") AndAlso Line.Contains(Visit))
    End Sub

End Class
