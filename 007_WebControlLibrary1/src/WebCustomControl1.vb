' Draws a grid of Rows by Columns clickable cells, each labelled with its own coordinates, and
' remembers which cell was clicked last. Each cell's onClick posts back a text argument that
' encodes its row and column. RaisePostBackEvent reads that argument back into numbers, raises
' TableCellClicked, and saves the coordinates in view state. Render then reads those coordinates
' and paints the matching cell green. Rows and Columns are also kept in view state.
Imports System
Imports System.ComponentModel
Imports System.Web.UI
Imports System.Web.UI.WebControls

<ToolboxData("<{0}:WebCustomControl1 runat=server></{0}:WebCustomControl1>"), DefaultProperty("Text")> _
Public Class WebCustomControl1
    Inherits WebControl
    Implements IPostBackEventHandler

    Public Event TableCellClicked(ByVal Row As Integer, ByVal Column As Integer)
    Public Click As EventHandler

    'Internal fields with the properties' values until they are set; once set, they are kept in view state
    Dim m_Rows As Integer
    Dim m_Columns As Integer

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        Dim intRow, intColumn, SelectedRow, SelectedColumn As Integer
        Dim strPostbackEvent As String
        ' These hold the cell chosen on the last postback. The constructor's -1 matches no cell
        ' because the loops start at 1, so nothing is highlighted before a click.
        SelectedRow = CInt(ViewState("SelectedRow"))
        SelectedColumn = CInt(ViewState("SelectedColumn"))
        output.AddAttribute("Border", "2")
        output.RenderBeginTag("Table")
        ' With zero or less Rows or Columns nothing but an empty table renders.
        For intRow = 1 To Rows
            output.RenderBeginTag("TR")
            For intColumn = 1 To Columns
                ' The same text is the postback argument and the cell label, so row 2, column 3
                ' gives "R2C3", which RaisePostBackEvent parses back into numbers.
                strPostbackEvent = "R" & intRow.ToString & "C" & intColumn.ToString
                output.AddAttribute("onClick", Page.GetPostBackEventReference(Me, strPostbackEvent))
                'to paint the selected cell with green
                If intRow = SelectedRow And intColumn = SelectedColumn Then
                    ' Attributes queued with AddAttribute and AddStyleAttribute attach to the next
                    ' RenderBeginTag, so both must come before the TD tag.
                    output.AddStyleAttribute("background-color", "green")
                End If
                output.RenderBeginTag("TD")
                output.Write("R" & intRow.ToString & "C" & intColumn.ToString)
                output.RenderEndTag()
            Next
            output.RenderEndTag()
        Next
        output.RenderEndTag()
    End Sub

    Public Property Rows() As Integer
        Get
            ' When view state has no value, this returns the field, which is 0, so no rows render.
            If ViewState("Rows") Is Nothing Then Return m_Rows
            Return CInt(ViewState("Rows"))
        End Get
        Set(ByVal Value As Integer)
            ViewState("Rows") = Value
        End Set
    End Property

    <Bindable(True)> _
    Public Property Columns() As Integer
        Get
            If ViewState("Columns") Is Nothing Then Return m_Columns
            Return CInt(ViewState("Columns"))
        End Get
        Set(ByVal Value As Integer)
            ViewState("Columns") = Value
        End Set
    End Property

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements System.Web.UI.IPostBackEventHandler.RaisePostBackEvent
        Dim intC, CoordinateColumn, CoordinateRow As Integer
        ' For "R12C3", intC is 3, the column comes from Substring(4) and is 3, and the row comes
        ' from Substring(1, 2) and is 12.
        intC = eventArgument.IndexOf("C")
        CoordinateColumn = CInt(eventArgument.Substring(intC + 1))
        CoordinateRow = CInt(eventArgument.Substring(1, intC - 1))
        RaiseEvent TableCellClicked(CoordinateRow, CoordinateColumn)
        ' Postback handling runs before rendering, so Render in this same request already paints
        ' this cell.
        ViewState("SelectedRow") = CoordinateRow
        ViewState("SelectedColumn") = CoordinateColumn
    End Sub

    Public Sub New()
        ViewState("SelectedRow") = -1
        ViewState("SelectedColumn") = -1
    End Sub
End Class
