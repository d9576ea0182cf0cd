Option Strict On
Option Explicit On

Partial Public Class WebForm1

    '''<summary>
    '''DataGrid1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid

End Class
