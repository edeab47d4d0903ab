namespace Telerik.QuickStart
{
	/// <summary>
	/// The C# pages' name for the shared data helper.
	/// </summary>
	public class DataSourceHelperCS : Telerik.QuickStart.Grid.DataSourceHelperVB
	{
	}
}
