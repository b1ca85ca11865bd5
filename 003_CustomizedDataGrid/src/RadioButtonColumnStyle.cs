using System;
using System.Windows.Forms;
using System.Drawing;

namespace CustomizedDataGrid
{
	/// <summary>
	/// Grid column that draws one radio marker per row from the row's text value, and raises Click
	/// when the grid is hit in column 1.
	/// </summary>
	public class RadioButtonColumnStyle : DataGridColumnStyle 
	{
		#region Private Variables

		private Size m_controlSize;
        public delegate void RadioButtonColumnClickHandler(RadioButtonColumnEventArgs e);
		private string m_MappingName;
		private System.Windows.Forms.DataGrid m_grid;
		public int ColumnNumber ;

		#endregion

		#region Constructor

		public RadioButtonColumnStyle()
		{
            ControlSize = new Size(14, 14);
            // Width starts at the preferred 75 pixels until a caller sets it.
            Width = GetPreferredSize(null, null).Width;
        }

		#endregion

		#region Properties

		public string MappingName
		{
			get { return m_MappingName; }
			// Kept locally as well, so the getter returns what was last set through this property.
			set { base.MappingName = value; m_MappingName = value; }
		}

		public virtual Size ControlSize
		{
			get { return m_controlSize; }
			set { m_controlSize = value; }
		}

		public event RadioButtonColumnClickHandler Click;

		#endregion

		#region GDI+ Drawing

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
           return new Size(75, 16);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum)
		{
			g.FillRectangle(Brushes.White, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, bool AlignToRight)
		{
			g.FillRectangle(Brushes.White, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, Brush BackBrush, Brush ForeBrush, bool AlignToRight)
		{

			try
			{

                // The five-argument overload fills the cell white before the marker is drawn on
                // top; Mono's base overload does not go there.
                Paint(g, Bounds, Source, RowNum, AlignToRight);
				
				object obj = this.GetColumnValueAtRow(Source, RowNum);
				string val;
				// Null and DBNull fall back to NullText, so such rows draw unchecked unless
				// NullText is "Y".
				val = ((obj != null && obj != System.DBNull.Value) ? obj.ToString() : NullText);

				// Only the exact string "Y" checks the marker; "y" or any other text draws it
				// unchecked. The marker sits 35 pixels in from the cell's left edge, or less where
				// the cell is narrower, since Mono clips each cell.
				int left = Bounds.X + System.Math.Min(35, Bounds.Width - 20);
				if (val == "Y" )
                    ControlPaint.DrawRadioButton(g, left, Bounds.Y , 20, 16, ButtonState.Checked);
				else
                    ControlPaint.DrawRadioButton(g, left, Bounds.Y , 20,16, ButtonState.Normal);

                 
			}
			catch (System.Exception) { }
			
		}

		#endregion

		#region Event Handling
		protected override void SetDataGridInColumn(System.Windows.Forms.DataGrid value)
		{
			// The handler leaves the grid it was added to before, so handlers don't pile up.
			if (m_grid != null)
			m_grid.MouseDown -= new System.Windows.Forms.MouseEventHandler(DataGrid_MouseDown);
			base.SetDataGridInColumn(value);
			m_grid = value;
			// Add a MouseDown handler, once the style stands in a grid. 
			if (value != null)
			DataGridTableStyle.DataGrid.MouseDown += new System.Windows.Forms.MouseEventHandler(DataGrid_MouseDown);

		}

		// Test to see if the user clicked in column 1. 
		private void DataGrid_MouseDown(object sender, System.Windows.Forms.MouseEventArgs e)
		{
			System.Windows.Forms.DataGrid.HitTestInfo hti = DataGridTableStyle.DataGrid.HitTest(e.X, e.Y);
				// The row is passed on as hit-tested, so it can be -1 when the hit is outside the
				// data rows.
				if (hti.Column ==  1)
				{
					
					if (Click != null) Click(new RadioButtonColumnEventArgs(hti.Row , hti.Column));

				}
			}
			
		
		#endregion
	}
}
