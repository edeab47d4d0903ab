Option Strict Off
Option Explicit On

Namespace Programming.SelectRowWithCheckBox
    
    Partial Public MustInherit Class DefaultVB
        
        '''<summary>
        '''RadGrid1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid
        
        '''<summary>
        '''Button1 control.
        '''</summary>
        '''<remarks>
        '''Auto-generated field.
        '''To modify move field declaration from designer file to code-behind file.
        '''</remarks>
        Protected Button1 As Global.System.Web.UI.WebControls.Button
    End Class
End Namespace
