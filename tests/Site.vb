''' <summary>The page as the site serves it (started by start.sh on PORT), a signed-in browser's requests, and the database.</summary>
Public Class Site

    ''' <summary>
    ''' PORT from the environment, else 8089.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8089")
    Public Const PageUrl As String = "/Billing/BillPettyCash.aspx"
    ''' <summary>
    ''' The test database, which Query reads and writes directly, apart from the site.
    ''' </summary>
    Private Const ConnectionString As String = "Server=localhost;Database=pettycash;User ID=pettycash;Password=pettycash"

    Public ReadOnly Client As HttpClient
    Public Html As String

    Public Sub New(Optional userCode As String = "U1", Optional counterCode As String = "C1", Optional signIn As Boolean = True)
        ' The cookie container keeps the session cookie across requests; redirects are followed
        ' only when signing in, so a client that isn't signed in sees the raw redirect.
        Client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = signIn}) With {.BaseAddress = New Uri(BaseUrl)}
        If signIn Then
            ' Posts the four session codes to the sign-in handler, with outlet OU1 and head office
            ' HO1 fixed.
            Send("/SignIn.aspx", New Dictionary(Of String, String) From {
                 {"UserCode", userCode}, {"OutletCode", "OU1"}, {"CounterCode", counterCode}, {"HoCode", "HO1"}})
        End If
    End Sub

    Public Function Open(Optional query As String = "") As HttpResponseMessage
        Dim response As HttpResponseMessage = Client.GetAsync(PageUrl & query).Result
        Html = response.Content.ReadAsStringAsync().Result
        Return response
    End Function

    ''' <summary>Posts the page's fields, changed as given, through the hidden btnAdvSave as an async postback.</summary>
    Public Sub Save(changes As Dictionary(Of String, String))
        ' ddlMode's selected option, or R when none is marked selected.
        Dim selected As Match = Regex.Match(Html, "<option selected=""selected"" value=""(\w)""")
        ' ScriptManager1, __EVENTTARGET and __ASYNCPOST make the server treat the post as an
        ' UpdatePanel async postback raised by btnAdvSave.
        Dim form As New Dictionary(Of String, String) From {
            {"ScriptManager1", "UpdatePanel1|btnAdvSave"}, {"__EVENTTARGET", "btnAdvSave"}, {"__EVENTARGUMENT", ""}, {"__ASYNCPOST", "true"}, {"txtreason", ""},
            {"ddlMode", If(selected.Success, selected.Groups(1).Value, "R")},
            {"txtDescription", WebUtility.HtmlDecode(Regex.Match(Html, "<textarea[^>]*>([^<]*)</textarea>").Groups(1).Value)}}
        ' Carries the view state, event validation and hidden fields over from the last answer so
        ' the page sees its own state.
        For Each name As String In {"__VIEWSTATE", "__EVENTVALIDATION", "hidSlno", "hidCancel", "hidBval", "hidEdit", "hidDayClose", "hidReason", "txtAmount"}
            form(name) = Field(name)
        Next
        For Each change In changes
            form(change.Key) = change.Value
        Next
        Send(PageUrl, form)
    End Sub

    Private Sub Send(url As String, form As Dictionary(Of String, String))
        Dim request As New HttpRequestMessage(HttpMethod.Post, url) With {.Content = New FormUrlEncodedContent(form)}
        ' This header asks for the async delta answer, which Field and the success checks read.
        request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        Html = Client.SendAsync(request).Result.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>The value of an input, from the page or from an async postback's answer.</summary>
    Public Function Field(name As String) As String
        ' The first alternative matches a rendered input whose name comes before its value; the
        ' second matches a delta's |hiddenField|name|value| record; only one group is filled, so
        ' joining them gives the value, or "" when neither matches.
        Dim m As Match = Regex.Match(Html, "name=""" & name & """[^>]*?value=""([^""]*)""|\|hiddenField\|" & name & "\|([^|]*)\|")
        Return WebUtility.HtmlDecode(m.Groups(1).Value & m.Groups(2).Value)
    End Function

    Public Function Label(id As String) As String
        ' Text between the label's tags, trimmed; "" when the id isn't found.
        Return Regex.Match(Html, "id=""" & id & """[^>]*>\s*([^<]*?)\s*</label>").Groups(1).Value
    End Function

    ''' <summary>Saves a new entry and returns its serial.</summary>
    Public Function NewEntry(mode As String, amount As String, description As String) As String
        ' Opening a fresh page first makes the save an insert in mode S.
        Open()
        Save(New Dictionary(Of String, String) From {{"ddlMode", mode}, {"txtAmount", amount}, {"txtDescription", description}})
        Assert.Contains("Data saved successfully", Html)
        ' The new serial, from the hidden field in the save's answer.
        Return Field("hidSlno")
    End Function

    ''' <summary>
    ''' Nothing when the query returns no rows.
    ''' </summary>
    Public Shared Function Query(sql As String, ParamArray nameValues() As Object) As Object
        Using con As New MySqlConnection(ConnectionString)
            con.Open()
            Dim cmd As New MySqlCommand(sql, con)
            For i As Integer = 0 To nameValues.Length - 1 Step 2
                cmd.Parameters.AddWithValue(CStr(nameValues(i)), nameValues(i + 1))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

End Class
