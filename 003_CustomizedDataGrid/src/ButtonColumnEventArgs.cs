namespace CustomizedDataGrid
{
	public delegate void ButtonColumnEventHandler(ButtonColumnEventArgs e);

	/// <summary>
	/// Carries the row and column of a grid hit in the button column; the same pair as
	/// RadioButtonColumnEventArgs.
	/// </summary>
	public class ButtonColumnEventArgs : RadioButtonColumnEventArgs
	{
		public ButtonColumnEventArgs(int row, int col) : base(row, col)
		{
		}
	}
}
