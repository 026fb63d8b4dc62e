''' <summary>
''' Drives the question list through Browser and checks paging at ten rows, the tag filter, ticks
''' kept across pages, both Excel exports and what each role sees. The shared constructor first
''' posts eleven questions as a teacher, so at least two pages exist whatever the database already
''' held. Paging posts the GridView's __EVENTTARGET and __EVENTARGUMENT as a pager click would, and
''' carries the ticks of the page being left. TickAcrossPages feeds both the tick test and the
''' export test, so both check the same three rows.
''' </summary>
Public Class ListTests

    Shared Sub New()
        Dim teacher As New Browser("teacher")
        For i As Integer = 1 To 11
            teacher.PostQuestion("List question " & i & " " & Guid.NewGuid().ToString())
        Next
    End Sub

    ' The questions of GridView1 only, not those of "Most viewed" below it.
    Private Shared Function GridIds(html As String) As List(Of String)
        ' Cuts the page at the Tags heading, which the page must contain; without it IndexOf gives
        ' -1 and Substring throws.
        Return Browser.Ids(html.Substring(0, html.IndexOf("<h2>Tags</h2>")))
    End Function

    Private Shared Function PageTo(visitor As Browser, page As Integer, ParamArray ticks() As String) As List(Of String)
        ' Replays a pager click: the argument "Page$2" moves to page 2. Each tick names a row's
        ' container, such as "ctl02" for the first data row, and is posted as a checked box on the
        ' page being left.
        Dim fields As New List(Of String) From {"__EVENTTARGET", "ctl00$MainContent$GridView1", "__EVENTARGUMENT", "Page$" & page}
        For Each row In ticks
            fields.AddRange({"GridView1$" & row & "$CheckBox1", "on"})
        Next
        Return GridIds(visitor.Post(fields.ToArray()))
    End Function

    ''' <summary>Every question, page by page.</summary>
    Private Shared Function AllPages(visitor As Browser) As List(Of String)
        Dim seen = GridIds(visitor.Get("List.aspx"))
        Assert.Equal(10, seen.Count)
        Dim page = 1
        ' Follows pager links while the page shows one for the next page. Each later page must add
        ' 1 to 10 rows not seen before, so no question is repeated or lost between pages.
        While visitor.Html.Contains("Page$" & (page + 1))
            page += 1
            Dim rows = PageTo(visitor, page)
            Assert.InRange(rows.Count, 1, 10)
            Assert.Empty(rows.Intersect(seen))
            seen.AddRange(rows)
        End While
        Return seen
    End Function

    <Fact>
    Public Sub EveryQuestionTenAPageWithAnswersAndExportForTeachersAndSuperusersOnly()
        Dim student As New Browser("student")
        ' At least eleven, because the shared constructor posted eleven and other tests add more.
        Assert.True(AllPages(student).Count >= 11)
        Assert.DoesNotContain(">Answer</th>", student.Html)
        Assert.DoesNotContain("btnExportExcel", student.Html)
        Assert.DoesNotContain("btnExportAll", student.Html)
        For Each user In {"teacher", "superuser"}
            Dim visitor As New Browser(user)
            visitor.Get("List.aspx")
            Assert.Contains(">Answer</th>", visitor.Html)
            Assert.Contains("btnExportExcel", visitor.Html)
            Assert.Contains("btnExportAll", visitor.Html)
        Next
    End Sub

    <Fact>
    Public Sub TagListsOnlyItsQuestionsAndTagLinksLeadThere()
        Dim teacher As New Browser("teacher")
        Dim tag = "tag" & Guid.NewGuid().ToString("N")
        Dim id = teacher.PostQuestion("Tagged " & tag)
        teacher.Get("Details.aspx?questionID=" & id)
        teacher.Post("tb_addNewTags", tag, "btn_addTag", "Add tags")
        ' The tag is a fresh GUID, so the filtered list must hold exactly the question just
        ' tagged.
        Dim link = Regex.Match(teacher.Get("List.aspx"), "href='(List\.aspx\?tagBody=" & tag & ")'").Groups(1).Value
        Assert.Equal(New List(Of String) From {id}, GridIds(teacher.Get(link)))
    End Sub

    ''' <summary>Ticks rows 1 and 3 of page 1, then row 2 of page 2, and is back on page 1.</summary>
    Private Shared Function TickAcrossPages(visitor As Browser) As String()
        Dim first = GridIds(visitor.Get("List.aspx"))
        ' Leaving page 1 ticks ctl02 and ctl04 (rows 1 and 3) and lands on page 2. Leaving page 2
        ' ticks ctl03 (row 2) and returns to page 1.
        Dim second = PageTo(visitor, 2, "ctl02", "ctl04")
        PageTo(visitor, 1, "ctl03")
        Return {first(0), first(2), second(1)}
    End Function

    <Fact>
    Public Sub TicksAreKeptAcrossPages()
        Dim student As New Browser("student")
        TickAcrossPages(student)
        ' Back on page 1, only that page's ticks show as checked; the export test shows that the
        ' page-2 tick is kept.
        Dim ticked = Regex.Matches(student.Html, "name=""ctl00\$MainContent\$GridView1\$(ctl\d+)\$CheckBox1"" checked").Select(Function(m) m.Groups(1).Value)
        Assert.Equal({"ctl02", "ctl04"}, ticked)
    End Sub

    <Fact>
    Public Sub ExportSelectedHoldsExactlyTheTickedRowsOfAllPages()
        Dim teacher As New Browser("teacher")
        Dim ticked = TickAcrossPages(teacher)
        ' The page-1 boxes are sent again with the button, as a browser sends boxes that are still
        ' checked. The export must list the three ticked questions, page 1's first.
        teacher.Post("GridView1$ctl02$CheckBox1", "on", "GridView1$ctl04$CheckBox1", "on", "btnExportExcel", "Export selected")
        Assert.Equal("application/vnd.ms-excel", teacher.Response.Content.Headers.ContentType.MediaType)
        Assert.Contains("filename=GridViewExport.xls", teacher.Response.Content.Headers.GetValues("content-disposition").Single())
        Assert.Equal(ticked, Browser.Ids(teacher.Html))
        Assert.DoesNotContain("checkbox", teacher.Html)
    End Sub

    <Fact>
    Public Sub ExportAllHoldsEveryQuestion()
        Dim teacher As New Browser("teacher")
        Dim every = AllPages(teacher)
        ' No ticks are needed; the export must hold every question in the grid's order.
        teacher.Post("btnExportAll", "Export all")
        Assert.Equal("application/vnd.ms-excel", teacher.Response.Content.Headers.ContentType.MediaType)
        Assert.Equal(every, Browser.Ids(teacher.Html))
    End Sub

    <Fact>
    Public Sub OnlyASuperuserSeesTheSuperuserPart()
        Assert.Contains("Superuser: <a href=""stats.aspx""", New Browser("superuser").Get("List.aspx"))
        Assert.DoesNotContain("Superuser: ", New Browser("teacher").Get("List.aspx"))
    End Sub

End Class
