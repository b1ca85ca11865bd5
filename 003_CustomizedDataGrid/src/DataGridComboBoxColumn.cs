using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing;

namespace CustomizedDataGrid
{
	/// <summary>
	/// Grid column whose comboBox is laid over the current cell to pick its value. Each cell shows
	/// the text of the comboBox item whose value it holds; a pick raises SelectionChanged with the
	/// picked value, and the owner writes it back.
	/// </summary>
	public class DataGridComboBoxColumn : FlatLabelColumnStyle
	{
		public delegate void ComboBoxSelectionChangedHandler(string SelectedValue);

		public ComboBox comboBox;

		public event ComboBoxSelectionChangedHandler SelectionChanged;

		public DataGridComboBoxColumn()
		{
			comboBox = new ComboBox();
			comboBox.DropDownStyle = ComboBoxStyle.DropDownList;
			comboBox.Visible = false;
			comboBox.SelectionChangeCommitted += new System.EventHandler(ComboBox_SelectionChangeCommitted);
		}

		private void ComboBox_SelectionChangeCommitted(object sender, System.EventArgs e)
		{
			if (SelectionChanged != null && comboBox.SelectedValue != null)
				SelectionChanged(comboBox.SelectedValue.ToString());
			// The owner has written the value back; Mono's grid does not repaint for it.
			DataGridTableStyle.DataGrid.Invalidate();
		}

		protected override void Abort(int RowNum)
		{
			comboBox.Visible = false;
		}

		protected override bool Commit(CurrencyManager DataSource, int RowNum)
		{
			comboBox.Visible = false;
			return true;
		}

		protected override void ConcedeFocus()
		{
			comboBox.Visible = false;
		}

		protected override void Edit(CurrencyManager Source, int Rownum, Rectangle Bounds, bool ReadOnly, string InstantText, bool CellIsVisible)
		{
			// Mono hands the grid the click that picks from the open list, and the grid edits again.
			if (comboBox.DroppedDown)
				return;
			comboBox.SelectedValue = base.GetColumnValueAtRow(Source, Rownum);
			if (ReadOnly || !CellIsVisible || comboBox.Parent == null)
				return;
			Rectangle screen = DataGridTableStyle.DataGrid.RectangleToScreen(Bounds);
			comboBox.Bounds = comboBox.Parent.RectangleToClient(screen);
			comboBox.Visible = true;
			comboBox.BringToFront();
		}

		protected override int GetMinimumHeight()
		{
			return comboBox.PreferredHeight;
		}

		protected override int GetPreferredHeight(Graphics g, object Value)
		{
			return comboBox.PreferredHeight;
		}

		protected override Size GetPreferredSize(Graphics g, object Value)
		{
			return new Size(50, comboBox.PreferredHeight);
		}

		/// <summary>
		/// The text of the item whose ValueMember equals the cell's value, or the value itself; the
		/// flat label paints it.
		/// </summary>
		protected override object GetColumnValueAtRow(CurrencyManager Source, int RowNum)
		{
			object value = base.GetColumnValueAtRow(Source, RowNum);
			foreach (object item in comboBox.Items)
			{
				PropertyDescriptor property = TypeDescriptor.GetProperties(item).Find(comboBox.ValueMember, true);
				if (property != null && object.Equals(property.GetValue(item), value))
					return comboBox.GetItemText(item);
			}
			return value;
		}
	}
}
