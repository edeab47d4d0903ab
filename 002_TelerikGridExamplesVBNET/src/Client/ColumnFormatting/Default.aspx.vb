' Applies the format strings chosen in four combo boxes to the grid's Dates, Currrency, Number and
' Telephone columns, then rebinds so the rows show the new formats.
Imports Telerik.WebControls

Namespace Client.ColumnFormatting
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        Protected Sub SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' Each column is looked up by its unique name and cast to GridBoundColumn. The
            ' selected item's Value is used directly as its DataFormatString.
            Dim datesColumn As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Dates"), GridBoundColumn)
            datesColumn.DataFormatString = ComboDates.SelectedItem.Value

            Dim currencyColumn As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Currrency"), GridBoundColumn)
            currencyColumn.DataFormatString = ComboCurrrency.SelectedItem.Value

            Dim numberColumn As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Number"), GridBoundColumn)
            numberColumn.DataFormatString = ComboNumber.SelectedItem.Value

            Dim telephoneColumn As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Telephone"), GridBoundColumn)
            telephoneColumn.DataFormatString = ComboTelephone.SelectedItem.Value

            ' Rebind fetches the data again through NeedDataSource and redraws the rows with the
            ' new formats.
            RadGrid1.Rebind()
        End Sub

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM [AutoFormatting]", "~/Grid/Data/Access/GridFormatting.mdb")
        End Sub
    End Class
End Namespace
