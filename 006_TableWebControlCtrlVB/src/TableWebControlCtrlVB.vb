' Draws an HTML table of Rows by Columns cells, each labelled "R<row>C<col>" and set to post that
' label back when clicked. On postback, RaisePostBackEvent parses the label, raises
' TableCellClicked, and stores the row and column in ViewState. The next Render reads them and
' shades that cell green.
Imports System.ComponentModel
Imports System.Web.UI

<DefaultProperty("Text"), ToolboxData("<{0}:TableWebControlCtrlVB runat=server></{0}:TableWebControlCtrlVB>")> _
Public Class TableWebControlCtrlVB
    Inherits System.Web.UI.WebControls.WebControl
    Implements IPostBackEventHandler

    Public Event TableCellClicked(ByVal Row As Integer, ByVal Column As Integer)

    Protected Overrides Sub Render(ByVal output As HtmlTextWriter)
        Dim R As Integer
        Dim C As Integer
        ' Before any click these hold the -1 set in the constructor, so no cell matches.
        Dim RowNumber As Integer = ViewState("SelectedRow")
        Dim ColumnNumber As Integer = ViewState("SelectedColumn")
        Dim EventText As String

        '<Table Border=2>
        output.AddAttribute("Border", "2")
        output.RenderBeginTag("Table")

        For R = 1 To Rows
            output.RenderBeginTag("TR")
            For C = 1 To Columns
                'Make our little "payload" with information regarding which
                'cell we clicked.
                EventText = "R" & R.ToString & "C" & C.ToString
                'Add the onClick attribute to it so it does a postback
                output.AddAttribute("onClick", Page.GetPostBackEventReference(Me, EventText))
                If R = RowNumber And C = ColumnNumber Then
                    output.AddStyleAttribute("background-color", "green")
                End If

                ' The onClick and style queued above are emitted on this TD tag, so they must be
                ' added before it.
                output.RenderBeginTag("TD")
                output.Write(EventText)
                output.RenderEndTag()
            Next
            output.RenderEndTag()
        Next
        output.RenderEndTag()
    End Sub

    ''' <summary>
    ''' 3 until it is set; once set, it is kept in ViewState across post backs.
    ''' </summary>
    Dim m_Rows As Integer = 3
    Property Rows() As Integer
        Get
            If ViewState("Rows") Is Nothing Then Return m_Rows
            Return ViewState("Rows")
        End Get
        Set(ByVal Value As Integer)
            ViewState("Rows") = Value
        End Set
    End Property

    Dim m_Columns As Integer = 3
    Property Columns() As Integer
        Get
            If ViewState("Columns") Is Nothing Then Return m_Columns
            Return ViewState("Columns")
        End Get
        Set(ByVal Value As Integer)
            ViewState("Columns") = Value
        End Set
    End Property

    Public Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
        ' For "R2C13", CPosition is 2, so the column is "13" and the row is Substring(1, 1), "2";
        ' implicit conversion turns both into integers.
        Dim CPosition As Integer = eventArgument.IndexOf("C")
        Dim ColumnNumber As Integer = eventArgument.Substring(CPosition + 1)
        Dim RowNumber As Integer = eventArgument.Substring(1, CPosition - 1)

        'Now we raise an event
        RaiseEvent TableCellClicked(RowNumber, ColumnNumber)
        ' These are stored after the event is raised, so handlers still see the previous selection
        ' in ViewState.
        ViewState("SelectedRow") = RowNumber
        ViewState("SelectedColumn") = ColumnNumber
    End Sub

    ''' <summary>
    ''' -1 matches no cell, because the loops count from 1.
    ''' </summary>
    Public Sub New()
        ViewState("SelectedRow") = -1
        ViewState("SelectedColumn") = -1
    End Sub

End Class
