Imports SimplestWebControlVB
Public Class WebForm1
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' ASP.NET assigns the control declared in the page markup to this field; their IDs must match.
    ''' </summary>
    Protected WithEvents SimplestWebControlCtrlVB1 As SimplestWebControlVB.SimplestWebControlCtrlVB

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()

    End Sub

End Class
