''' <summary>
''' Checks two table controls the same way: each is rendered outside a request, given a post-back
''' argument of the form "R&lt;row&gt;C&lt;column&gt;", and expected to pass that row and column to
''' its TableCellClicked handler and render only that cell green. Each test then uses PostedBack to
''' check that Rows and Columns set while view state is tracked survive a save and load.
''' </summary>
Public Class TableControlTests
    <Fact>
    Public Sub TableWebControlCtrlVBClickReachesTheEventAndTurnsTheCellGreen()
        Dim table As New TableWebControlCtrlVB.TableWebControlCtrlVB()
        table.Rows = 12
        Dim clicked As String = Nothing
        AddHandler table.TableCellClicked, Sub(row, column) clicked = row & "," & column
        ' Before any click, no cell renders green.
        Assert.Empty(GreenCells(Render(table)))

        ' "R12C3" names row 12, column 3, so the handler should build "12,3".
        table.RaisePostBackEvent("R12C3")

        Assert.Equal("12,3", clicked)
        ' GreenCells returns cell text, so this also requires the clicked cell to show its own
        ' name.
        Assert.Equal({"R12C3"}, GreenCells(Render(table)))
        ' Rows and Columns set on the first load stay after a post back.
        Dim posted = PostedBack(Of TableWebControlCtrlVB.TableWebControlCtrlVB)(Sub(t)
                                                t.Rows = 4
                                                t.Columns = 5
                                            End Sub)
        ' 4 rows by 5 columns gives 20 td tags.
        Assert.Equal(20, Regex.Matches(Render(posted), "<td").Count)
    End Sub

    <Fact>
    Public Sub WebCustomControl1ClickReachesTheEventAndTurnsTheCellGreen()
        Dim table As New WebControlLibrary1.WebCustomControl1()
        ' With Rows and Columns left unset, this control renders no cells.
        Assert.DoesNotContain("<td", Render(table))
        table.Rows = 12
        table.Columns = 3
        Dim clicked As String = Nothing
        AddHandler table.TableCellClicked, Sub(row, column) clicked = row & "," & column

        table.RaisePostBackEvent("R12C3")

        Assert.Equal("12,3", clicked)
        Dim html = Render(table)
        ' 12 rows by 3 columns gives 36 cells.
        Assert.Equal(36, Regex.Matches(html, "<td").Count)
        Assert.Equal({"R12C3"}, GreenCells(html))
        ' Rows and Columns set on the first load stay after a post back.
        Dim posted = PostedBack(Of WebControlLibrary1.WebCustomControl1)(Sub(t)
                                                t.Rows = 4
                                                t.Columns = 5
                                            End Sub)
        Assert.Equal(20, Regex.Matches(Render(posted), "<td").Count)
    End Sub
End Class
