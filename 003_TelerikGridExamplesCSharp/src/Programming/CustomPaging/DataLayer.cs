using System.Data;
using System.Collections;
using System.Web;
using System.Web.Security;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Web.SessionState;

namespace Telerik.GridExamplesCSharp.Programming.CustomPaging
{
    /// <summary>
    /// Builds a fake item list page by page and keeps the current page, the item count and the
    /// deleted IDs in the user's session.
    /// </summary>
    public class DataLayer
    {
        /// <summary>
        /// The user's session
        /// </summary>
        HttpSessionState _session;

        /// <summary>
        /// The user's session
        /// </summary>
        HttpSessionState Session
        {
            get
            {
                return _session;
            }
        }
        /// <summary>
        /// Default constructor
        /// </summary>
        /// <param name="Session">the user's session</param>
        public DataLayer(HttpSessionState Session)
        {
            this._session = Session;
        }

        /// <summary>
        /// Gets or sets the "Count" property with the Session["_vc"] value. 
        /// </summary>
        public int Count
        {
            get
            {
                object count = Session["_vc"];
                if (count != null)
                    return (int)count;
                // With no count stored in the session the list has 11 items.
                return 11;
            }
            set
            {
                Session["_vc"] = value;
            }
        }

        /// <summary>
        /// Sets the "Count" property, resets the deleted items and 
        /// resets the data source. 
        /// </summary>
        /// <param name="Count">the desired count</param>
        public void Initialize(int Count)
        {
            // The count is replaced first; the deleted IDs and cached page are then dropped, so
            // both match the new count.
            this.Count = Count;

            ResetDeletedItems();
            ResetDataSource();
        }

        /// <summary>
        /// Gets a data source with fields ID, Property1 and Property2 and
        /// the starting row. If the data source is null it creates a new one. 
        /// </summary>
        /// <param name="startIndex">the starting row</param>
        /// <param name="PageSize">the page size</param>
        /// <returns>A DataTable with data</returns>
        public DataTable GetDataSource(int startIndex, int PageSize)
        {
            //Get the DataTable stored in session
            DataTable _DataSource = Session["datasource"] as DataTable;
            if (_DataSource == null)
            {
                //Create a DataTable with three columns 
                _DataSource = new DataTable();
                _DataSource.Columns.Add(new DataColumn("ID", typeof(int)));
                _DataSource.PrimaryKey = new DataColumn[] { _DataSource.Columns["ID"] };
                _DataSource.Columns.Add(new DataColumn("Property1", typeof(string)));
                _DataSource.Columns.Add(new DataColumn("Property2", typeof(double)));
                //Creating new rows
                DataRow row;
                // The page's first ID is past startIndex by the IDs deleted before it.
                int firstID = 0;
                for (int k = 0; k < startIndex; firstID++)
                {
                    if (DeletedItems[firstID] == null)
                        k++;
                }
                // i walks the item IDs and j counts the rows the list holds; deleted IDs advance i
                // only, so the loop stops after PageSize rows or when j reaches Count, whichever
                // comes first.
                for (int i = firstID, j = startIndex; j < startIndex + PageSize; i++)
                {
                    if (j >= Count)
                    {
                        break;
                    }
                    // Skipped IDs keep later items shifting into view, so after deleting ID 2 the
                    // first page of 3 holds IDs 0, 1 and 3.
                    if (DeletedItems[i] != null)
                    {
                        continue;
                    }
                    row = _DataSource.NewRow();
                    row[0] = i;
                    row[1] = "Item " + (1 + i).ToString();
                    // Property2 falls as the ID rises: ID 0 gives 1.23 * 99 = 121.77.
                    row[2] = 1.23 * (100 - (i + 1));
                    _DataSource.Rows.Add(row);
                    j++;
                }
                //Store the table in session
                Session["datasource"] = _DataSource;
            }
            return _DataSource;
        }

        /// <summary>
        /// Sets Session["DeletedItems"] to null
        /// </summary>
        public void ResetDeletedItems()
        {
            Session["DeletedItems"] = null;
        }
        /// <summary>
        /// Sets Session["datasource"] to null 
        /// </summary>
        public void ResetDataSource()
        {
            Session["datasource"] = null;
        }

        /// <summary>
        /// Delete a row with the specified ID from the DataTable, stored in the session under the key "datasource"
        /// </summary>
        /// <param name="ID">the ID of the item to delete</param>
        public void DeleteItem(int ID)
        {
            DataTable _DataSource = Session["datasource"] as DataTable;
            if (_DataSource != null)
            {
                // Find returns null when the ID is not in the cached page.
                _DataSource.Rows.Find(ID).Delete();
                //Now, we accept the deletion so that DataTable.Rows.Count to show the correct number of rows 
                _DataSource.AcceptChanges();
            }
            // Recording the ID makes every page built later skip it, and lowering Count keeps the
            // virtual item count in step.
            DeletedItems[ID] = true;
            Count--;
        }

        /// <summary>
        /// Gets a Hashtable in the Session. If it is set to null, a new one is created and
        /// is returned to the caller.
        /// </summary>
        public Hashtable DeletedItems
        {
            get
            {
                Hashtable deletedItems = Session["DeletedItems"] as Hashtable;
                if (deletedItems == null)
                {
                    deletedItems = new Hashtable();
                    Session["DeletedItems"] = deletedItems;
                }
                return deletedItems;
            }
        }
    }
}
