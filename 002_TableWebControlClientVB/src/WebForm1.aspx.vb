Imports System.Web.UI

Public Class WebForm1
    Inherits System.Web.UI.Page
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' WithEvents enables the Handles clause below; the field name must match the control's ID on
    ''' the page, or the field stays Nothing.
    ''' </summary>
    Protected WithEvents TableWebControlCtrlVB1 As TableWebControlCtrlVB.TableWebControlCtrlVB

    Private Sub TableWebControlCtrlVB1_TableCellClicked(ByVal Row As Integer, ByVal Column As Integer) Handles TableWebControlCtrlVB1.TableCellClicked
        ' Overwritten on each click, so only the latest cell shows.
        Label1.Text = "User clicked table cell, row " + Row.ToString + ", column " + Column.ToString
    End Sub
End Class
