Imports System.Net
Imports System.Net.Http

''' <summary>
''' One user of the site that ./run test serves: a session cookie and the page last shown, whose form
''' it posts back as a browser does.
''' </summary>
Public Class Browser
    Public Const Registrants As String = "/Apps/Registrants.aspx"
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()})
    Public Url As String
    Public Html As String

    ''' <summary>
    ''' A new session on the registrant search.
    ''' </summary>
    Public Shared Function Opened() As Browser
        Dim b As New Browser()
        b.Open(Registrants)
        Return b
    End Function

    Public Function Open(ByVal path As String) As String
        Return Show(client.GetAsync("http://127.0.0.1:8080" & path).Result)
    End Function

    ''' <summary>
    ''' Posts the form's hidden and text fields and checked radio buttons, changed by the pairs of
    ''' control ID and value.
    ''' </summary>
    Public Function Post(ByVal target As String, ByVal argument As String, ParamArray changes() As String) As String
        Dim fields As New Dictionary(Of String, String)
        Dim names As New List(Of String)
        For Each input As Match In Regex.Matches(Html, "<input [^>]*>")
            Dim a As New Dictionary(Of String, String) From {{"value", ""}}
            For Each attribute As Match In Regex.Matches(input.Value, "(\w+)=""([^""]*)""")
                a(attribute.Groups(1).Value) = WebUtility.HtmlDecode(attribute.Groups(2).Value)
            Next
            names.Add(a("name"))
            If a("type") <> "submit" AndAlso (a("type") <> "radio" OrElse a.ContainsKey("checked")) Then fields(a("name")) = a("value")
        Next
        fields("__EVENTTARGET") = target
        fields("__EVENTARGUMENT") = argument
        For i As Integer = 0 To changes.Length - 1 Step 2
            Dim id As String = "$" & changes(i)
            fields(names.First(Function(n) n.EndsWith(id))) = changes(i + 1)
        Next
        Return Show(client.PostAsync(Url, New FormUrlEncodedContent(fields)).Result)
    End Function

    Public Function Search(ParamArray changes() As String) As String
        Return Post("", "", changes.Concat({"btnSearch", "Search"}).ToArray())
    End Function

    ''' <summary>
    ''' Clicks the first postback link with this text whose control's ID ends with id.
    ''' </summary>
    Public Function Follow(ByVal id As String, ByVal text As String, ParamArray changes() As String) As String
        Dim link As Match = Regex.Match(Html, "__doPostBack\((?:'|&#39;)([^'&]*" & id & ")(?:'|&#39;),(?:'|&#39;)([^'&]*)(?:'|&#39;)\)""[^>]*>" & text & "<")
        Assert.True(link.Success, "no link " & text)
        Return Post(link.Groups(1).Value, link.Groups(2).Value, changes)
    End Function

    ''' <summary>
    ''' The labels of a radio button list's items, the checked ones marked with a star.
    ''' </summary>
    Public Function Items(ByVal list As String) As String
        Return String.Join(",", From m As Match In Regex.Matches(Html, "id=""\w+_" & list & "_\d+""[^>]*?( checked=""checked"")? /><label[^>]*>([^<]*)")
                                Select m.Groups(2).Value & If(m.Groups(1).Success, "*", ""))
    End Function

    Private Function Show(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri.ToString()
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
