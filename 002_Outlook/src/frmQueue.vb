Imports System.IO

Public Class frmQueue

    Private Sub frmQueue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The list is rebuilt each time the form loads.
        FillQueue()
    End Sub

    Private Sub frmQueue_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the flag that frmLogin checks before opening a form.
        Helper.IsQueueFormOpen = False
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lists the emails saved for upload that have not gone yet, from every store folder.
    ''' </summary>
    Private Sub FillQueue()
        ' The list is cleared first because FillQueue runs again after each upload or delete.
        lvQueue.Items.Clear()
        For Each store As String In Directory.GetDirectories(Helper.GetPath())
            ' Only folders whose names start with "store" are scanned. Inside them, only folders
            ' holding Upload.xml are listed, so a save that stopped before writing Upload.xml does
            ' not appear.
            If Path.GetFileName(store).StartsWith("store") Then
                For Each folder As String In Directory.GetDirectories(store)
                    If File.Exists(folder & "\Upload.xml") Then
                        Dim row As DataRow = frmAddIn.ReadQueued(folder)
                        Dim item As New ListViewItem(New String() {CStr(row("Subject")), CStr(row("FileClaim")), CStr(row("Number")), CDate(row("ReportDate")).ToString()})
                        ' Tag keeps the queue folder path, which both upload and delete act on.
                        item.Tag = folder
                        lvQueue.Items.Add(item)
                    End If
                Next
            End If
        Next
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim sent As Integer = 0
        Dim failed As Integer = 0
        For Each item As ListViewItem In lvQueue.SelectedItems
            If frmAddIn.SendQueued(CStr(item.Tag)) Then
                sent += 1
            Else
                failed += 1
            End If
        Next
        ' The list is rebuilt after the loop, since sent emails' folders are gone by then.
        FillQueue()
        MessageBox.Show(sent & " email(s) uploaded, " & failed & " still waiting in the queue.", "View Queue", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        For Each item As ListViewItem In lvQueue.SelectedItems
            ' The selected folders are deleted recursively without being sent.
            Directory.Delete(CStr(item.Tag), True)
        Next
        FillQueue()
    End Sub
End Class
