' Supplies the customer table on first load and again when the page index or sort changes. No
' NeedDataSource handler is used here, so every event that changes the view must set DataSource
' itself.
Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace Programming.SimpleBinding
    Partial Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Private Sub RadGrid1_PageIndexChanged(ByVal source As Object, ByVal e As Telerik.WebControls.GridPageChangedEventArgs) Handles RadGrid1.PageIndexChanged
            LoadData()
        End Sub

        Private Sub RadGrid1_SortCommand(ByVal source As Object, ByVal e As Telerik.WebControls.GridSortCommandEventArgs) Handles RadGrid1.SortCommand
            LoadData()
        End Sub

        Private Sub LoadData()

            RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers")
        End Sub

        Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' Postbacks skip this, and the paging and sort handlers supply the data instead.
            If Not IsPostBack Then
                LoadData()
            End If

        End Sub

    End Class
End Namespace
