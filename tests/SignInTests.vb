''' <summary>
''' Checks sign-in through Browser: a session named for a user shows that name on the home page,
''' while a wrong password or no sign-in leaves the visitor on Login.aspx.
''' </summary>
Public Class SignInTests

    <Fact>
    Public Sub TeacherSignsInAndSeesTheNameOnTheHomePage()
        Dim teacher As New Browser("teacher")
        Assert.Contains(">teacher</span>", teacher.Get(""))
        Assert.Contains("Teachers post exam questions here", teacher.Html)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndLeavesTheVisitorSignedOut()
        Dim visitor As New Browser()
        visitor.SignIn("teacher", "wrong")
        Assert.EndsWith("/Login.aspx", visitor.Url.AbsolutePath)
        ' A later request must also end there, so no session was made.
        visitor.Get("Default.aspx")
        Assert.EndsWith("/Login.aspx", visitor.Url.AbsolutePath)
    End Sub

    <Fact>
    Public Sub AnonymousRequestForProfileLandsOnTheLoginPage()
        Dim visitor As New Browser()
        visitor.Get("profile.aspx")
        Assert.EndsWith("/Login.aspx", visitor.Url.AbsolutePath)
    End Sub

End Class
