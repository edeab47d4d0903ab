Imports Telerik.WebControls
Imports Telerik.QuickStart
Imports System.Data
Imports JetOleDb

Namespace Styles.ColorSchemes.Brick
''' <summary>
''' Sample page for one colour scheme; the grid's rows come only from the handler below.
''' </summary>
Public MustInherit Class DefaultVB
	Inherits Telerik.QuickStart.XhtmlPage
	Protected WithEvents RadGrid1 As RadGrid

	''' <summary>
	''' RadGrid raises this each time it needs data, so the query runs again on every such request.
	''' </summary>
	Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
		Dim conn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Server.MapPath("~/Grid/Data/Access/Nwind.mdb"))
		Dim adapter As New OleDbDataAdapter()
		adapter.SelectCommand = New OleDbCommand("SELECT CustomerID, CompanyName, ContactName, ContactTitle, Address, PostalCode FROM Customers", conn)

		Dim table As New DataTable()

		conn.Open()
		' Finally closes the connection even if Fill throws.
		Try
			adapter.Fill(table)
		Finally
			conn.Close()
		End Try

		RadGrid1.DataSource = table
	End Sub

#Region "Web Form Designer Generated Code"

	'This call is required by the ASP.NET Web Form Designer.
	Protected Overrides Sub OnInit(ByVal e As EventArgs)
		'
		'CODEGEN: This method call is required by the Web Form Designer
		'Do not modify it using the code editor.
		'
		InitializeComponent()
		MyBase.OnInit(e)
	End Sub

	'NOTE: The following procedure is required by the Web Form Designer
	'It can be modified using the Web Form Designer. 
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
	End Sub

#End Region
End Class
End Namespace
