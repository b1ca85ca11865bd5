/*
 * Drives Form1 and RadioButtonColumnStyle through their grid. The class fixture is built once
 * before the GridDemoTests tests and disposed after them. It copies deleteIcon.GIF under
 * Application.StartupPath and runs tds_server.py with python3 unless something already accepts
 * connections on localhost:1433. The tests read Form1's private fields by reflection and simulate
 * clicks by invoking Control's protected mouse handlers at a cell's position.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace CustomizedDataGrid.Tests
{
	/// <summary>
	/// Starts the SQL Server stand-in of stubs/sqlserver on this machine unless one answers already,
	/// and puts the delete icon in Images beside the test host, where Form1 looks for it.
	/// </summary>
	public class SqlServerStandIn : IDisposable
	{
		/// <summary>
		/// Stays null when a server already answered, so Dispose kills only a process this fixture
		/// started.
		/// </summary>
		private Process server;
		private string icon = Path.Combine(Application.StartupPath, "Images", "deleteIcon.GIF");
		/// <summary>
		/// Only a copy made here is deleted in Dispose, and an icon that was already there is left
		/// in place.
		/// </summary>
		private bool iconCopied;

		public SqlServerStandIn()
		{
			if (!File.Exists(icon))
			{
				Directory.CreateDirectory(Path.GetDirectoryName(icon));
				// The copy comes from the test assembly's base directory, which can differ from
				// Application.StartupPath.
				File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Images", "deleteIcon.GIF"), icon);
				iconCopied = true;
			}
			if (Answers()) return;
			string dir = AppDomain.CurrentDomain.BaseDirectory;
			while (!Directory.Exists(Path.Combine(dir, "stubs"))) dir = Path.GetDirectoryName(dir);
			// The script path is quoted so a directory with spaces stays one argument.
			// UseShellExecute is false so python3 is started directly.
			server = Process.Start(new ProcessStartInfo("python3", "\"" + Path.Combine(dir, "stubs", "sqlserver", "tds_server.py") + "\"") { UseShellExecute = false });
			// Waits at most 50 × 100 ms = 5 s for the port to accept, then goes on either way.
			for (int i = 0; i < 50 && !Answers(); i++) Thread.Sleep(100);
		}

		private static bool Answers()
		{
			// A completed TCP connection means something is listening, and a refused one throws
			// SocketException.
			try { new TcpClient("localhost", 1433).Close(); return true; }
			catch (SocketException) { return false; }
		}

		public void Dispose()
		{
			if (server != null) server.Kill();
			if (iconCopied) File.Delete(icon);
		}
	}

	public class GridDemoTests : IClassFixture<SqlServerStandIn>
	{
		private static T Field<T>(object owner, string name)
		{
			return (T)owner.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
		}

		private static void Mouse(DataGrid grid, string method, int row, int column)
		{
			Rectangle cell = grid.GetCellBounds(row, column);
			// Aims at the horizontal middle of the cell, 5 pixels below its top. For example, a
			// cell with X = 100 and Width = 60 is clicked at x = 130.
			MouseEventArgs e = new MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width / 2, cell.Y + 5, 0);
			// The grid's own override runs, because the invoked method is virtual.
			typeof(Control).GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(grid, new object[] { e });
		}

		private static Form1 OpenFilled(out DataGrid grid)
		{
			Form1 form = new Form1();
			form.WindowState = FormWindowState.Normal;
			// The form is shown so the grid gets a layout. DoEvents then runs the messages queued
			// by the fill before the grid is read.
			form.Show();
			Field<Button>(form, "button1").PerformClick();
			Application.DoEvents();
			grid = Field<DataGrid>(form, "dataGrid1");
			return form;
		}

		[Fact]
		public void Button1FillsTheGridFromTheDatabase()
		{
			DataGrid grid;
			using (Form1 form = OpenFilled(out grid))
			{
				DataView view = (DataView)grid.DataSource;
				Assert.Equal(8, view.Count);
				Assert.Equal("Beverages", view[0]["CategoryName"]);
				GridColumnStylesCollection columns = grid.TableStyles[0].GridColumnStyles;
				Assert.IsType<ButtonColumnStyle>(columns[0]);
				Assert.IsType<RadioButtonColumnStyle>(columns[1]);
				Assert.Equal(Color.Brown, ((FlatLabelColumnStyle)columns["Description"]).linecolor);
				// Rows 0 and 1 of column 2 must come out the same height.
				Assert.Equal(25, grid.TableStyles[0].PreferredRowHeight);
				Assert.Equal(grid.GetCellBounds(1, 2).Height, grid.GetCellBounds(0, 2).Height);
			}
		}

		[Fact]
		public void RadioClickMarksOneRowAndFillsTheTextBoxes()
		{
			DataGrid grid;
			using (Form1 form = OpenFilled(out grid))
			{
				DataView view = (DataView)grid.DataSource;
				Mouse(grid, "OnMouseDown", 1, 1);
				Mouse(grid, "OnMouseDown", 3, 1);
				// After clicking the radio in row 1 and then in row 3, exactly one row holds 'Y',
				// and it is row 3. The text boxes show that row's values.
				Assert.Equal(1, view.Table.Select("RadioButton='Y'").Length);
				Assert.Equal("Y", view[3]["RadioButton"]);
				Assert.Equal("Dairy Products", Field<TextBox>(form, "CatName").Text);
				Assert.Equal("Cheeses", Field<TextBox>(form, "Description").Text);
			}
		}

		[Fact]
		public void ReleaseOnTheDeleteButtonRemovesThatRowAndNothingElseDoes()
		{
			DataGrid grid;
			using (Form1 form = OpenFilled(out grid))
			{
				// Filled a second time: the rows and the button of the first fill are replaced.
				Field<Button>(form, "button1").PerformClick();
				DataView view = (DataView)grid.DataSource;
				Assert.Equal(8, view.Count);
				// A press and release on column 2 leaves all 8 rows.
				Mouse(grid, "OnMouseDown", 1, 2);
				Mouse(grid, "OnMouseUp", 1, 2);
				Assert.Equal(8, view.Count);

				Mouse(grid, "OnMouseDown", 1, 0);
				Mouse(grid, "OnMouseUp", 1, 0);
				// The release on column 0 removes row 1, so the count drops from 8 to 7 and the
				// former row 2 moves up to index 1.
				Assert.Equal(7, view.Count);
				Assert.Equal("Confections", view[1]["CategoryName"]);
			}
		}

		[Fact]
		public void RadioColumnRaisesClickOnceToItsHandlersAndNoneWithout()
		{
			DataTable table = new DataTable("Table");
			table.Columns.Add("Name", typeof(string));
			table.Columns.Add("Report", typeof(string));
			table.Rows.Add("a", "N");
			DataGridTableStyle style = new DataGridTableStyle();
			style.MappingName = "Table";
			DataGridTextBoxColumn name = new DataGridTextBoxColumn();
			name.MappingName = "Name";
			style.GridColumnStyles.Add(name);
			RadioButtonColumnStyle radio = new RadioButtonColumnStyle();
			radio.MappingName = "Report";
			style.GridColumnStyles.Add(radio);
			using (Form form = new Form())
			{
				DataGrid grid = new DataGrid();
				form.Controls.Add(grid);
				grid.TableStyles.Add(style);
				grid.DataSource = table;
				form.Show();
				// No handler is attached yet, so this click counts nothing.
				Mouse(grid, "OnMouseDown", 0, 1);

				style.GridColumnStyles.Remove(radio);
				style.GridColumnStyles.Add(radio);
				int clicks = 0;
				// The column is removed and added again before subscribing, and the click must
				// still reach the handler exactly once.
				radio.Click += e => clicks++;
				Mouse(grid, "OnMouseDown", 0, 1);
				Assert.Equal(1, clicks);
			}
		}

		private class RadioProbe : RadioButtonColumnStyle
		{
			public Bitmap Draw(CurrencyManager source, int row)
			{
				Bitmap bitmap = new Bitmap(60, 16);
				using (Graphics g = Graphics.FromImage(bitmap))
					Paint(g, new Rectangle(0, 0, 60, 16), source, row, Brushes.White, Brushes.Black, false);
				return bitmap;
			}
		}

		[Fact]
		public void OnlyAnUpperCaseYChecksTheRadio()
		{
			DataTable table = new DataTable("Table");
			table.Columns.Add("Report", typeof(string));
			table.Rows.Add("N");
			table.Rows.Add("y");
			table.Rows.Add("Y");
			DataGridTableStyle style = new DataGridTableStyle();
			style.MappingName = "Table";
			RadioProbe column = new RadioProbe();
			column.MappingName = "Report";
			style.GridColumnStyles.Add(column);
			DataGrid grid = new DataGrid();
			grid.TableStyles.Add(style);
			grid.BindingContext = new BindingContext();
			grid.DataSource = table;
			CurrencyManager source = (CurrencyManager)grid.BindingContext[table];

			// Counts the pixels whose brightness is below 0.3.
			Func<Bitmap, int> dark = bitmap =>
			{
				int count = 0;
				for (int x = 0; x < bitmap.Width; x++)
					for (int y = 0; y < bitmap.Height; y++)
						if (bitmap.GetPixel(x, y).GetBrightness() < 0.3) count++;
				return count;
			};
			int unchecked_ = dark(column.Draw(source, 0));
			Assert.Equal(unchecked_, dark(column.Draw(source, 1)));
			// 'N' and lowercase 'y' draw the same number of dark pixels, and only 'Y' draws more.
			Assert.True(dark(column.Draw(source, 2)) > unchecked_);
		}
	}
}
