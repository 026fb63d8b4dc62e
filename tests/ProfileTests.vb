''' <summary>
''' Checks the profile, edit-profile and my-questions pages through Browser sessions named after
''' users, expecting each page to show the caller's own data whatever author is asked for. Counts
''' and ids are read from the page before acting and compared afterwards, and GUIDs make new
''' question titles unique, so leftover data does not upset the checks.
''' </summary>
Public Class ProfileTests

    <Fact>
    Public Sub ProfileShowsTheUsersOwnRowAndCounts()
        Dim teacher As New Browser("teacher")
        teacher.Get("profile.aspx")
        Assert.EndsWith("?author=teacher", teacher.Url.Query)
        ' Current totals are read first so later checks compare against them rather than against
        ' fixed numbers.
        Dim questions = CInt(Regex.Match(teacher.Html, "Questions posted: (\d+)").Groups(1).Value)
        Dim comments = CInt(Regex.Match(teacher.Html, "Comments written: (\d+)").Groups(1).Value)
        Dim id = teacher.PostQuestion("Counted " & Guid.NewGuid().ToString())
        teacher.Get("Details.aspx?questionID=" & id)
        teacher.Post("tb_commentTitle", "t", "tb_commentBody", "b", "btn_submit_comment", "Add comment")
        ' Asking for another user's profile must still end on the caller's own.
        teacher.Get("profile.aspx?author=student")
        Assert.EndsWith("?author=teacher", teacher.Url.Query)
        Assert.Contains("<td>Teacher</td>", teacher.Html)
        ' One question and one comment were added, so 7 questions before must read Questions
        ' posted: 8.
        Assert.Contains("Questions posted: " & (questions + 1), teacher.Html)
        Assert.Contains("Comments written: " & (comments + 1), teacher.Html)
        Assert.Contains("Questions posted: 0", New Browser("student+2").Get("profile.aspx"))
    End Sub

    <Fact>
    Public Sub EditProfileOpensFilledSavesAndKeepsThePhoto()
        Dim student As New Browser("student")
        student.Get("editProfile.aspx")
        ' Either attribute order is accepted; the box must hold the stored last name.
        Assert.Matches("name=""ctl00\$MainContent\$tb_lastname"" type=""text"" value=""Student""|value=""Student""[^>]*tb_lastname", student.Html)
        Dim photo As New IO.FileInfo(IO.Path.GetTempFileName())
        IO.File.WriteAllText(photo.FullName, "photo")
        ' Names and values alternate, so index 1 is the first name, which is changed for the
        ' second save.
        Dim form As Object() = {"tb_firstname", "Stella", "tb_lastname", "Stone", "tb_mail", "s@example.org", "tb_country", "Wales",
                    "tb_school", "Hill School", "tb_website", "http://example.org", "btn_saveProfile", "Save"}
        student.Post(form.Concat({"fu_picture", photo}).ToArray())
        Assert.EndsWith("/profile.aspx?author=student", student.Url.PathAndQuery)
        For Each shown In {"Stella", "Stone", "s@example.org", "Wales", "Hill School", "http://example.org"}
            Assert.Contains("<td>" & shown & "</td>", student.Html)
        Next
        Dim src = Regex.Match(student.Html, "<img src=""(pictures/[^""]+)""").Groups(1).Value
        Assert.Equal("photo", student.Get(src))
        student.Get("editProfile.aspx")
        ' The second post has no fu_picture, and the earlier photo path must be kept.
        form(1) = "Stan"
        student.Post(form)
        Assert.Contains("<td>Stan</td>", student.Html)
        Assert.Contains("<img src=""" & src & """", student.Html)
    End Sub

    <Fact>
    Public Sub MyQuestionsListsTheAuthorsOwnAndTheOwnerDeletes()
        Dim teacher As New Browser("teacher")
        Dim id = teacher.PostQuestion("Mine " & Guid.NewGuid().ToString())
        Assert.Contains(id, Browser.Ids(teacher.Html))
        Assert.DoesNotMatch("<td>(student|superuser)</td>", teacher.Html)
        Dim student As New Browser("student")
        student.Get("myQuestions.aspx?author=teacher")
        Assert.EndsWith("?author=student", student.Url.Query)
        Assert.Empty(Browser.Ids(student.Html))
        ' The plus sign in the user name must be URL-encoded as %2b in the form action.
        Assert.Contains("action=""myQuestions.aspx?author=student%2b2""", New Browser("student+2").Get("myQuestions.aspx"))
        Assert.Contains(id, Browser.Ids(New Browser("superuser").Get("myQuestions.aspx?author=teacher")))
        ' The zero-based position of the id on the page gives the grid row, e.g. the third id
        ' gives Delete$2.
        Dim row = Browser.Ids(teacher.Html).IndexOf(id)
        ' Raises the GridView delete postback for that row.
        teacher.Post("__EVENTTARGET", "ctl00$MainContent$GridView1", "__EVENTARGUMENT", "Delete$" & row)
        Assert.DoesNotContain(id, Browser.Ids(teacher.Html))
        Assert.DoesNotContain(id, Browser.Ids(teacher.Get("myQuestions.aspx")))
    End Sub

End Class
