' Builds a test form that shows a fixed three-row attachment list in a DataGrid and keeps its
' "Report" radio column exclusive, so at most one row is marked "Y". On load, a sample string is
' parsed into file-name/title pairs, and then FillAttachmentList builds the table, the column
' styles and the handlers for radio clicks and combo changes. The radio handler, the mouse-up
' check and findSelectedReportAttachment all read and write dtAttachmentList, which is the grid's
' data source. Grid row indexes are used directly as table row indexes, which holds because
' sorting is off and the append row is disabled.
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Data.SqlClient

Public Class frmTest

    ''' <summary>
    ''' The name "Table" matches the MappingName given to the table style at the end of
    ''' FillAttachmentList; if the two differ, the style no longer applies to the grid.
    ''' </summary>
    Dim dtAttachmentList As New DataTable("Table")
    ''' <summary>
    ''' Holds the row of the previous Report-column click. The next click compares against it to
    ''' decide whether clicking an already selected row clears it.
    ''' </summary>
    Dim PrevRowIndex As Integer = 0
    ''' <summary>
    ''' When True, the next radio click does nothing except reset this flag to False.
    ''' </summary>
    Dim flagClickCalled As Boolean = False
    Private Sub frmTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim str As String = ",Doc.doc,SamplePerson_Photo.jpgREPORTTITLES,Doc.docREPORTTITLEfileTitle1,untitled.bmpREPORTTITLEfileTitle2,SamplePerson_Photo.jpgREPORTTITLEfileTitle3,A-03.pdfREPORTTITLEfileTitle4"

        ' Only the text after "REPORTTITLES" is kept. It is a comma list in which each file name
        ' is followed by "REPORTTITLE" and its title.
        Dim newstr As String = str.Replace("REPORTTITLES", "*")
        ' After the replace, element 1 is ",Doc.docREPORTTITLEfileTitle1,…", so the first
        ' comma-split entry is empty and the check below skips it. Split("*")(1) throws if the
        ' marker is absent.
        Dim arrayStr As String() = newstr.Split("*")(1).Split(",")


        Dim index As Integer
        If Array.IndexOf(arrayStr, "ffgf") <> -1 Then
            index = 0
        End If
        Dim dictRepTitle As New Hashtable
        For count As Integer = 0 To arrayStr.Length - 1
            If arrayStr(count) <> "" Then
                Dim str1 As String
                str1 = arrayStr(count)
                str1 = str1.Replace("REPORTTITLE", "*")
                ' "Doc.docREPORTTITLEfileTitle1" becomes key "Doc.doc" with value "fileTitle1". An
                ' entry without "REPORTTITLE" throws at index (1), and Hashtable.Add throws on a
                ' repeated file name.
                dictRepTitle.Add(str1.Split("*")(0), str1.Split("*")(1))

            End If
        Next
        index = 0

        ' The count 3 matches the three rows created and gives sort IDs 1 to 3.
        FillAttachmentList(3)
    End Sub


    ''' <summary>
    ''' Adds columns to the form-level table on every call, so a second call would fail on duplicate
    ''' column names. The Catch swallows that and any other exception, leaving the grid set up only
    ''' as far as it got.
    ''' </summary>
    Private Sub FillAttachmentList(ByVal AttachmentCount As Integer)
        Try

            dtAttachmentList.Columns.Add("Include", GetType(Boolean))
            dtAttachmentList.Columns.Add("Report", GetType(String))
            dtAttachmentList.Columns.Add("AttachmentList", GetType(String))
            dtAttachmentList.Columns.Add("ReportTitle", GetType(String))
            dtAttachmentList.Columns.Add("PDF", GetType(Boolean))
            dtAttachmentList.Columns.Add("SortOrder", GetType(Integer))

            Dim drRow As DataRow = dtAttachmentList.NewRow()
            ' The integers 0 and 1 are converted to False and True by the DataRow because the
            ' column type is Boolean.
            drRow("Include") = 0
            drRow("Report") = "N"
            drRow("AttachmentList") = "aaa"
            drRow("ReportTitle") = ""
            drRow("PDF") = 0
            drRow("SortOrder") = 1

            dtAttachmentList.Rows.Add(drRow)

            drRow = dtAttachmentList.NewRow()
            drRow("Include") = 1
            drRow("Report") = "N"
            drRow("AttachmentList") = "bbb"
            drRow("ReportTitle") = ""
            drRow("PDF") = 0
            drRow("SortOrder") = 2

            dtAttachmentList.Rows.Add(drRow)

            drRow = dtAttachmentList.NewRow()
            drRow("Include") = 1
            drRow("Report") = "N"
            drRow("AttachmentList") = "ccc"
            drRow("ReportTitle") = ""
            drRow("PDF") = 0
            drRow("SortOrder") = 3

            dtAttachmentList.Rows.Add(drRow)

            Dim dtSortValues As New DataTable
            dtSortValues.TableName = "SortValues"
            dtSortValues.Columns.Add("ID", GetType(Integer))
            dtSortValues.Columns.Add("Values", GetType(String))

            Dim drRowSort As DataRow
            ' Produces IDs 1..AttachmentCount shown as "1a", "2a" and so on; with a count of 3
            ' these cover the SortOrder values 1 to 3 of the rows.
            For intRow As Integer = 1 To AttachmentCount

                drRowSort = dtSortValues.NewRow()
                drRowSort("ID") = intRow
                drRowSort("Values") = intRow.ToString() + "a"
                dtSortValues.Rows.Add(drRowSort)
            Next

            Dim ts1 = New DataGridTableStyle()
            ts1.BackColor = Color.White
            ts1.HeaderForeColor = Color.Navy
            ts1.AllowSorting = False
            ts1.HeaderFont = New Font("Microsoft Sans Serif", 8, FontStyle.Regular, GraphicsUnit.Point)
            ' This later assignment overrides the Navy set above, so headers are drawn in black.
            ts1.HeaderForeColor = Color.Black
            ts1.GridLineStyle = DataGridLineStyle.Solid
            ts1.RowHeadersVisible = False

            ' The order of adds fixes grid positions: Include 0, Report 1, AttachmentList 2,
            ' ReportTitle 3, PDF 4, SortOrder 5. The radio handler uses 1 and the mouse-up handler
            ' uses 4.
            Dim colBool As New DataGridBoolColumn()
            colBool.HeaderText = "Include"
            colBool.MappingName = "Include"
            colBool.Alignment = HorizontalAlignment.Center
            colBool.ReadOnly = False
            colBool.Width = 135
            colBool.AllowNull = False
            ts1.GridColumnStyles.Add(colBool)

            Dim colRadio As New CustomizedDataGrid.RadioButtonColumnStyle()
            colRadio.HeaderText = "Report"
            colRadio.MappingName = "Report"
            colRadio.Alignment = HorizontalAlignment.Center
            colRadio.ReadOnly = False
            colRadio.Width = 95

            AddHandler colRadio.Click, AddressOf RadioColumnStyle_Click

            ts1.GridColumnStyles.Add(colRadio)

            Dim col As New CustomizedDataGrid.FlatLabelColumnStyle
            col.HeaderText = "Attachment List"
            col.MappingName = "AttachmentList"
            col.Alignment = HorizontalAlignment.Left
            col.ReadOnly = True
            ' With more than five attachments the column is 398 wide instead of 415.
            If AttachmentCount > 5 Then
                col.Width = 398
            Else
                col.Width = 415
            End If
            ts1.GridColumnStyles.Add(col)

            Dim TextBoxColStyle As New DataGridTextBoxColumn()
            TextBoxColStyle.HeaderText = "Report Title"
            TextBoxColStyle.MappingName = "ReportTitle"
            TextBoxColStyle.Alignment = HorizontalAlignment.Left
            TextBoxColStyle.ReadOnly = False
            ts1.GridColumnStyles.Add(TextBoxColStyle)

            'PDF
            colBool = New DataGridBoolColumn()
            colBool.HeaderText = "PDF"
            colBool.MappingName = "PDF"
            colBool.Alignment = HorizontalAlignment.Center
            colBool.ReadOnly = False
            colBool.Width = 137
            colBool.AllowNull = False
            ts1.GridColumnStyles.Add(colBool)

            Dim myList As ArrayList = New ArrayList
            Dim myDataClass As MyDataClass

            myDataClass = New MyDataClass(1, "1")
            myList.Add(myDataClass)

            myDataClass = New MyDataClass(2, "2")
            myList.Add(myDataClass)

            myDataClass = New MyDataClass(3, "3")
            myList.Add(myDataClass)

            Dim col1 As New CustomizedDataGrid.DataGridComboBoxColumn

            col1.HeaderText = "Sort Order"
            col1.MappingName = "SortOrder"
            col1.Alignment = HorizontalAlignment.Center
            col1.ReadOnly = False
            col1.Width = 50
            col1.comboBox.Parent = Me

            ' The combo lists dtSortValues. Its ValueMember "ID" is the value passed on through
            ' SelectionChanged.
            col1.comboBox.DataSource = dtSortValues

            col1.comboBox.ValueMember = "ID"
            col1.comboBox.DisplayMember = "Values"
            AddHandler col1.SelectionChanged, AddressOf ComboBox_SelectionChanged


            ts1.GridColumnStyles.Add(col1)

            Dim dvAttachments As DataView = dtAttachmentList.DefaultView
            ' A grid bound to a DataTable shows its DefaultView, so turning off AllowNew here
            ' removes the append row.
            dvAttachments.AllowNew = False
            dgAttachments.DataSource = dtAttachmentList

            dgAttachments.TableStyles.Clear()
            dgAttachments.TableStyles.Add(ts1)
            ' Set after the style is added; it must equal the table name "Table".
            ts1.MappingName = "Table"

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Makes Report behave like a radio group. Every row is reset to "N", and then the clicked row
    ''' becomes "Y" with Include checked if it was "N". If it was "Y" and is also the previously
    ''' clicked row, it stays "N" and Include is cleared.
    ''' </summary>
    Private Sub RadioColumnStyle_Click(ByVal e As CustomizedDataGrid.RadioButtonColumnEventArgs)
        ' Mono raises one call for each click, and each call handles it; the flag stays False.
        ' PrevRowIndex is stored even when the index is out of range.
        If flagClickCalled = False Then

            Dim PrevValue As String
            Dim dt As DataTable = dgAttachments.DataSource
            If e.RowIndex > -1 And e.RowIndex < dt.Rows.Count Then
                ' Mono commits the current cell's pending edit after this handler, over the values
                ' set here; moving to the clicked cell first commits it before.
                dgAttachments.CurrentCell = New DataGridCell(e.RowIndex, 1)
                ' Read before the reset loop, because the loop overwrites this row's value.
                PrevValue = dt.Rows(e.RowIndex).Item("Report").ToString()
                For Each dr As DataRow In dt.Rows
                    dr.Item("Report") = "N"
                Next
                If PrevValue = "N" Then
                    dt.Rows(e.RowIndex).Item("Report") = "Y"
                    dt.Rows(e.RowIndex).Item("Include") = 1
                Else
                    ' If the clicked row was "Y" but the previous click was on another row, it
                    ' ends as "N" like every other row, and Include is left as it was.
                    If e.RowIndex = PrevRowIndex Then
                        dt.Rows(e.RowIndex).Item("Report") = "N"
                        dt.Rows(e.RowIndex).Item("Include") = 0
                    End If
                End If
                ' The values were written straight to the table, so the grid is redrawn to show
                ' them.
                dgAttachments.Refresh()
            End If
            PrevRowIndex = e.RowIndex
        Else
            flagClickCalled = False
        End If
    End Sub
    ''' <summary>
    ''' The string is converted by the Integer SortOrder column and written to the grid's current
    ''' row.
    ''' </summary>
    Private Sub ComboBox_SelectionChanged(ByVal SelectedValue As String)

        dtAttachmentList.Rows(dgAttachments.CurrentRowIndex).Item("SortOrder") = SelectedValue

    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    End Sub
    Private Sub dgAttachments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgAttachments.Click


    End Sub
    Private Sub dgAttachments_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgAttachments.MouseUp
        ' Column 4 is PDF.
        If dgAttachments.CurrentCell.ColumnNumber = 4 Then
            If dgAttachments.CurrentCell.RowNumber <> findSelectedReportAttachment() Then
                ' Passing True aborts the pending PDF edit, so PDF is kept only on the row whose
                ' Report is "Y". When no row is selected (-1), the edit on every row is aborted.
                dgAttachments.EndEdit(dgAttachments.TableStyles.Item(0).GridColumnStyles.Item(4), dgAttachments.CurrentRowIndex, True)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns the table index of the first row whose Report is "Y", or -1 if there is none.
    ''' </summary>
    Private Function findSelectedReportAttachment() As Integer
        Dim dr As DataRow
        For Each dr In dtAttachmentList.Rows
            If dr("Report").ToString() = "Y" Then
                Return dtAttachmentList.Rows.IndexOf(dr)
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Holds an ID/value pair. FillAttachmentList puts three of them into myList.
    ''' </summary>
    Private Class MyDataClass
        Dim myID As Integer
        Dim myValue As String

        Public Sub New(ByVal ID As Integer, ByVal Value As String)
            Me.myID = ID
            Me.myValue = Value
        End Sub

        Public Property ID() As Integer
            Get
                Return myID
            End Get
            Set(ByVal Value As Integer)
                myID = Value
            End Set
        End Property

        Public Property Value() As String
            Get
                Return myValue
            End Get
            Set(ByVal Value As String)
                myValue = Value
            End Set
        End Property
    End Class

End Class
