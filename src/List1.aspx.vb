''' <summary>
''' Page code-behind whose load handler currently does nothing.
''' </summary>
Public Class List1
    Inherits System.Web.UI.Page

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

End Class
