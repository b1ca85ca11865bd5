/*
 * Checks that FlatLabelColumnStyle draws its bottom line only when showline is set. A one-row
 * table is bound through a DataGrid and table style, because Paint reads the table style's
 * ForeColor and its grid's Font.
 */
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Xunit;

// WinForms and the fonts under it are not for two threads at once.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CustomizedDataGrid.Tests
{
	public class ColumnStyleTests
	{
		/// <summary>
		/// Paint is protected, so this subclass exposes the brush overload through Draw with a
		/// white back brush.
		/// </summary>
		private class FlatLabelProbe : FlatLabelColumnStyle
		{
			public void Draw(Graphics g, Rectangle bounds, CurrencyManager source, int row)
			{
				Paint(g, bounds, source, row, Brushes.White, Brushes.Black, false);
			}
		}

		[Fact]
		public void FlatLabelDrawsItsLineUnderTheCellOnlyWhenShowlineIsOn()
		{
			DataTable table = new DataTable("Table");
			table.Columns.Add("CategoryName", typeof(string));
			table.Rows.Add("Beverages");
			DataGrid grid = new DataGrid();
			DataGridTableStyle style = new DataGridTableStyle();
			style.MappingName = "Table";
			FlatLabelProbe column = new FlatLabelProbe();
			column.MappingName = "CategoryName";
			column.linecolor = Color.Brown;
			style.GridColumnStyles.Add(column);
			grid.TableStyles.Add(style);
			// The grid sits on no form, so it is given its own BindingContext, and the
			// CurrencyManager for the table is taken from that.
			grid.BindingContext = new BindingContext();
			grid.DataSource = table;
			CurrencyManager source = (CurrencyManager)grid.BindingContext[table];

			Bitmap bitmap = new Bitmap(100, 25);
			Graphics g = Graphics.FromImage(bitmap);
			column.Draw(g, new Rectangle(0, 0, 100, 25), source, 0);
			// The line is drawn at Bounds.Bottom - 1, which here is 25 - 1 = 24. With showline
			// off, that pixel keeps the white BackBrush fill.
			Assert.Equal(Color.White.ToArgb(), bitmap.GetPixel(50, 24).ToArgb());

			column.showline = true;
			column.Draw(g, new Rectangle(0, 0, 100, 25), source, 0);
			g.Dispose();
			Assert.Equal(Color.Brown.ToArgb(), bitmap.GetPixel(50, 24).ToArgb());
			// The line is one pixel high, so the row just above it at y = 23 is not brown.
			Assert.NotEqual(Color.Brown.ToArgb(), bitmap.GetPixel(50, 23).ToArgb());
		}
	}
}
