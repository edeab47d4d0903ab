Option Strict On
Option Explicit On

Namespace Client.ColumnFormatting
Partial Public Class DefaultVB

    '''<summary>
    '''ComboNumber control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ComboNumber As System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ComboCurrrency control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ComboCurrrency As System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''ComboTelephone control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ComboTelephone As System.Web.UI.WebControls.DropDownList

    '''<summary>
    '''RadGrid1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid

    '''<summary>
    '''ComboDates control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents ComboDates As System.Web.UI.WebControls.DropDownList
End Class
End Namespace
