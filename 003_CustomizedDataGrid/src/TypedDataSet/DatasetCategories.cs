using System.Data;

namespace CustomizedDataGrid.TypedDataSet
{
	/// <summary>
	/// Typed DataSet of the Northwind Categories table, in its plainest form.
	/// </summary>
	public class DatasetCategories : DataSet
	{
		public DatasetCategories()
		{
			DataTable table = Tables.Add("Categories");
			table.Columns.Add("CategoryID", typeof(int));
			table.Columns.Add("CategoryName", typeof(string));
			table.Columns.Add("Description", typeof(string));
		}

		public DataTable Categories
		{
			get { return Tables["Categories"]; }
		}
	}
}
