''' <summary>
''' Checks the tag listing and the stats charts against data the tests create, using GUIDs to keep
''' names unique and before-and-after readings where other data is counted too.
''' </summary>
Public Class TagAndStatsTests

    <Fact>
    Public Sub QuestionsByTagListsExactlyTheTaggedQuestions()
        Dim teacher As New Browser("teacher")
        Dim tag = "tag" & Guid.NewGuid().ToString("N")
        Dim tagged As New List(Of String)
        For Each label As String In {"First", "Second"}
            tagged.Add(teacher.PostQuestion(label & " " & tag))
            teacher.Get("Details.aspx?questionID=" & tagged.Last())
            teacher.Post("tb_addNewTags", tag, "btn_addTag", "Add tags")
        Next
        ' Its text holds the tag but it is untagged, so it must be left out.
        teacher.PostQuestion("Untagged " & tag)
        Assert.Equal(tagged, Browser.Ids(teacher.Get("questionsByTag.aspx?tagBody=" & tag)))
    End Sub

    <Fact>
    Public Sub StatsChartTheCountsAndAveragesOfTheData()
        Dim teacher As New Browser("teacher")
        Dim student As New Browser("student")
        Dim often = "Often " & Guid.NewGuid().ToString()
        Dim once = "Once " & Guid.NewGuid().ToString()
        Dim rated = "Rated " & Guid.NewGuid().ToString()
        Dim oftenId = teacher.PostQuestion(often)
        ' Two loads of often and one of once are the values chart 2 must show.
        student.Get("Details.aspx?questionID=" & oftenId)
        student.Get("Details.aspx?questionID=" & oftenId)
        student.Get("Details.aspx?questionID=" & teacher.PostQuestion(once))
        Dim ratedId = teacher.PostQuestion(rated)
        For Each rater In {student, teacher}
            rater.Get("Details.aspx?questionID=" & ratedId)
            ' Ratings of 5 and 2 must average 3.5.
            rater.Post("Rating1", If(rater Is student, "5", "2"), "btn_rating", "Rate")
        Next
        ' Cuts the page from the chart's id onwards, so point matches the first row in that chart.
        Dim chart = Function(id As String) student.Html.Substring(student.Html.IndexOf("id=""ctl00_MainContent_" & id & """"))
        Dim point = Function(id As String, label As String) Regex.Match(chart(id), "<td>" & label & "</td><td><span[^>]*>&nbsp;</span> ([\d.]+)</td>").Groups(1).Value
        student.Get("stats.aspx")
        Assert.Equal("2", point("Chart2", often))
        Assert.Equal("1", point("Chart2", once))
        Assert.Equal("3.5", point("Chart3", rated))
        ' Read before and after adding one Chemistry question; the value must rise by exactly one.
        Dim chemistry = CInt(point("Chart1", "Chemistry"))
        teacher.PostQuestion("Chemistry " & Guid.NewGuid().ToString())
        student.Get("stats.aspx")
        Assert.Equal((chemistry + 1).ToString(), point("Chart1", "Chemistry"))
    End Sub

End Class
