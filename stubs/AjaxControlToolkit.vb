' Stand-in for the AjaxControlToolkit controls the pages use; the toolkit is not served by NuGet
' here. Only the members that the code and the markup use; no scripts.
Imports System.Collections.Specialized

Namespace Global.AjaxControlToolkit

    ''' <summary>The toolkit's script manager: the plain controls below need no scripts.</summary>
    Public Class ToolkitScriptManager
        Inherits Control
    End Class

    ''' <summary>The rich-text extender: its target stays a plain multi-line text box.</summary>
    Public Class HtmlEditorExtender
        Inherits Control

        Public Property TargetControlID As String
        Public Property EnableSanitization As Boolean
    End Class

    ''' <summary>
    ''' Offers the choices 1 to MaxRating as radio buttons and posts the chosen one back as
    ''' CurrentRating.
    ''' </summary>
    Public Class Rating
        Inherits WebControl
        Implements IPostBackDataHandler

        Public Property CurrentRating As Integer
        Public Property MaxRating As Integer = 5

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For value As Integer = 1 To MaxRating
                writer.Write("<label><input type=""radio"" name=""{0}"" value=""{1}""{2} />{1}</label> ",
                             UniqueID, value, If(value = CurrentRating, " checked=""checked""", ""))
            Next
        End Sub

        Public Function LoadPostData(postDataKey As String, postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            CurrentRating = CInt(postCollection(postDataKey))
            Return False
        End Function

        Public Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub
    End Class

End Namespace
