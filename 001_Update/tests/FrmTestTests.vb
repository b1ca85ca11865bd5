Imports System.Reflection
Imports Xunit

Public Class FrmTestTests

    ''' <summary>
    ''' Opens frmTest as Sub Main does and hands back its grid.
    ''' </summary>
    Friend Shared Function OpenGrid(ByVal form As Update.frmTest) As DataGrid
        form.Show()
        Application.DoEvents()
        Return CType(form.Controls.Find("dgAttachments", True)(0), DataGrid)
    End Function

    <Fact>
    Public Sub SortOrderPickIsWrittenBackThroughTheFormsHandler()
        Dim form As New Update.frmTest()
        Try
            Dim grid As DataGrid = OpenGrid(form)
            Dim table As DataTable = CType(grid.DataSource, DataTable)
            Assert.Equal(3, table.Rows.Count)
            Assert.Equal(6, grid.TableStyles(0).GridColumnStyles.Count)

            grid.CurrentCell = New DataGridCell(1, 5)
            Application.DoEvents()
            Dim column = CType(grid.TableStyles(0).GridColumnStyles(5), CustomizedDataGrid.DataGridComboBoxColumn)
            Assert.True(column.comboBox.Visible)
            Assert.Equal(2, CInt(column.comboBox.SelectedValue))

            column.comboBox.SelectedIndex = 2
            ' The user's pick, as the combo box commits it.
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(column.comboBox, New Object() {EventArgs.Empty})
            Assert.Equal(3, CInt(table.Rows(1)("SortOrder")))
            Assert.Equal(3, CInt(table.Rows(2)("SortOrder")))
        Finally
            form.Close()
        End Try
    End Sub
End Class
