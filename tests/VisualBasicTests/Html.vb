''' <summary>
''' Renders controls outside a request and reads what the pages show.
''' </summary>
Public Module Html
    Public Function Render(control As Control) As String
        Dim page As New Page()
        page.Controls.Add(control)
        Dim writer As New StringWriter()
        control.RenderControl(New HtmlTextWriter(writer))
        Return writer.ToString()
    End Function

    ' The texts of the cells that render green.
    Public Function GreenCells(html As String) As String()
        Return Regex.Matches(html, "<td[^>]*green[^>]*>(\w+)<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Module
