/*
 * Draws a bitmap button in every cell of one DataGrid column and raises CellButtonClicked when a
 * mouse release lands on a cell of that column. The grid's MouseDown, MouseUp and MouseMove events
 * must be routed to the three public handlers. Mouse down draws the pressed bitmap and records the
 * row in _pressedRow; mouse up clears it, redraws the normal bitmap and raises the event; mouse
 * move switches the cursor. Paint reads _pressedRow, so a repaint keeps the pressed look, and
 * Edit, Commit and Abort do nothing, so cells never open an editor.
 */
using System.Windows.Forms;
using System.Drawing;

namespace CustomizedDataGrid
{
    public class ButtonColumnStyle : DataGridColumnStyle
	{
		#region Private Variables

		private Size m_controlSize;
		private Bitmap _button;
		private Bitmap _buttonPressed;
		/// <summary>
		/// Compared with the hit-test column and the current cell's column, so it must equal the
		/// column's index as the grid numbers it.
		/// </summary>
		private int _columnNum;
		/// <summary>
		/// Row drawn with the pressed bitmap, or -1 for none; set on mouse down and reset on mouse
		/// up.
		/// </summary>
		private int _pressedRow;
		private string m_MappingName;
		
		#endregion

		#region Properties

		public string MappingName
		{
			get { return m_MappingName; }
			// Writes the base property as well, so the grid binds the same data column this getter
			// reports.
			set { base.MappingName = value; m_MappingName = value; }
		}

		public virtual Size ControlSize
		{
			get { return m_controlSize; }
			set { m_controlSize = value; }
		}

		public event ButtonColumnEventHandler CellButtonClicked;

		#endregion
		#region Constructor
		
		public ButtonColumnStyle(int colNum, Bitmap bmNormal, Bitmap bmPressed)
		{
			_columnNum = colNum;
			_pressedRow = -1;

			_button = bmNormal;
			_buttonPressed = bmPressed;
            // Width starts at 30, the width GetPreferredSize returns; it ignores both arguments,
            // so passing null works.
            Width = GetPreferredSize(null, null).Width;
        }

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
            return new Size(30, 16);
		}

		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum)
		{
			g.FillRectangle(Brushes.White, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);
		}
		
		protected override void Paint(Graphics g, Rectangle Bounds, CurrencyManager Source, int RowNum, bool AlignToRight)
		{
			g.FillRectangle(Brushes.White, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);
		}

		protected override void Paint(Graphics g, Rectangle bounds, CurrencyManager source, int rowNum, Brush backBrush, Brush foreBrush, bool alignToRight)
		{
		    System.Windows.Forms.DataGrid currentGrid = DataGridTableStyle.DataGrid;
			bool isSelected = currentGrid.IsSelected(rowNum) || ((currentGrid.CurrentRowIndex == rowNum) && (currentGrid.CurrentCell.ColumnNumber == _columnNum));

			Bitmap bm = (_pressedRow == rowNum ? _buttonPressed : _button);
			DrawButton(g, bm, bounds, rowNum);
		}

		/// <summary>
		/// Clears the cell to white, then centres the bitmap horizontally at the cell's top when it
		/// fits. Any dimension the cell cannot hold is squeezed to the cell, and a squeezed width
		/// starts at the left edge. A 16 by 16 bitmap in a 30 by 25 cell lands 15 - 8 = 7 pixels in
		/// at natural size; in a 30 by 12 cell it is drawn 12 high.
		/// </summary>
		private void DrawButton(Graphics g, Bitmap bm, Rectangle bounds, int row)
		{
			g.FillRectangle(Brushes.White, bounds.X, bounds.Y, bounds.Width, bounds.Height);
			if(bounds.Width >= bm.Width && bounds.Height >= bm.Height)
			{
			g.DrawImage(bm, bounds.Left+(bounds.Width / 2 - bm.Width / 2),bounds.Top);
			}
			else if(bounds.Width >= bm.Width &&bounds.Height < bm.Height)
		{
			g.DrawImage(bm, bounds.Left+(bounds.Width / 2 - bm.Width / 2),bounds.Top , bm.Width, bounds.Height);
			}
			else if(bounds.Width < bm.Width&& bounds.Height >= bm.Height)
			{
			g.DrawImage(bm, bounds.Left,bounds.Top , bounds.Width, bm.Height);
			}
			else
			{
						g.DrawImage(bm, bounds.Left,bounds.Top , bounds.Width, bounds.Height);
			}
		}
        
        #endregion
		
		#region Event Handling
		public void HandleMouseUp(object sender, MouseEventArgs e)
		{
            try
            {
                System.Windows.Forms.DataGrid currentGrid = DataGridTableStyle.DataGrid;
                DataGrid.HitTestInfo hti = currentGrid.HitTest(new Point(e.X, e.Y));
                // Row -1 means the column header or empty grid area, so only a data cell of this
                // column counts.
                bool buttonClicked = (hti.Column == _columnNum && hti.Row > -1);

                // Cleared on every release, even outside this column, and the pressed cell redrawn,
                // so a press dragged away does not stay drawn as pressed.
                if (_pressedRow > -1) currentGrid.Invalidate(currentGrid.GetCellBounds(_pressedRow, _columnNum));
                _pressedRow = -1;

                Rectangle rect = new Rectangle(0, 0, 0, 0);
                Graphics g;
                if (buttonClicked)
                {
                    rect = currentGrid.GetCellBounds(hti.Row, hti.Column);
                    // Draws straight onto the grid's window rather than waiting for a repaint, and
                    // disposes the Graphics once done.
                    g = Graphics.FromHwnd(currentGrid.Handle);
                    DrawButton(g, _button, rect, hti.Row);
                    g.Dispose();

                    // The event fires on any release over a cell of this column, whether or not
                    // the press began there.
                    if (CellButtonClicked != null) CellButtonClicked(new ButtonColumnEventArgs(hti.Row, hti.Column));
                }

            }
            catch { }

                    
		}

		public void HandleMouseDown(object sender, MouseEventArgs e)
		{
			try
			{
				System.Windows.Forms.DataGrid currentGrid = DataGridTableStyle.DataGrid;

				DataGrid.HitTestInfo hti = currentGrid.HitTest(new Point(e.X, e.Y));

				bool buttonClicked = (hti.Column == _columnNum && hti.Row > -1);

				Rectangle rect = new Rectangle(0, 0, 0, 0);
				if (buttonClicked)
				{
					rect = currentGrid.GetCellBounds(hti.Row, hti.Column);

					Graphics g = Graphics.FromHwnd(currentGrid.Handle);
					DrawButton(g, _buttonPressed, rect, hti.Row);
					g.Dispose();

					_pressedRow = hti.Row;
				}
			}
			catch {}
		}

		public void HandleMouseMove(object sender, MouseEventArgs e)
		{
			try
			{	
				System.Windows.Forms.DataGrid currentGrid = DataGridTableStyle.DataGrid;

				DataGrid.HitTestInfo hti = currentGrid.HitTest(new Point(e.X, e.Y));

				bool buttonClicked = (hti.Column == _columnNum && hti.Row > -1);

                if (buttonClicked)
                {
                    // The cursor is set on the grid's parent control, not on the grid itself.
                    currentGrid.Parent.Cursor= Cursors.Hand;
                }
                else
                {
                    currentGrid.Parent.Cursor = Cursors.Default;
                }
			}
			catch {}
		}
		
		#endregion
    }
}
