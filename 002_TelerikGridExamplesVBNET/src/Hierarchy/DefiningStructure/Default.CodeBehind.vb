' Builds a three-level grid in code during page Init and places it in PlaceHolder1: customers
' grouped by country, each expanding to orders grouped by required date, each expanding to order
' lines. NeedDataSource supplies the customers, while DetailTableDataBind loads, per expanded
' parent row, only that parent's orders or order lines, choosing the query by the detail table's
' DataMember. Building the grid in Init on every request lets it exist before postback state is
' restored.
Imports System
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Telerik.QuickStart.Grid
Imports Telerik.WebControls


Namespace Hierarchy.DefiningStructure
	Public MustInherit Class [DefaultVB]
		Inherits Telerik.QuickStart.XhtmlPage

#Region " Web Form Designer Generated "
		Protected Button1 As System.Web.UI.WebControls.Button
		Protected PlaceHolder1 As System.Web.UI.WebControls.PlaceHolder
		Private RadGrid1 As Telerik.WebControls.RadGrid

		''' <summary>
		''' Must run on every request, since the grid exists only because this code creates it and
		''' adds it to the page.
		''' </summary>
		Private Sub DefineGridStructure()
			RadGrid1 = New RadGrid()
			'will be handled only if the datasource is set via the DataSource
			AddHandler RadGrid1.NeedDataSource, AddressOf RadGrid1_NeedDataSource

			' Detail tables get their rows from this event, one parent item at a time.
			AddHandler RadGrid1.DetailTableDataBind, AddressOf RadGrid1_DetailTableDataBind

			RadGrid1.CssClass = "RadGrid"
			RadGrid1.Width = Unit.Percentage(100)

			'master table
			RadGrid1.PageSize = 5
			RadGrid1.AllowPaging = True
			' Columns are not generated, so the master table shows only the columns added below.
			RadGrid1.AutoGenerateColumns = False

			Me.RadGrid1.GroupingEnabled = True
			RadGrid1.ShowGroupPanel = True
			RadGrid1.ClientSettings.AllowDragToGroup = True

			RadGrid1.MasterTableView.DataMember = "Customers"
			'first level table
			RadGrid1.MasterTableView.PageSize = 15
			RadGrid1.MasterTableView.CssClass = "MasterTable"

			RadGrid1.ItemStyle.CssClass = "GridRow"
			RadGrid1.AlternatingItemStyle.CssClass = "GridRow"
			RadGrid1.HeaderStyle.CssClass = "GridHeader"
			RadGrid1.PagerStyle.CssClass = "GridPager"
			RadGrid1.GroupHeaderItemStyle.CssClass = "GroupHeader"
			RadGrid1.GroupPanel.PanelItemsStyle.CssClass = "GroupPanelItems"
			RadGrid1.GroupPanel.PanelStyle.CssClass = "GroupPanel"


			Dim columnCustomerID As New Telerik.WebControls.GridBoundColumn()
			columnCustomerID.DataField = "CustomerID"
			columnCustomerID.HeaderText = "CustomerID"
			RadGrid1.MasterTableView.Columns.Add(columnCustomerID)


			Dim columnContactName As New Telerik.WebControls.GridBoundColumn()
			columnContactName.DataField = "ContactName"
			columnContactName.HeaderText = "Contact Name"
			RadGrid1.MasterTableView.Columns.Add(columnContactName)

			' Gives each customer row the control that expands its orders.
			RadGrid1.MasterTableView.Columns.Add(New Telerik.WebControls.GridExpandColumn())


			' The expression string is parsed: Country is selected for the group header and rows
			' are grouped by Country.
			RadGrid1.MasterTableView.GroupByExpressions.Add(New GridGroupByExpression("Country Group By Country"))

			'second level tables
			Dim detailTable1 As New GridTableView(RadGrid1)
			' This name must match the string compared in DetailTableDataBind, or this level gets
			' no per-customer rows from it.
			detailTable1.DataMember = "Orders"
			RadGrid1.MasterTableView.DetailTables.Add(detailTable1)

			' Orders are grouped by RequiredDate, and each header shows the date and the group's
			' summed freight through the format strings, e.g. "Total shipping cost is {0}".
			Dim groupExpression As New GridGroupByExpression()

			Dim fieldShippingDate As New GridGroupByField()
			fieldShippingDate.FieldName = "RequiredDate"
			fieldShippingDate.FormatString = "Required shipping date: {0}"
			groupExpression.SelectFields.Add(fieldShippingDate)

			Dim fieldFreight As New GridGroupByField()
			fieldFreight.FieldName = "Freight"
			fieldFreight.Aggregate = GridAggregateFunction.Sum
			fieldFreight.FormatString = "Total shipping cost is {0}"
			groupExpression.SelectFields.Add(fieldFreight)

			' GroupByFields decide which rows share a group, while SelectFields only feed the
			' header text; both use RequiredDate here.
			Dim fieldGroupByDate As New GridGroupByField()
			fieldGroupByDate.FieldName = "RequiredDate"
			groupExpression.GroupByFields.Add(fieldGroupByDate)

			detailTable1.GroupByExpressions.Add(groupExpression)


			Dim columnOrderID As New Telerik.WebControls.GridBoundColumn()
			columnOrderID.DataField = "OrderID"
			columnOrderID.HeaderText = "OrderID"
			detailTable1.Columns.Add(columnOrderID)


			Dim columnOrderDate As New Telerik.WebControls.GridBoundColumn()
			columnOrderDate.DataField = "OrderDate"
			columnOrderDate.HeaderText = "Date Ordered"
			detailTable1.Columns.Add(columnOrderDate)

			'third level tables
			Dim detailTable2 As New GridTableView(RadGrid1)
			' Must match the "OrderDetails" check in DetailTableDataBind for order lines to be
			' loaded per order.
			detailTable2.DataMember = "OrderDetails"
			detailTable1.DetailTables.Add(detailTable2)

			Dim columnUnitPrice As New Telerik.WebControls.GridBoundColumn()
			columnUnitPrice.DataField = "UnitPrice"
			columnUnitPrice.HeaderText = "Unit Price"
			detailTable2.Columns.Add(columnUnitPrice)


			Dim columnQuantity As New Telerik.WebControls.GridBoundColumn()
			columnQuantity.DataField = "Quantity"
			columnQuantity.HeaderText = "Quantity"
			detailTable2.Columns.Add(columnQuantity)


			' Adding the grid to PlaceHolder1 puts it in the page's control tree; without this it
			' is neither rendered nor given its state.
			PlaceHolder1.Controls.Add(RadGrid1)

		End Sub


		''' <summary>
		''' The master gets customers only on its own requests; the detail sources set here are
		''' whole tables, while DetailTableDataBind separately assigns rows filtered by parent.
		''' </summary>
		Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs)

			If (Not (e.IsFromDetailTable)) Then
				RadGrid1.DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM Customers")
			End If
			RadGrid1.MasterTableView.DetailTables(0).DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM Orders")

			RadGrid1.MasterTableView.DetailTables(0).DetailTables(0).DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")

		End Sub

		Private Sub RadGrid1_DetailTableDataBind(ByVal source As Object, ByVal e As Telerik.WebControls.GridDetailTableDataBindEventArgs)

			Dim parentItem As Telerik.WebControls.GridDataItem = e.DetailTableView.ParentItem
			' Parent rows in edit mode get no detail data from this handler.
			If (Not (parentItem.Edit)) Then

				If e.DetailTableView.DataMember = "Orders" Then

					' The parent's CustomerID cell text is placed in the literal with each single
					' quote doubled, so AB'C becomes 'AB''C'.
					e.DetailTableView.DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM Orders Where CustomerID = '" + parentItem("CustomerID").Text.Replace("'", "''") + "'")

				ElseIf e.DetailTableView.DataMember = "OrderDetails" Then

					' Val reads the leading number from the cell text and CLng converts it, so
					' "10248" gives 10248 and non-numeric text gives 0, leaving only digits in the
					' query.
					e.DetailTableView.DataSource = DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details] Where OrderID = " & CLng(Val(parentItem("OrderID").Text)).ToString())

				End If

			End If

		End Sub
#End Region
		''' <summary>
		''' Init comes before postback state is loaded, so the dynamically created grid and its
		''' columns exist when that state is restored.
		''' </summary>
		Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Init
			'Handle the event as soon as possible to create the grid for successfull state management
			DefineGridStructure()
		End Sub

	End Class
End Namespace
