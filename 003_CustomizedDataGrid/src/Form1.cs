/*
 * Window that, on each click of its button, fetches category rows through the SQL adapter and
 * shows them in a DataGrid built from three custom column styles: a delete button, a radio marker
 * and flat text labels. The SELECT supplies constant DeleteButton and RadioButton columns
 * alongside CategoryName and Description, and FillDataGrid picks each column's style by those
 * names. Clicking a delete button removes the row from the view. Clicking a radio cell moves the
 * single 'Y' to that row and copies its name and description into the two text boxes. Both
 * handlers work through dataViewCategories, which FillDataGrid points at the freshly filled table.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Data;
using CustomizedDataGrid.TypedDataSet;
using System.Data.SqlClient;

namespace CustomizedDataGrid
{
	public class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.DataGrid dataGrid1;
		private System.Windows.Forms.Panel panel1;
		private System.Windows.Forms.Button button1;
		private CustomizedDataGrid.TypedDataSet.DatasetCategories datasetCategories1;
		private System.Data.DataView dataViewCategories;
		private System.Windows.Forms.TextBox CatName;
		private System.Windows.Forms.TextBox Description;
		private System.Data.SqlClient.SqlCommand sqlSelectCommand1;
		private System.Data.SqlClient.SqlCommand sqlInsertCommand1;
		private System.Data.SqlClient.SqlCommand sqlUpdateCommand1;
		private System.Data.SqlClient.SqlCommand sqlDeleteCommand1;
		private System.Data.SqlClient.SqlDataAdapter sqlDataAdapter1;
		private System.Data.SqlClient.SqlConnection sqlConnection1;

		/// <summary>
		/// Startup folder with the \bin\Debug part removed and a backslash appended; the delete
		/// icon is read from its Images subfolder.
		/// </summary>
		string path = Application.StartupPath.Replace("\\bin\\Debug", "")+ "\\";
		private System.ComponentModel.Container components = null;

		public Form1()
		{
			InitializeComponent();

		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Order matters here: data first, then a new table style whose column styles follow the
		/// table's column order, then the old styles' handlers are removed, and the new style is
		/// added before the data source is set.
		/// </summary>
		private void FillDataGrid()
		{
				DataSet TmpDataSet = new System.Data.DataSet();
				// Fill opens and closes the connection itself and names its result table "Table",
				// the name the merge, the style mapping and the view all use.
				sqlDataAdapter1.Fill(TmpDataSet);
				// A later fill replaces the rows of the one before rather than adding them again.
				if (datasetCategories1.Tables.Contains("Table")) datasetCategories1.Tables["Table"].Clear();
				datasetCategories1.Merge(TmpDataSet);
				RadioButtonColumnStyle radioButtonColumnStyleObject = null;
				FlatLabelColumnStyle flatLabelColumnStyleObject = null;
				ButtonColumnStyle buttonColumnStyleObject = null;

				try
				{
					DataGridTableStyle tableStyle = new DataGridTableStyle();
					// Must match the bound table's name, or the grid ignores this style and shows
					// default columns.
					tableStyle.MappingName = "Table";
                    tableStyle.BackColor = Color.FromArgb(220, 229, 234);
					tableStyle.HeaderForeColor =Color.Navy;

					tableStyle.AllowSorting = false;
					tableStyle.HeaderFont = new Font("Microsoft Sans Serif", 8.25f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
                    tableStyle.HeaderBackColor = Color.FromArgb(220, 229, 234);
					tableStyle.HeaderForeColor =Color.Red;
					tableStyle.GridLineStyle =DataGridLineStyle.None;
					if (datasetCategories1.Tables.Count > 0)
					{
						tableStyle.GridColumnStyles.Clear();
						tableStyle.RowHeadersVisible = false;
						// Only the four named columns get a style; because the style has column
						// styles, any other column is left out of the grid.
						for ( int i = 0; i < datasetCategories1.Tables["Table"].Columns.Count; i++ )
						{
							if (datasetCategories1.Tables["Table"].Columns[i].ColumnName == "DeleteButton")
							{
								Bitmap button = new Bitmap(System.IO.File.OpenRead(path+"\\Images\\deleteIcon.GIF"));
								Bitmap buttonPressed = new Bitmap(System.IO.File.OpenRead(path+"\\Images\\deleteIcon.GIF"));

								// The loop index becomes the button's column number, which its hit
								// tests compare with; DeleteButton comes first in the SELECT, so
								// it is 0.
								buttonColumnStyleObject = new ButtonColumnStyle(i, button, buttonPressed);
								buttonColumnStyleObject.HeaderText = "";
								buttonColumnStyleObject.MappingName = "DeleteButton";
								// Removing before adding keeps a single subscription to this
								// form's handler.
								buttonColumnStyleObject.CellButtonClicked -= new ButtonColumnEventHandler(ButtonColumnStyleObject_Click);
								buttonColumnStyleObject.CellButtonClicked += new ButtonColumnEventHandler(ButtonColumnStyleObject_Click);
								// The style receives the grid's raw mouse events; the loop below
								// removes them again on the next fill.
								dataGrid1.MouseDown +=new MouseEventHandler(buttonColumnStyleObject.HandleMouseDown);
								dataGrid1.MouseUp +=new MouseEventHandler(buttonColumnStyleObject.HandleMouseUp);
								dataGrid1.MouseMove +=new MouseEventHandler(buttonColumnStyleObject.HandleMouseMove);
								tableStyle.GridColumnStyles.Add(buttonColumnStyleObject);

							}
							else if (datasetCategories1.Tables["Table"].Columns[i].ColumnName == "RadioButton")
							{

								radioButtonColumnStyleObject = new RadioButtonColumnStyle();
								radioButtonColumnStyleObject.HeaderText = "hi";
								radioButtonColumnStyleObject.MappingName = "RadioButton";
								radioButtonColumnStyleObject.Alignment = HorizontalAlignment.Center;
								radioButtonColumnStyleObject.ReadOnly = false;
								radioButtonColumnStyleObject.Width = 30;
								radioButtonColumnStyleObject.ColumnNumber = 1;
								radioButtonColumnStyleObject.Click += new RadioButtonColumnStyle.RadioButtonColumnClickHandler(RadioColumnStyle_Click);
                                tableStyle.GridColumnStyles.Add(radioButtonColumnStyleObject);
						
							}
							else if (datasetCategories1.Tables["Table"].Columns[i].ColumnName == "CategoryName" || datasetCategories1.Tables["Table"].Columns[i].ColumnName == "Description")
							{
								flatLabelColumnStyleObject = new FlatLabelColumnStyle();
								switch(datasetCategories1.Tables["Table"].Columns[i].ColumnName)
								{
									case "CategoryName":
										flatLabelColumnStyleObject.HeaderText = "CategoryName";
										flatLabelColumnStyleObject.Width = 100;
										break;
									case "Description":
										flatLabelColumnStyleObject.HeaderText = "Description";
										flatLabelColumnStyleObject.Width = 220;
										break;
								}
								flatLabelColumnStyleObject.MappingName = datasetCategories1.Tables["Table"].Columns[i].ColumnName;
								flatLabelColumnStyleObject.linecolor = Color.Brown;
								flatLabelColumnStyleObject.showline = true;
								tableStyle.GridColumnStyles.Add(flatLabelColumnStyleObject);

							}
						}
					}
					// Replaces the view set up in InitializeComponent; the click handlers and
					// their BindingContext lookups use this view.
					dataViewCategories = datasetCategories1.Tables["Table"].DefaultView;
					// The styles of an earlier fill leave the grid's mouse events and this form's
					// handlers, so they no longer act on the new rows.
					foreach (DataGridTableStyle oldStyle in dataGrid1.TableStyles)
						foreach (DataGridColumnStyle oldColumn in oldStyle.GridColumnStyles)
						{
							if (oldColumn is ButtonColumnStyle)
							{
								dataGrid1.MouseDown -= new MouseEventHandler(((ButtonColumnStyle)oldColumn).HandleMouseDown);
								dataGrid1.MouseUp -= new MouseEventHandler(((ButtonColumnStyle)oldColumn).HandleMouseUp);
								dataGrid1.MouseMove -= new MouseEventHandler(((ButtonColumnStyle)oldColumn).HandleMouseMove);
							}
							else if (oldColumn is RadioButtonColumnStyle)
								((RadioButtonColumnStyle)oldColumn).Click -= new RadioButtonColumnStyle.RadioButtonColumnClickHandler(RadioColumnStyle_Click);
						}
					dataGrid1.TableStyles.Clear();

					// Rows are 25 pixels high, although the custom columns report 16 as their
					// preferred height. Mono sizes the rows when the source is set, so the style
					// goes in first.
					tableStyle.PreferredRowHeight=25;
					dataGrid1.TableStyles.Add(tableStyle);
					dataGrid1.DataSource =dataViewCategories;
						
				}
				catch(Exception ee)
				{
					MessageBox.Show(ee.ToString());
				}	
		}

		/// <summary>
		/// Keeps one 'Y' in the RadioButton column: a filter finds the row now holding 'Y' and sets
		/// it to 'N', then the filter is cleared and the clicked row is set to 'Y'. If row 2 holds
		/// 'Y' and row 5 is clicked, row 2 becomes 'N' and row 5 'Y'.
		/// </summary>
		void RadioColumnStyle_Click(RadioButtonColumnEventArgs e)
		{
			dataViewCategories.AllowEdit =true;
			try
			{
				dataViewCategories.RowFilter="RadioButton='Y'" ;
				// On the first click no row holds 'Y' yet, so nothing is cleared.
				if(dataViewCategories.Count == 1)
				{
					this.BindingContext[dataViewCategories].Position =0;
					DataRowView rowData = (DataRowView) this.BindingContext[dataViewCategories].Current;
					rowData["RadioButton"] = "N" ;
					this.BindingContext[dataViewCategories].EndCurrentEdit();
				}
								
				// Cleared before positioning, so e.RowIndex counts over all rows again; with
				// sorting turned off in the style, the grid row and the view position agree.
				dataViewCategories.RowFilter="" ;
				//set this rows radio button status ' Y'
				this.BindingContext[dataViewCategories].Position =e.RowIndex;
				DataRowView currentRow = (DataRowView) this.BindingContext[dataViewCategories].Current;
				currentRow["RadioButton"] = "Y" ;
				// EndCurrentEdit pushes the change into the table row.
				this.BindingContext[dataViewCategories].EndCurrentEdit();
			
				CatName.Text=currentRow["CategoryName"].ToString();;
				Description.Text=currentRow["Description"].ToString();;
				// Mono's grid does not repaint for a changed value.
				dataGrid1.Refresh();
			}
			catch(Exception ee)
			{
				MessageBox.Show(ee.Message);
			}
		}
		void ButtonColumnStyleObject_Click(ButtonColumnEventArgs e)
		{
				try
				{
					dataViewCategories.AllowEdit =true;
					// Marks the row deleted in the table and drops it from the view; nothing here
					// calls the adapter's Update, so the database keeps the row.
					dataViewCategories.Delete(e.RowIndex);
					this.BindingContext[dataViewCategories].EndCurrentEdit();

				}
				catch(Exception ee)
				{
					MessageBox.Show(ee.Message);
				}
		}
		#region Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.dataGrid1 = new System.Windows.Forms.DataGrid();
			this.panel1 = new System.Windows.Forms.Panel();
			this.button1 = new System.Windows.Forms.Button();
			this.CatName = new System.Windows.Forms.TextBox();
			this.Description = new System.Windows.Forms.TextBox();
			this.datasetCategories1 = new CustomizedDataGrid.TypedDataSet.DatasetCategories();
			this.dataViewCategories = new System.Data.DataView();
			this.sqlSelectCommand1 = new System.Data.SqlClient.SqlCommand();
			this.sqlInsertCommand1 = new System.Data.SqlClient.SqlCommand();
			this.sqlUpdateCommand1 = new System.Data.SqlClient.SqlCommand();
			this.sqlDeleteCommand1 = new System.Data.SqlClient.SqlCommand();
			this.sqlDataAdapter1 = new System.Data.SqlClient.SqlDataAdapter();
			this.sqlConnection1 = new System.Data.SqlClient.SqlConnection();
			((System.ComponentModel.ISupportInitialize)(this.dataGrid1)).BeginInit();
			this.panel1.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.datasetCategories1)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.dataViewCategories)).BeginInit();
			this.SuspendLayout();
			// 
			// dataGrid1
			// 
			this.dataGrid1.BackColor = System.Drawing.Color.White;
			this.dataGrid1.BackgroundColor = System.Drawing.Color.White;
			this.dataGrid1.BorderStyle = System.Windows.Forms.BorderStyle.None;
			this.dataGrid1.CaptionBackColor = System.Drawing.Color.White;
			this.dataGrid1.CaptionForeColor = System.Drawing.Color.White;
			this.dataGrid1.CaptionVisible = false;
			this.dataGrid1.DataMember = "";
			this.dataGrid1.DataSource = this.dataViewCategories;
			this.dataGrid1.ForeColor = System.Drawing.Color.White;
			this.dataGrid1.GridLineColor = System.Drawing.Color.White;
			this.dataGrid1.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None;
			this.dataGrid1.HeaderBackColor = System.Drawing.Color.White;
			this.dataGrid1.HeaderForeColor = System.Drawing.Color.White;
			this.dataGrid1.LinkColor = System.Drawing.Color.White;
			this.dataGrid1.Location = new System.Drawing.Point(8, 8);
			this.dataGrid1.Name = "dataGrid1";
			this.dataGrid1.ParentRowsBackColor = System.Drawing.Color.White;
			this.dataGrid1.ParentRowsForeColor = System.Drawing.Color.White;
			this.dataGrid1.ParentRowsVisible = false;
			this.dataGrid1.RowHeadersVisible = false;
			this.dataGrid1.SelectionBackColor = System.Drawing.Color.White;
			this.dataGrid1.SelectionForeColor = System.Drawing.Color.White;
			this.dataGrid1.Size = new System.Drawing.Size(488, 416);
			this.dataGrid1.TabIndex = 0;
			// 
			// panel1
			// 
			this.panel1.Controls.Add(this.dataGrid1);
			this.panel1.Location = new System.Drawing.Point(0, 8);
			this.panel1.Name = "panel1";
			this.panel1.Size = new System.Drawing.Size(504, 432);
			this.panel1.TabIndex = 1;
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(544, 432);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(75, 23);
			this.button1.TabIndex = 2;
			this.button1.Text = "button1";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// CatName
			// 
			this.CatName.Location = new System.Drawing.Point(512, 112);
			this.CatName.Name = "CatName";
			this.CatName.Size = new System.Drawing.Size(100, 20);
			this.CatName.TabIndex = 3;
			// 
			// Description
			// 
			this.Description.Location = new System.Drawing.Point(632, 112);
			this.Description.Multiline = true;
			this.Description.Name = "Description";
			this.Description.Size = new System.Drawing.Size(184, 96);
			this.Description.TabIndex = 4;
			// 
			// datasetCategories1
			// 
			this.datasetCategories1.DataSetName = "DatasetCategories";
			this.datasetCategories1.Locale = new System.Globalization.CultureInfo("en-US");
			this.datasetCategories1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
			// 
			// dataViewCategories
			// 
			this.dataViewCategories.AllowNew = false;
			this.dataViewCategories.Table = this.datasetCategories1.Categories;
			// 
			// sqlSelectCommand1
			// 
			this.sqlSelectCommand1.CommandText = "SELECT '' AS DeleteButton, 'N' AS RadioButton, CategoryName, Description FROM Categories";
			this.sqlSelectCommand1.Connection = this.sqlConnection1;
			// 
			// sqlConnection1
			// 
			this.sqlConnection1.ConnectionString = "data source=localhost;initial catalog=Northwind;user id=sa;persist security info=False;packet size=4096";
			// 
			// sqlDataAdapter1
			// 
			this.sqlDataAdapter1.DeleteCommand = this.sqlDeleteCommand1;
			this.sqlDataAdapter1.InsertCommand = this.sqlInsertCommand1;
			this.sqlDataAdapter1.SelectCommand = this.sqlSelectCommand1;
			this.sqlDataAdapter1.UpdateCommand = this.sqlUpdateCommand1;
			// 
			// Form1
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(824, 485);
			this.Controls.Add(this.Description);
			this.Controls.Add(this.CatName);
			this.Controls.Add(this.button1);
			this.Controls.Add(this.panel1);
			this.Name = "Form1";
			this.Text = "Form1";
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			((System.ComponentModel.ISupportInitialize)(this.dataGrid1)).EndInit();
			this.panel1.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.datasetCategories1)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.dataViewCategories)).EndInit();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		/// <summary>
		/// Windows Forms needs a single-threaded apartment on the UI thread.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new Form1());
		}

		private void button1_Click(object sender, System.EventArgs e)
		{
			FillDataGrid();
		}
	}
}
