using System;
using System.Windows.Forms;
using System.Drawing;

namespace CustomizedDataGrid
{
	/// <summary>
	/// Read-only grid column that draws the cell's text flat, like a label, and, when showline is
	/// on, a line in linecolor under each cell.
	/// </summary>
	public class FlatLabelColumnStyle : DataGridColumnStyle
	{
		public Color linecolor = Color.Black;
		public bool showline;

		protected override void Abort(int RowNum)
		{
		}

		protected override bool Commit(CurrencyManager DataSource, int RowNum)
		{
			return true;
		}

		protected override void Edit(CurrencyManager Source, int Rownum, Rectangle Bounds, bool ReadOnly, string InstantText, bool CellIsVisible)
		{
		}

		protected override int GetMinimumHeight()
		{
			return 16;
		}

		protected override int GetPreferredHeight(Graphics g, object Value)
		{
			return 16;
		}

		protected override Size GetPreferredSize(Graphics g, object Value)
		{
			return new Size(100, 16);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum)
		{
			Paint(g, Bounds, Source, RowNum, false);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, bool AlignToRight)
		{
			Paint(g, Bounds, Source, RowNum, Brushes.White, Brushes.Black, AlignToRight);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, Brush BackBrush, Brush ForeBrush, bool AlignToRight)
		{
			g.FillRectangle(BackBrush, Bounds);
			object obj = this.GetColumnValueAtRow(Source, RowNum);
			string val = ((obj != null && obj != System.DBNull.Value) ? obj.ToString() : NullText);
			StringFormat format = new StringFormat();
			if (Alignment == HorizontalAlignment.Center)
				format.Alignment = StringAlignment.Center;
			else if (Alignment == HorizontalAlignment.Right)
				format.Alignment = StringAlignment.Far;
			// Text in the table style's colour, as .NET draws it; Mono hands the grid's ForeColor in
			// ForeBrush.
			SolidBrush textBrush = new SolidBrush(DataGridTableStyle.ForeColor);
			g.DrawString(val, DataGridTableStyle.DataGrid.Font, textBrush, Bounds, format);
			textBrush.Dispose();
			if (showline)
			{
				Pen pen = new Pen(linecolor);
				g.DrawLine(pen, Bounds.Left, Bounds.Bottom - 1, Bounds.Right, Bounds.Bottom - 1);
				pen.Dispose();
			}
		}
	}
}
