Public Class TableControlTests
    <Fact>
    Public Sub TableWebControlCtrlVBClickReachesTheEventAndTurnsTheCellGreen()
        Dim table As New TableWebControlCtrlVB.TableWebControlCtrlVB()
        table.Rows = 12
        Dim clicked As String = Nothing
        AddHandler table.TableCellClicked, Sub(row, column) clicked = row & "," & column
        Assert.Empty(GreenCells(Render(table)))

        table.RaisePostBackEvent("R12C3")

        Assert.Equal("12,3", clicked)
        Assert.Equal({"R12C3"}, GreenCells(Render(table)))
    End Sub

    <Fact>
    Public Sub WebCustomControl1ClickReachesTheEventAndTurnsTheCellGreen()
        Dim table As New WebControlLibrary1.WebCustomControl1()
        Assert.DoesNotContain("<td", Render(table))
        table.Rows = 12
        table.Columns = 3
        Dim clicked As String = Nothing
        AddHandler table.TableCellClicked, Sub(row, column) clicked = row & "," & column

        table.RaisePostBackEvent("R12C3")

        Assert.Equal("12,3", clicked)
        Dim html = Render(table)
        Assert.Equal(36, Regex.Matches(html, "<td").Count)
        Assert.Equal({"R12C3"}, GreenCells(html))
    End Sub
End Class
