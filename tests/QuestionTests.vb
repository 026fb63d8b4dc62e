''' <summary>
''' Tests posting, details, comments, likes, ratings and tags for questions through Browser sessions
''' as teacher and student. NewQuestion gives a test its own question with a GUID in the text, so
''' rows from other tests or runs cannot be mistaken for it. Most tests load Details.aspx with a
''' questionID, post form fields back, then reload or visit as another user to see that the change
''' was stored and not only echoed in the postback response.
''' </summary>
Public Class QuestionTests

    Private Shared Function NewQuestion() As String
        Return New Browser("teacher").PostQuestion("Question " & Guid.NewGuid().ToString())
    End Function

    <Fact>
    Public Sub TeacherPostsAQuestionWithAnAttachment()
        Dim file As New IO.FileInfo(IO.Path.GetTempFileName())
        IO.File.WriteAllText(file.FullName, "attachment " & Guid.NewGuid().ToString())
        Dim teacher As New Browser("teacher")
        Dim text = "Posted " & Guid.NewGuid().ToString()
        Dim id = teacher.PostQuestion(text, file)
        teacher.Get("List.aspx")
        Assert.Contains(id, Browser.Ids(teacher.Post("btnExportAll", "Export all")))
        ' The attachment link is expected under pictures/ with a .jpg name.
        Dim attachment = Regex.Match(teacher.Get("Details.aspx?questionID=" & id), "href=""(pictures/[^""]+\.jpg)""").Groups(1).Value
        Assert.Equal(IO.File.ReadAllText(file.FullName), teacher.Get(attachment))
    End Sub

    <Fact>
    Public Sub StudentGetsTheMessageAndNoForm()
        Dim student As New Browser("student")
        student.Get("newitem.aspx")
        Assert.Contains("Only teachers can post questions.", student.Html)
        Assert.DoesNotContain("btn_new_question", student.Html)
    End Sub

    <Fact>
    Public Sub MarksOutsideTheRangeAreRefusedAndNothingIsSaved()
        Dim teacher As New Browser("teacher")
        Dim text = "Refused " & Guid.NewGuid().ToString()
        teacher.Get("newitem.aspx")
        ' 500 lies outside the allowed range of 1 to 100.
        teacher.Post("tb_questionText", text, "tb_pointValue", "500", "btn_new_question", "Post question")
        ' Staying on newitem.aspx shows the post was refused, not saved.
        Assert.EndsWith("/newitem.aspx", teacher.Url.AbsolutePath)
        Assert.Contains("Marks must be a whole number from 1 to 100.", teacher.Html)
        ' The unique text must be absent from the teacher's list, so no row was written.
        Assert.DoesNotContain(text, teacher.Get("myQuestions.aspx"))
    End Sub

    <Fact>
    Public Sub DetailsShowTheQuestionAndTheAnswerToTeachersOnly()
        Dim teacher As New Browser("teacher")
        Dim text = "Shown " & Guid.NewGuid().ToString()
        Dim id = teacher.PostQuestion(text)
        teacher.Get("Details.aspx?questionID=" & id)
        ' A question posted with only its text is expected to show these fields, and its answer is
        ' Answer to followed by the text.
        For Each shown In {text, "Subject: Chemistry", "Exam board: Edexcel", "Exam type: GCSE", "Marks: 5", "Author: teacher", "Answer to " & text}
            Assert.Contains(shown, teacher.Html)
        Next
        Assert.DoesNotContain(">Attachment</a>", teacher.Html)
        Dim student As New Browser("student")
        student.Get("Details.aspx?questionID=" & id)
        Assert.Contains(text, student.Html)
        Assert.DoesNotContain("Answer to " & text, student.Html)
        ' Without a questionID the visitor is expected to land on Default.aspx.
        student.Get("Details.aspx")
        Assert.EndsWith("/Default.aspx", student.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub CommentIsSavedShownAtOnceAndTheBoxesEmptied()
        Dim id = NewQuestion()
        Dim student As New Browser("student")
        student.Get("Details.aspx?questionID=" & id)
        student.Post("tb_commentTitle", "My title", "tb_commentBody", "My comment", "btn_submit_comment", "Add comment")
        ' The comment must already be in the postback response, as a row of title, body and
        ' author.
        Assert.Contains("<td>My title</td><td>My comment</td><td>student</td>", student.Html)
        ' Both boxes come back empty: the title has no value and the textarea holds only
        ' whitespace.
        Assert.DoesNotContain("value=""My title""", student.Html)
        Assert.Matches("tb_commentBody"">\s*</textarea>", student.Html)
        Assert.Contains("<td>My title</td><td>My comment</td><td>student</td>", New Browser("teacher").Get("Details.aspx?questionID=" & id))
    End Sub

    <Fact>
    Public Sub LikeIsCountedOnceAndTheButtonGivesWay()
        Dim id = NewQuestion()
        Dim student As New Browser("student")
        student.Get("Details.aspx?questionID=" & id)
        Assert.Contains("Likes: 0", student.Html)
        ' Liking is a postback naming the like button as event target, with no other fields.
        student.Post("__EVENTTARGET", "ctl00$MainContent$btn_like")
        Assert.Contains("You like this question.", student.Html)
        Assert.DoesNotContain("btn_like", student.Html)
        ' After a reload the state holds and the count is 1, so the like was stored once.
        student.Get("Details.aspx?questionID=" & id)
        Assert.Contains("You like this question.", student.Html)
        Assert.DoesNotContain("btn_like", student.Html)
        Assert.Contains("Likes: 1", student.Html)
    End Sub

    <Fact>
    Public Sub RatingIsStoredReplacedAndThanked()
        Dim id = NewQuestion()
        Dim student As New Browser("student")
        Dim teacher As New Browser("teacher")
        student.Get("Details.aspx?questionID=" & id)
        student.Post("Rating1", "4", "btn_rating", "Rate")
        Assert.Contains("Thank you for adding your rating", student.Html)
        Assert.Contains("Average rating: 4", teacher.Get("Details.aspx?questionID=" & id))
        ' A second rating replaces the first: the average is 2, not 3, and there is still one
        ' rating.
        student.Post("Rating1", "2", "btn_rating", "Rate")
        teacher.Get("Details.aspx?questionID=" & id)
        Assert.Contains("Average rating: 2", teacher.Html)
        Assert.Contains("Ratings: 1", teacher.Html)
        student.Get("Details.aspx?questionID=" & id)
        Assert.Contains("You have rated this question.", student.Html)
        Assert.DoesNotContain("btn_rating", student.Html)
        Assert.DoesNotContain("Rating1", student.Html)
    End Sub

    <Fact>
    Public Sub TagsAreAddedFromTheTicksAndTheTypedList()
        Dim teacher As New Browser("teacher")
        Dim existing = "tag" & Guid.NewGuid().ToString("N")
        teacher.Get("Details.aspx?questionID=" & NewQuestion())
        ' Tagging another question first makes this tag appear as a tick box on the next
        ' question's page.
        teacher.Post("tb_addNewTags", existing, "btn_addTag", "Add tags")
        Dim id = NewQuestion()
        teacher.Get("Details.aspx?questionID=" & id)
        ' Group 1 is the tick box's field name and group 2 its value.
        Dim box = Regex.Match(teacher.Html, "name=""ctl00\$MainContent\$(cb_tags\$\d+)"" value=""(\d+)"" /><label[^>]*>" & existing & "<").Groups
        Dim tagsBefore = Regex.Matches(teacher.Html, "cb_tags\$\d+").Count
        ' The blank entry between the commas must not become a tag.
        teacher.Post(box(1).Value, box(2).Value, "tb_addNewTags", "algebra, ,graphs", "btn_addTag", "Add tags")
        teacher.Get("Details.aspx?questionID=" & id)
        Assert.Equal({existing, "algebra", "graphs"}, Regex.Matches(teacher.Html, "href='questionsByTag\.aspx\?tagBody=([^']*)'").Select(Function(m) m.Groups(1).Value))
        ' Only algebra and graphs are new, so 10 boxes before must become 12.
        Assert.Equal(tagsBefore + 2, Regex.Matches(teacher.Html, "cb_tags\$\d+").Count)
        Assert.Contains(id, Browser.Ids(teacher.Get("List.aspx?tagBody=algebra")))
    End Sub

End Class
