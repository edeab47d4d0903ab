Option Strict Off
Option Explicit On

Namespace Programming.Sort
    
    Partial Public Class DefaultVB
        
        '''<summary>
        '''btnAddExpression control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected btnAddExpression As Global.System.Web.UI.WebControls.Button
        
        '''<summary>
        '''btnPostBack control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected btnPostBack As Global.System.Web.UI.WebControls.Button
        
        '''<summary>
        '''Clear control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected Clear As Global.System.Web.UI.WebControls.Button
        
        '''<summary>
        '''DropDownList1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected DropDownList1 As Global.System.Web.UI.WebControls.DropDownList
        
        '''<summary>
        '''DropDownList2 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected DropDownList2 As Global.System.Web.UI.WebControls.DropDownList
        
        '''<summary>
        '''DropDownList3 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected DropDownList3 As Global.System.Web.UI.WebControls.DropDownList
        
        '''<summary>
        '''RadGrid1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected RadGrid1 As Global.Telerik.WebControls.RadGrid
        
        '''<summary>
        '''TextBox1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected TextBox1 As Global.System.Web.UI.WebControls.TextBox
    End Class
End Namespace
