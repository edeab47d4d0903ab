Option Strict On
Option Explicit On

Namespace AJAX.VirtualScrollPaging
Partial Public Class DefaultVB

    '''<summary>
    '''RadGrid1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid
End Class
End Namespace
