' Stand-in for the Chart control of System.Web.DataVisualization, which Mono lacks. No renderer is
' rebuilt: each series' points, label and value, from the data source, are shown as a plain HTML
' table of bars. Only the members that the markup uses.
Namespace Global.System.Web.UI.DataVisualization.Charting

    <ParseChildren(True)>
    Public Class Chart
        Inherits DataBoundControl

        <PersistenceMode(PersistenceMode.InnerProperty)>
        Public ReadOnly Property Series As New List(Of Series)

        Protected Overrides Sub PerformDataBinding(data As IEnumerable)
            For Each item As Object In data
                For Each s As Series In Series
                    s.Points.Add(New KeyValuePair(Of Object, Double)(DataBinder.Eval(item, s.XValueMember),
                                                                     Convert.ToDouble(DataBinder.Eval(item, s.YValueMembers))))
                Next
            Next
        End Sub

        Protected Overrides Sub RenderContents(writer As HtmlTextWriter)
            For Each s As Series In Series
                Dim top As Double = If(s.Points.Count = 0, 1, Math.Max(s.Points.Max(Function(p) p.Value), 1))
                writer.Write("<table><caption>{0}</caption>", HttpUtility.HtmlEncode(s.Name))
                For Each p As KeyValuePair(Of Object, Double) In s.Points
                    writer.Write("<tr><td>{0}</td><td><span style=""display:inline-block;background:#4a7ebb;width:{1}px"">&nbsp;</span> {2}</td></tr>",
                                 HttpUtility.HtmlEncode(p.Key), CInt(300 * p.Value / top), p.Value)
                Next
                writer.Write("</table>")
            Next
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property XValueMember As String
        Public Property YValueMembers As String
        Public ReadOnly Property Points As New List(Of KeyValuePair(Of Object, Double))
    End Class

End Namespace
