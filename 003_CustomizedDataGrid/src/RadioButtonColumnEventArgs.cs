/*
 * Carries the grid row and column of a radio-column click to the subscribers of
 * RadioButtonColumnStyle's Click event.
 */
using System;
using System.Windows.Forms;

namespace CustomizedDataGrid
{
	public class RadioButtonColumnEventArgs : EventArgs
	{
		private int _row;
		private int _col;

		public RadioButtonColumnEventArgs(int row, int col)
		{
			_row = row;
			_col = col;
		}

		public int RowIndex
		{
			get {return _row;}
		}
	
		public int ColIndex
		{
			get {return _col;}
		}

	}
}
