Imports Telerik.WebControls

Namespace Client.ColumnFormatting
    Public Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage

        ''' <summary>
        ''' Each list item's value is used as the column's format string. If a unique name is not
        ''' found, the cast yields Nothing and the next line throws. "Currrency" must match the
        ''' column's unique name exactly as spelled.
        ''' </summary>
        Protected Sub SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
            Dim boundColumn0 As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Dates"), GridBoundColumn)
            boundColumn0.DataFormatString = ComboDates.SelectedItem.Value

            Dim boundColumn1 As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Currrency"), GridBoundColumn)
            boundColumn1.DataFormatString = ComboCurrrency.SelectedItem.Value

            Dim boundColumn2 As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Number"), GridBoundColumn)
            boundColumn2.DataFormatString = ComboNumber.SelectedItem.Value

            Dim boundColumn3 As GridBoundColumn = DirectCast(RadGrid1.Columns.FindByUniqueName("Telephone"), GridBoundColumn)
            boundColumn3.DataFormatString = ComboTelephone.SelectedItem.Value

            ' Rebind so the grid fetches its data again and renders the cells with the new format
            ' strings.
            RadGrid1.Rebind()
        End Sub

        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = Telerik.QuickStart.Grid.DataSourceHelperVB.GetDataTable("SELECT * FROM [AutoFormatting]", "~/Grid/Data/Access/GridFormatting.mdb")
        End Sub
    End Class
End Namespace
