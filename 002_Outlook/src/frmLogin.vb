Imports System.IO

Public Class frmLogin

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The upload service checks the login; its answer is the ACID, and a whole number above 0
    ''' logs in. On success the form asked for by the button opens.
    ''' </summary>
    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Company ID and user name are trimmed, while the password is used exactly as typed, both
        ' here and when stored below.
        If txtCompanyID.Text.Trim() = "" Or txtUserName.Text.Trim() = "" Or txtPassword.Text = "" Then
            MessageBox.Show("Please enter Company ID, User Name and Password.", "Login", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim acid As Integer
        Dim service As Outlookservice.OutlookWebServices = NewService()
        ' The installed version is sent with the login and later compared in CheckForUpdate.
        Dim version As String = Connect.GetCurrentVersionValue()
        Try
            Dim answer As String = service.ValidateUserToGetACID_2003_64bit(txtCompanyID.Text.Trim(), txtUserName.Text.Trim(), txtPassword.Text, version, Helper.OutlookType.Outlook64Bit)
            ' An answer of "101" logs in with AcId 101. An answer of "0", "-1" or one that is not
            ' a number is refused.
            If Not Integer.TryParse(answer, acid) OrElse acid <= 0 Then
                MessageBox.Show("Invalid Company ID, User Name or Password.", "Login", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "")
            MessageBox.Show("The upload service can not be reached: " & ex.Message, "Login", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' Helper is updated only after a valid answer. SendQueued reads these values on every
        ' send.
        Helper.CompanyID = txtCompanyID.Text.Trim()
        Helper.Username = txtUserName.Text.Trim()
        Helper.Password = txtPassword.Text
        Helper.AcId = acid
        ' A failed update check is only logged, so it never blocks the login.
        Try
            CheckForUpdate(service, version)
        Catch ex As Exception
            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, "")
        End Try
        ' The login form closes first. The ViewQueue flag, set by whichever button started the
        ' login, picks the next form.
        Me.Close()

        If Helper.IsAddInFormOpen Or Helper.IsQueueFormOpen Then
            MessageBox.Show("Can not open the form as other form is already opened.", "Login", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ElseIf Helper.ViewQueue Then
            ' Resetting the flag makes the next login open the upload form unless View Queue asks
            ' again.
            Helper.ViewQueue = False
            Helper.IsQueueFormOpen = True
            Dim objFrm As New frmQueue
            objFrm.Show()
        Else
            Helper.IsAddInFormOpen = True
            Dim objFrm As New frmAddIn
            objFrm.Version = version & "/64 bit"
            objFrm.Show()
        End If
    End Sub

    ''' <summary>
    ''' The service client, through the proxy of ProxySetting.xml when it names one.
    ''' </summary>
    Friend Shared Function NewService() As Outlookservice.OutlookWebServices
        ' SetProxyObject runs for each new client, so an edited or deleted ProxySetting.xml
        ' applies to the next call.
        Dim service As New Outlookservice.OutlookWebServices()
        Helper.SetProxyObject()
        If Helper.proxyObject IsNot Nothing Then
            service.Proxy = Helper.proxyObject
        End If
        Return service
    End Function

    ''' <summary>
    ''' A newer version on the service is noted for the updater that OnDisconnection starts,
    ''' unless the updater was told not to show its message till a date still ahead.
    ''' </summary>
    Friend Shared Sub CheckForUpdate(ByVal service As Outlookservice.OutlookWebServices, ByVal installedVersion As String)
        ' The versions are compared as strings for equality, so any difference, not only a higher
        ' version, counts as an update.
        If service.GetLatestVersion() = installedVersion Then
            Exit Sub
        End If
        ' The first row's UpdateDate is turned into yyyy-MM-dd text, the form the updater is
        ' given.
        Dim updateDate As String = CDate(service.GetUpdateDetails().Rows(0)("UpdateDate")).ToString("yyyy-MM-dd")
        Dim choiceFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\FileTrac Upload Tool\OutlookAddinUpdater.xml"
        If File.Exists(choiceFile) Then
            Dim choice As New DataSet
            choice.ReadXml(choiceFile)
            ' The update is skipped only when the choice is "1" and the update date is still after
            ' today. If the date is tomorrow it is skipped; if the date is today it goes ahead.
            If choice.Tables(0).Rows(0)("check").ToString() = "1" AndAlso CDate(updateDate) > Date.Today Then
                Exit Sub
            End If
        End If
        ' If any service call above throws, none of these three values is set, so an update is
        ' never half noted.
        Connect.UpdateURL = service.GetDownloadURL(Helper.OutlookType.Outlook64Bit)
        Connect.UpdateDate = updateDate
        Connect.IsUpdate = True
    End Sub
End Class
