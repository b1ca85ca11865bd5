Imports System.IO
Imports Microsoft.Office.Interop.Outlook

''' <summary>
''' frmLogin sets the shared Helper values (credentials, AcId, IsAddInFormOpen) before opening this
''' form. SendQueued reads them again at every send, including sends from frmQueue.
''' </summary>
Public Class frmAddIn

    ''' <summary>
    ''' frmLogin writes the installed version plus "/64 bit" here, for example "1.0/64 bit".
    ''' </summary>
    Public Property Version() As String
        Get
            Return lblVersion.Text
        End Get
        Set(ByVal value As String)
            lblVersion.Text = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmAddIn_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the flag that frmLogin checks before opening this form or frmQueue. Without it,
        ' later opens would be refused.
        Helper.IsAddInFormOpen = False
    End Sub

    ''' <summary>
    ''' Each selected email is saved to the queue, then sent; the ones that fail stay queued.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        If txtNumber.Text.Trim() = "" Then
            MessageBox.Show("Please enter the File or Claim number.", "Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim selection As Selection = CType(Helper.ApplicationObject, Microsoft.Office.Interop.Outlook.Application).ActiveExplorer().Selection
        If selection.Count = 0 Then
            MessageBox.Show("Please select the emails to upload.", "Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' FileClaim is 0 for File and 1 for Claim. IncludeAttachment must be set before
        ' SaveToQueue reads it.
        Helper.FileClaim = If(rdoFile.Checked, 0, 1)
        Helper.IncludeAttachment = chkIncludeAttachments.Checked
        Dim sent As Integer = 0
        Dim queued As Integer = 0
        ' Outlook collections start at 1. Selected items that are not MailItem are counted in
        ' neither total.
        For i As Integer = 1 To selection.Count
            Dim mail As MailItem = TryCast(selection(i), MailItem)
            If mail IsNot Nothing Then
                ' Every email is written to the queue first, and SendQueued deletes its folder
                ' only on success, so a failed send stays for frmQueue. Passing i keeps folder
                ' names apart when two saves fall in the same millisecond.
                If SendQueued(SaveToQueue(mail, If(rdoFile.Checked, "File", "Claim"), txtNumber.Text.Trim(), i)) Then
                    sent += 1
                Else
                    queued += 1
                End If
            End If
        Next
        MessageBox.Show(sent & " email(s) uploaded, " & queued & " waiting in the queue.", "Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The form stays open while anything is queued, so the upload can be tried again with the
        ' number still entered.
        If queued = 0 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the email, its attachments when asked, and Upload.xml with what sending it again
    ''' needs, in a new folder under the user's folder for the email's store.
    ''' </summary>
    Private Shared Function SaveToQueue(ByVal mail As MailItem, ByVal fileClaim As String, ByVal number As String, ByVal index As Integer) As String
        ' The folder path is the user path, then the store folder named from the mail's StoreID,
        ' then a millisecond timestamp followed by _i, for example ..._2 for the second selected
        ' item.
        Dim folder As String = Helper.GetPath() & "\" & Helper.GetStroreLocationNew(CType(mail.Parent, MAPIFolder).StoreID) & "\" & Now.ToString("yyyyMMddHHmmssfff") & "_" & index
        Directory.CreateDirectory(folder)
        mail.SaveAs(folder & "\Email.msg", OlSaveAsType.olMSG)
        Dim names As New List(Of String)
        If Helper.IncludeAttachment Then
            For j As Integer = 1 To mail.Attachments.Count
                mail.Attachments(j).SaveAsFile(folder & "\" & mail.Attachments(j).FileName)
                names.Add(mail.Attachments(j).FileName)
            Next
        End If
        Dim upload As New DataTable("Upload")
        For Each column As String In {"FileClaim", "Number", "Subject", "Attachments", "ReportDate"}
            upload.Columns.Add(column)
        Next
        ' Attachment names are joined with commas. ReportDate uses the sortable "s" format so that
        ' CDate can read it back in SendQueued and frmQueue.
        upload.Rows.Add(fileClaim, number, mail.Subject, String.Join(",", names), Now.ToString("s"))
        ' WriteSchema stores the column definitions with the data, so ReadQueued can use ReadXml
        ' on a bare DataTable.
        upload.WriteXml(folder & "\Upload.xml", XmlWriteMode.WriteSchema)
        Return folder
    End Function

    ''' <summary>
    ''' What SaveToQueue wrote in the queued folder's Upload.xml.
    ''' </summary>
    Friend Shared Function ReadQueued(ByVal folder As String) As DataRow
        Dim upload As New DataTable
        upload.ReadXml(folder & "\Upload.xml")
        ' Rows(0) is the single row that SaveToQueue wrote.
        Return upload.Rows(0)
    End Function

    ''' <summary>
    ''' Sends a queued folder with UploadAttachment; a sent email leaves the queue.
    ''' </summary>
    Friend Shared Function SendQueued(ByVal folder As String) As Boolean
        Try
            Dim row As DataRow = ReadQueued(folder)
            ' Credentials, upload option and AcId come from Helper at send time, not from the
            ' file. Only the five columns in Upload.xml are kept for each email.
            If frmLogin.NewService().UploadAttachment(Helper.CompanyID, Helper.Username, Helper.Password, folder, "", CStr(Helper.UploadOption), Helper.AcId, _
                    CStr(row("FileClaim")), CStr(row("Number")), CStr(row("Subject")), CStr(Helper.UploadEmailBody), "", "", CStr(row("Attachments")), CDate(row("ReportDate")), "") Then
                Directory.Delete(folder, True)
                Return True
            End If
        Catch ex As Exception
            ' A thrown error is logged, not shown, and the caller counts the email as still
            ' queued.
            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "")
        End Try
        Return False
    End Function
End Class
