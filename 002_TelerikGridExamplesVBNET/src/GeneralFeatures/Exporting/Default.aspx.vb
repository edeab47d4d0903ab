' Binds RadGrid1 to six customer columns on demand and exports its master table to Excel or Word.
' Both exports take the two check boxes' states as their boolean options.
Namespace GeneralFeatures.Exporting
Partial Public MustInherit Class DefaultVB
    Inherits Telerik.QuickStart.XhtmlPage

    Protected Overrides Sub OnInit(ByVal e As EventArgs)
        InitializeComponent()
        MyBase.OnInit(e)
    End Sub

    Private Sub InitializeComponent()

    End Sub

    Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
        RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both buttons pass CheckBox1 and CheckBox2 in the same order, so one pair of settings
        ' governs both file formats.
        RadGrid1.MasterTableView.ExportToExcel("RadGridExportToExcel.xls", CheckBox1.Checked, CheckBox2.Checked)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        RadGrid1.MasterTableView.ExportToWord("RadGridExportToWord.doc", CheckBox1.Checked, CheckBox2.Checked)
    End Sub

End Class
End Namespace
