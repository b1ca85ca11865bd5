Imports System.Drawing
Imports System.Reflection
Imports Xunit

' WinForms and the fonts under it are not for two threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test builds its own frmTest, drives its grid by calling protected DataGrid and ComboBox
''' handlers through reflection, and closes the form in Finally so no window is left for the next
''' test. The assembly attribute above makes the tests run one at a time.
''' </summary>
Public Class FrmTestTests

    ''' <summary>
    ''' Opens frmTest as Sub Main does and hands back its grid.
    ''' </summary>
    Friend Shared Function OpenGrid(ByVal form As Update.frmTest) As DataGrid
        form.Show()
        ' DoEvents lets the shown form finish loading and binding before the grid is looked up.
        ' Find searches nested controls and the first match is taken, so a missing dgAttachments
        ' control throws IndexOutOfRangeException here.
        Application.DoEvents()
        Return CType(form.Controls.Find("dgAttachments", True)(0), DataGrid)
    End Function

    <Fact>
    Public Sub SortOrderPickIsWrittenBackThroughTheFormsHandler()
        Dim form As New Update.frmTest()
        Try
            Dim grid As DataGrid = OpenGrid(form)
            Dim table As DataTable = CType(grid.DataSource, DataTable)
            ' The form is expected to bind three rows and six column styles. Column index 5 is the
            ' combo box column used below.
            Assert.Equal(3, table.Rows.Count)
            Assert.Equal(6, grid.TableStyles(0).GridColumnStyles.Count)

            ' Making row 1, column 5 current shows the combo box editor over that cell, loaded
            ' with the row's SortOrder value 2, which is displayed as "2a".
            grid.CurrentCell = New DataGridCell(1, 5)
            Application.DoEvents()
            Dim column = CType(grid.TableStyles(0).GridColumnStyles(5), CustomizedDataGrid.DataGridComboBoxColumn)
            Assert.True(column.comboBox.Visible)
            Assert.Equal(2, CInt(column.comboBox.SelectedValue))
            Assert.Equal("2a", column.comboBox.Text)

            ' Setting SelectedIndex from code does not raise SelectionChangeCommitted in WinForms,
            ' so the next line raises it by hand.
            column.comboBox.SelectedIndex = 2
            ' The user's pick, as the combo box commits it.
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(column.comboBox, New Object() {EventArgs.Empty})
            ' After a pick made on row 1, the test expects both row 1 and row 2 to hold SortOrder
            ' 3.
            Assert.Equal(3, CInt(table.Rows(1)("SortOrder")))
            Assert.Equal(3, CInt(table.Rows(2)("SortOrder")))
        Finally
            form.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Clicks the centre of a cell by passing one MouseEventArgs to OnMouseDown, OnMouseUp and
    ''' OnClick in that order. GetMethod needs the exact parameter type, so OnClick is looked up by
    ''' EventArgs and the other two by MouseEventArgs. For a cell at (40, 20) that is 100 by 18, the
    ''' click lands at (90, 29).
    ''' </summary>
    Private Shared Sub Click(ByVal grid As DataGrid, ByVal row As Integer, ByVal column As Integer)
        Dim cell As Rectangle = grid.GetCellBounds(row, column)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, cell.X + cell.Width \ 2, cell.Y + cell.Height \ 2, 0)
        For Each handler As String In {"OnMouseDown", "OnMouseUp", "OnClick"}
            GetType(DataGrid).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {If(handler = "OnClick", GetType(EventArgs), GetType(MouseEventArgs))}, Nothing).Invoke(grid, New Object() {e})
        Next
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub OneClickMakesOneReportRowAndPdfGoesWithIt()
        Dim form As New Update.frmTest()
        Try
            Dim grid As DataGrid = OpenGrid(form)
            Dim table As DataTable = CType(grid.DataSource, DataTable)
            ' Ticking Report on row 0 also sets Include. Ticking it on row 2 then leaves "Y" on
            ' row 2 only.
            Click(grid, 0, 1)
            Assert.Equal("Y", table.Rows(0)("Report"))
            Assert.True(CBool(table.Rows(0)("Include")))
            Click(grid, 2, 1)
            Assert.Equal({"N", "N", "Y"}, table.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Report"))))

            ' On Mono the first click on a check box cell makes it current, the second ticks it,
            ' and leaving the cell commits it.
            Click(grid, 1, 4)
            Click(grid, 1, 4)
            Click(grid, 2, 4)
            Click(grid, 2, 4)
            ' Moving the current cell away commits the last check box edit, so PDF is read only
            ' after this line.
            grid.CurrentCell = New DataGridCell(0, 0)
            Assert.Equal({False, False, True}, table.Rows.Cast(Of DataRow).Select(Function(r) CBool(r("PDF"))))
        Finally
            form.Close()
        End Try
    End Sub
End Class
