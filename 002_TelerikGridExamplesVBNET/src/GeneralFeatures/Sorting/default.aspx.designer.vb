Namespace GeneralFeatures.Sorting

    '''<summary>
    '''DefaultVB class.
    '''</summary>
    Partial Public MustInherit Class DefaultVB

        '''<summary>
        '''CheckBox1 control.
        '''</summary>
        Protected CheckBox1 As Global.System.Web.UI.WebControls.CheckBox

        '''<summary>
        '''SortLabel control.
        '''</summary>
        Protected SortLabel As Global.System.Web.UI.WebControls.Label

        '''<summary>
        '''DropDownList1 control.
        '''</summary>
        Protected WithEvents DropDownList1 As Global.System.Web.UI.WebControls.DropDownList

        '''<summary>
        '''RadGrid1 control.
        '''</summary>
        Protected WithEvents RadGrid1 As Global.Telerik.WebControls.RadGrid

        '''<summary>
        '''Dropdownlist2 control.
        '''</summary>
        Protected WithEvents Dropdownlist2 As Global.System.Web.UI.WebControls.DropDownList

        '''<summary>
        '''CheckBox2 control.
        '''</summary>
        Protected WithEvents CheckBox2 As Global.System.Web.UI.WebControls.CheckBox

    End Class
End Namespace
