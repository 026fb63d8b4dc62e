<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One visitor of the running site (start.sh; SITE_URL, default http://127.0.0.1:8080/): keeps its
''' cookies, follows redirects, and posts a page's form back as a browser would.
''' </summary>
Public Class Browser
    Public Shared ReadOnly Root As New Uri(If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080/"))

    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer()}) With {.BaseAddress = Root}

    ''' <summary>Where the last request landed, after redirects, and what it answered.</summary>
    Public Property Url As Uri
    Public Property Html As String
    Public Property Response As HttpResponseMessage

    ''' <summary>A visitor signed in as a demo user (password: the name and "1"), or anonymous.</summary>
    Public Sub New(Optional user As String = Nothing)
        If user IsNot Nothing Then
            SignIn(user, user & "1")
            Assert.Contains(">" & user & "</span>", Html)
        End If
    End Sub

    Public Sub SignIn(user As String, password As String)
        [Get]("Login.aspx")
        Post("LoginUser$UserName", user, "LoginUser$Password", password, "LoginUser$LoginButton", "Log In")
    End Sub

    Public Function [Get](path As String) As String
        Return Send(New HttpRequestMessage(HttpMethod.Get, path))
    End Function

    ''' <summary>
    ''' Posts the current page's form: its hidden fields, then the given name/value pairs, the names
    ''' as in the content page ("GridView1$ctl02$CheckBox1"). A value that is a FileInfo goes as an
    ''' uploaded file.
    ''' </summary>
    Public Function Post(ParamArray fields() As Object) As String
        Dim form As New MultipartFormDataContent()
        For Each input As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            Dim name = Regex.Match(input.Value, "name=""([^""]*)""").Groups(1).Value
            If Not fields.Contains(name) Then form.Add(New StringContent(WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)), name)
        Next
        For i As Integer = 0 To fields.Length - 1 Step 2
            Dim name = If(fields(i).StartsWith("__"), fields(i), "ctl00$MainContent$" & fields(i))
            If TypeOf fields(i + 1) Is IO.FileInfo Then
                form.Add(New ByteArrayContent(IO.File.ReadAllBytes(fields(i + 1).FullName)), name, fields(i + 1).Name)
            Else
                form.Add(New StringContent(fields(i + 1)), name)
            End If
        Next
        Return Send(New HttpRequestMessage(HttpMethod.Post, Url) With {.Content = form})
    End Function

    ''' <summary>Posts a question through newitem.aspx (as a teacher) and returns its questionID.</summary>
    Public Function PostQuestion(text As String, Optional attachment As IO.FileInfo = Nothing) As String
        [Get]("newitem.aspx")
        Dim fields As New List(Of Object) From {"tb_questionText", text, "tb_answer", "Answer to " & text, "tb_pointValue", "5",
            "tb_examBoard", "2", "tb_examType", "1", "tb_subject", "3", "btn_new_question", "Post question"}
        If attachment IsNot Nothing Then fields.AddRange({"f_attachment", attachment})
        Post(fields.ToArray())
        Assert.EndsWith("/Confirmation.aspx", Url.AbsolutePath)
        [Get]("myQuestions.aspx")
        Return Regex.Match(Html, "questionID=(\d+)"">" & Regex.Escape(text) & "<").Groups(1).Value
    End Function

    ''' <summary>The questionIDs that a page links to with Details.aspx, in order.</summary>
    Public Shared Function Ids(html As String) As List(Of String)
        Return Regex.Matches(html, "Details\.aspx\?questionID=(\d+)""").Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Private Function Send(request As HttpRequestMessage) As String
        Response = client.SendAsync(request).Result
        Url = Response.RequestMessage.RequestUri
        Html = Response.Content.ReadAsStringAsync().Result
        Assert.True(Response.IsSuccessStatusCode, Html)
        Return Html
    End Function
End Class
