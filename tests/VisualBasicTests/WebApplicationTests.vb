''' <summary>
''' Through the pages that ./test.sh serves; APP002_URL and APP004_URL name them.
''' </summary>
Public Class WebApplicationTests
    ''' <summary>
    ''' Fails with a hint instead of returning an empty URL when the test script has not set the
    ''' variable.
    ''' </summary>
    Private Shared Function Served(name As String) As String
        Dim url = Environment.GetEnvironmentVariable(name)
        Assert.False(String.IsNullOrEmpty(url), name & " is not set: run ./test.sh, which serves the applications")
        Return url
    End Function

    ' Posts back a click the way the browser's __doPostBack does.
    Private Shared Function Click(client As WebClient, url As String, page As String, target As String, argument As String) As String
        Dim form As New Specialized.NameValueCollection()
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = argument
        ' The view state comes from the page the previous request returned, so each Click must be
        ' given that page.
        form("__VIEWSTATE") = Regex.Match(page, "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        ' UploadValues posts the form URL-encoded and returns raw bytes, which are decoded as
        ' UTF-8.
        Return Text.Encoding.UTF8.GetString(client.UploadValues(url, form))
    End Function

    <Fact>
    Public Sub TableClientNamesTheClickedCellAndTurnsItGreen()
        ' The base URL is joined directly to the page name, so it must end with a slash.
        Dim url = Served("APP002_URL") & "WebForm1.aspx"
        Using client As New WebClient()
            Dim page = client.DownloadString(url)
            Assert.Equal(9, Regex.Matches(page, "<td").Count)

            ' The target is the control's ID, and "R2C3" must come back in the label as row 2,
            ' column 3.
            page = Click(client, url, page, "TableWebControlCtrlVB1", "R2C3")
            Assert.Contains("<span id=""Label1"">User clicked table cell, row 2, column 3</span>", page)
            Assert.Equal({"R2C3"}, GreenCells(page))

            ' This click builds on the first page's view state, and afterwards only R3C1 is green,
            ' so R2C3 is no longer.
            page = Click(client, url, page, "TableWebControlCtrlVB1", "R3C1")
            Assert.Contains("<span id=""Label1"">User clicked table cell, row 3, column 1</span>", page)
            Assert.Equal({"R3C1"}, GreenCells(page))
        End Using
    End Sub

    <Fact>
    Public Sub SimplestClientShowsTheTextInItsColour()
        Using client As New WebClient()
            Dim page = client.DownloadString(Served("APP004_URL"))
            Assert.Contains("<span style=""color:Red;"">Hello from SimplestWebControlCtrlVB</span>", page)
        End Using
    End Sub
End Class
