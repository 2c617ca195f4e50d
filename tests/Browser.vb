Imports System.Net
Imports System.Net.Http
Imports System.Text.Json
Imports System.Text.RegularExpressions

''' <summary>
''' A browser's session with the site (SITE_URL): signs in through the stand-in, opens the page and
''' posts its form back as the browser does, with the page's own fields and values.
''' </summary>
Public Class Browser
    Public Shared ReadOnly Site As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const PageUrl As String = "/PP/GeneralSettings.aspx"
    Private ReadOnly _client As HttpClient
    Public Html As String
    Public Location As String
    ''' <summary>What the form posts: enabled fields, checked boxes, selected options.</summary>
    Public Fields As New Dictionary(Of String, String)

    Public Sub New(Optional ByVal centralHospital As String = "Y", Optional ByVal signIn As Boolean = True)
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer}) With {.BaseAddress = New Uri(Site)}
        If signIn Then Open("/Login.aspx?UserCode=U01&CentralHospital=" & centralHospital)
    End Sub

    Public Function Open(Optional ByVal path As String = PageUrl) As Browser
        Return Take(_client.GetAsync(path).Result)
    End Function

    ''' <summary>Posts the form back with __EVENTTARGET target, as __doPostBack(target, '') does.</summary>
    Public Function Post(ByVal target As String) As Browser
        Dim form As New Dictionary(Of String, String)(Fields)
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = ""
        Return Take(_client.PostAsync(PageUrl, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>Calls the page method LoadAjax and returns its answer.</summary>
    Public Function LoadAjax(ByVal paramData As Object) As String
        Dim body As New StringContent(JsonSerializer.Serialize(New With {paramData}), Text.Encoding.UTF8, "application/json")
        Dim answer As String = _client.PostAsync(PageUrl & "/LoadAjax", body).Result.Content.ReadAsStringAsync().Result
        Return JsonDocument.Parse(answer).RootElement.GetProperty("d").GetString()
    End Function

    Private Function Take(ByVal response As HttpResponseMessage) As Browser
        Html = response.Content.ReadAsStringAsync().Result
        Location = response.RequestMessage.RequestUri.AbsolutePath
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input\b([^>]*)>")
            Dim a = Attributes(input.Groups(1).Value)
            If Not a.ContainsKey("name") OrElse a.ContainsKey("disabled") OrElse a.GetValueOrDefault("type") = "button" Then Continue For
            If a.GetValueOrDefault("type") = "checkbox" Then
                If a.ContainsKey("checked") Then Fields(a("name")) = "on"
            Else
                Fields(a("name")) = If(a.ContainsKey("value"), a("value"), "")
            End If
        Next
        For Each list As Match In Regex.Matches(Html, "<select\b([^>]*)>(.*?)</select>", RegexOptions.Singleline)
            Dim a = Attributes(list.Groups(1).Value)
            Dim chosen As String = Selected(list)
            If Not a.ContainsKey("disabled") AndAlso chosen IsNot Nothing Then Fields(a("name")) = chosen
        Next
        Return Me
    End Function

    ''' <summary>The values of a list's options.</summary>
    Public Function Options(ByVal name As String) As List(Of String)
        Return OptionTags(List(name)).Select(Function(o) o("value")).ToList()
    End Function

    Public Function Selected(ByVal name As String) As String
        Return Selected(List(name))
    End Function

    ''' <summary>A list's select tag: Groups(1) holds its attributes, Groups(2) its options.</summary>
    Private Function List(ByVal name As String) As Match
        Return Regex.Match(Html, "<select name=""" & Regex.Escape(name) & """([^>]*)>(.*?)</select>", RegexOptions.Singleline)
    End Function

    Private Shared Function OptionTags(ByVal list As Match) As List(Of Dictionary(Of String, String))
        Return Regex.Matches(list.Groups(2).Value, "<option\b([^>]*)>").Select(Function(o) Attributes(o.Groups(1).Value)).ToList()
    End Function

    ''' <summary>The selected option's value; a single list shows its first option when none is selected.</summary>
    Private Shared Function Selected(ByVal list As Match) As String
        Dim picked = OptionTags(list)
        If picked.Count = 0 OrElse list.Groups(1).Value.Contains("multiple") Then Return picked.Where(Function(o) o.ContainsKey("selected")).Select(Function(o) o("value")).FirstOrDefault()
        Return If(picked.FirstOrDefault(Function(o) o.ContainsKey("selected")), picked(0))("value")
    End Function

    ''' <summary>The postback target of the link whose text is text (a gateway's name in the list).</summary>
    Public Function LinkTarget(ByVal text As String) As String
        Return Regex.Match(Html, "__doPostBack\(&#39;([^&]+)&#39;,&#39;&#39;\)""[^>]*>" & Regex.Escape(text) & "<").Groups(1).Value
    End Function

    Public Function IsDisabled(ByVal name As String) As Boolean
        Return Regex.IsMatch(Html, "<\w+ name=""" & Regex.Escape(name) & """[^>]*disabled")
    End Function

    Private Shared Function Attributes(ByVal tag As String) As Dictionary(Of String, String)
        Return Regex.Matches(tag, "([\w-]+)=""([^""]*)""").GroupBy(Function(m) m.Groups(1).Value.ToLower()) _
            .ToDictionary(Function(g) g.Key, Function(g) WebUtility.HtmlDecode(g.First().Groups(2).Value))
    End Function

    ''' <summary>Runs SQL on the site's database (PORTAL_DB) with the sqlite3 command.</summary>
    Public Shared Function Sql(ByVal statements As String) As String
        Dim info As New Diagnostics.ProcessStartInfo("sqlite3", {If(Environment.GetEnvironmentVariable("PORTAL_DB"), "../src/App_Data/Portal.db"), statements}) With {.RedirectStandardOutput = True}
        Using run As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim output As String = run.StandardOutput.ReadToEnd().Trim()
            run.WaitForExit()
            Return output
        End Using
    End Function
End Class
