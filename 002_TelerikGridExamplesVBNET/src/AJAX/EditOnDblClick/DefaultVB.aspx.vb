' Lets a grid of order details be edited in place, with edits kept in a DataTable cached in
' session state rather than written back to the database. The grid posts back with an argument
' such as "Edit:3" or "Update:3", and RaisePostBackEvent turns the number into a row of the master
' table. For an update, UpdateItem copies the edited values into the matching DataRow. Messages
' reach the browser as script run when the grid is created client-side. Page_Load clears the label
' on each request, and UpdateItem, which runs later in the postback, replaces that script.
Imports System.Web.UI.WebControls
Imports Telerik.WebControls
Imports Telerik.QuickStart.Grid

Namespace AJAX.EditOnDblClick
    Public MustInherit Class DefaultVB
        Inherits Telerik.QuickStart.XhtmlPage
        Protected WithEvents RadGrid1 As Telerik.WebControls.RadGrid
        Protected Label1 As System.Web.UI.WebControls.Label

        ''' <summary>
        ''' Returns the session table, so a Rebind shows any edits already made to it.
        ''' </summary>
        Private Sub RadGrid1_NeedDataSource(ByVal source As Object, ByVal e As Telerik.WebControls.GridNeedDataSourceEventArgs) Handles RadGrid1.NeedDataSource
            RadGrid1.DataSource = OrderDetails
        End Sub

        Protected Overrides Sub RaisePostBackEvent(ByVal source As System.Web.UI.IPostBackEventHandler, ByVal eventArgument As String)
            MyBase.RaisePostBackEvent(source, eventArgument)
            If TypeOf source Is RadGrid Then
                ' The argument is a command and a number split at the colon. For example,
                ' "Update:2" gives "Update" and "2". Other commands fall through and do nothing.
                Dim arguments() As String = eventArgument.Split(":"c)
                Select Case arguments(0)
                    Case "Edit"
                        Dim index As Integer = Integer.Parse(arguments(1))
                        ' The number is a position in the Rows of the Table that the master view
                        ' holds as its first control, not a data-item index. The cast needs that
                        ' row to be a GridItem.
                        CType(CType(RadGrid1.MasterTableView.Controls(0), Table).Rows(index), GridItem).Edit = True
                        RadGrid1.Rebind()
                    Case "Update"
                        Dim index As Integer = Integer.Parse(arguments(1))
                        Dim item As GridItem = CType(CType(RadGrid1.MasterTableView.Controls(0), Table).Rows(index), GridItem)
                        ' The values are saved before leaving edit mode. The rebind then redraws
                        ' the grid from the changed session table.
                        UpdateItem(item)
                        item.Edit = False
                        RadGrid1.Rebind()
                End Select
            End If
        End Sub

        ''' <summary>
        ''' On the first access in a session, the table is queried and stored. Later accesses return
        ''' the stored table, so edits last across postbacks.
        ''' </summary>
        Private ReadOnly Property OrderDetails() As DataTable
            Get
                If Me.Session("OrderDetails") IsNot Nothing Then
                    Return CType(Me.Session("OrderDetails"), DataTable)
                End If
                Dim dt As DataTable = DataSourceHelperVB.GetDataTable("SELECT * FROM [Order Details]")
                Me.Session("OrderDetails") = dt
                Return dt
            End Get
        End Property

        ''' <summary>
        ''' OrderID and ProductID are locked because UpdateItem uses them to find the row. Those key
        ''' columns get 60px, and the other bound columns get 150px.
        ''' </summary>
        Private Sub RadGrid1_ColumnCreated(ByVal sender As Object, ByVal e As Telerik.WebControls.GridColumnCreatedEventArgs) Handles RadGrid1.ColumnCreated
            If TypeOf e.Column Is GridBoundColumn Then
                If CType(e.Column, GridBoundColumn).DataField = "OrderID" Or CType(e.Column, GridBoundColumn).DataField = "ProductID" Then
                    CType(e.Column, GridBoundColumn).ReadOnly = True
                    e.Column.HeaderStyle.Width = Unit.Pixel(60)
                Else
                    e.Column.HeaderStyle.Width = Unit.Pixel(150)
                End If
            End If
        End Sub

        Private Sub UpdateItem(ByVal item As GridItem)
            Dim editedItem As GridEditableItem = CType(item, GridEditableItem)

            Dim dt As DataTable = Me.OrderDetails
            ' The filter is built from the text of the two key cells. Exactly one match is
            ' required.
            Dim rows() As DataRow = dt.Select("OrderID = " & editedItem("OrderID").Text & " AND  ProductID = " & editedItem("ProductID").Text)

            Dim labelID As String = Me.Label1.ClientID
            ' By default the label is emptied.
            Dim script As String = String.Format("document.getElementById('{0}').innerHTML = '{1}';", labelID, "")

            ' If no row or several rows match, only the message is set and the table stays
            ' unchanged.
            If rows.Length <> 1 Then
                script = String.Format("document.getElementById('{0}').innerHTML = '{1}';", labelID, "Unbale to locate the Order for updating.")
                Me.RadGrid1.ClientSettings.ClientEvents.OnGridCreated = script
                Return
            End If

            Dim values As New Hashtable
            ' Fills values with the edited item's entries. Each key is used below as a column name
            ' of the row.
            item.OwnerTableView.ExtractValuesFromItem(values, editedItem)

            Dim dr As DataRow = rows(0)
            ' BeginEdit and EndEdit group all the assignments. If any assignment throws, for
            ' example from a value the column cannot take, CancelEdit drops the whole change.
            dr.BeginEdit()
            Try
                Dim entry As DictionaryEntry
                For Each entry In values
                    dr(CType(entry.Key, String)) = entry.Value
                Next
                dr.EndEdit()
            Catch ex As Exception
                dr.CancelEdit()
                ' The message is HTML-encoded. Single quotes become &#39; so they cannot close the
                ' script's string literal, and CRLF becomes <br />.
                script = String.Format("document.getElementById('{0}').innerHTML = '{1}';", labelID, Me.Server.HtmlEncode("Unable to update Orders. Reason: " & ex.Message).Replace("'", "&#39;").Replace(Microsoft.VisualBasic.vbCrLf, "<br />"))
                Me.RadGrid1.ClientSettings.ClientEvents.OnGridCreated = script
                Return
            End Try

            script = String.Format("document.getElementById('{0}').innerHTML = '{1}';", labelID, "Order " & dr("OrderID") & ", ProductID " & dr("ProductID") & " updated")
            Me.RadGrid1.ClientSettings.ClientEvents.OnGridCreated = script
        End Sub

        ''' <summary>
        ''' Load runs before postback events. This clearing script is therefore the default, and
        ''' UpdateItem overwrites it when an update happens.
        ''' </summary>
        Private Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Dim labelID As String = Me.Label1.ClientID
            Dim script As String = String.Format("document.getElementById('{0}').innerHTML = '';", labelID)
            Me.RadGrid1.ClientSettings.ClientEvents.OnGridCreated = script
        End Sub
    End Class
End Namespace
