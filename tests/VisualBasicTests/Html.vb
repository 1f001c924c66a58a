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

    ' Sets a new control up once its view state is tracked, as Page_Load does, and returns another
    ' control that has loaded the view state it saved, as on the post back that follows.
    Public Function PostedBack(Of T As {Control, New})(setUp As Action(Of T)) As T
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim first As New T(), posted As New T()
        GetType(Control).GetMethod("TrackViewState", flags).Invoke(first, Nothing)
        setUp(first)
        GetType(Control).GetMethod("LoadViewState", flags).Invoke(posted, {GetType(Control).GetMethod("SaveViewState", flags).Invoke(first, Nothing)})
        Return posted
    End Function

    ' The texts of the cells that render green.
    Public Function GreenCells(html As String) As String()
        Return Regex.Matches(html, "<td[^>]*green[^>]*>(\w+)<").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray()
    End Function
End Module
