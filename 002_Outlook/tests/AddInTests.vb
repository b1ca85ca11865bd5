Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Xml
Imports Xunit

' WinForms and the fonts under it are not for two threads at once, and the service has one port.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The upload service stand-in, over a copy of its data in a folder of its own.
''' </summary>
Public Class ServiceStandIn
    Implements IDisposable

    ''' <summary>
    ''' A random temp folder holds a private copy of service.xml, so tests can edit it without
    ''' changing the files under stubs.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly service As Process

    Public Sub New()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        End While
        Directory.CreateDirectory(Folder)
        File.Copy(Path.Combine(root, "stubs", "uploadservice", "service.xml"), Path.Combine(Folder, "service.xml"))
        ' Each path is wrapped in quotes so that a space inside it stays within one argument to
        ' mono.
        service = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UploadService.exe") & """ """ & Path.Combine(Folder, "service.xml") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Polls port 49249 up to 100 times, 100 ms apart (about 10 seconds), until a connection is
        ' accepted. If none is accepted, the constructor still returns.
        For i As Integer = 1 To 100
            Try
                Call New TcpClient("localhost", 49249).Close()
                Exit For
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Rewrites the LatestVersion attribute in the copy. The update tests expect the running
    ''' service to answer with the new value.
    ''' </summary>
    Public Sub SetLatestVersion(ByVal version As String)
        Dim data As New XmlDocument()
        data.Load(Path.Combine(Folder, "service.xml"))
        data.SelectSingleNode("/Service/Update/@LatestVersion").Value = version
        data.Save(Path.Combine(Folder, "service.xml"))
    End Sub

    ''' <summary>
    ''' The process is killed before its folder is deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        service.Kill()
        Directory.Delete(Folder, True)
    End Sub
End Class

''' <summary>
''' xUnit shares one ServiceStandIn across this class and builds a new AddInTests for each test. The
''' constructor resets the shared state before each test, and Dispose runs after it.
''' </summary>
Public Class AddInTests
    Implements IClassFixture(Of ServiceStandIn), IDisposable

    Private ReadOnly service As ServiceStandIn
    Private ReadOnly mailbox As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New(ByVal service As ServiceStandIn)
        Me.service = service
        ' 1.0 equals the installed version that GetCurrentVersionValue returns, so no update is
        ' noted unless a test raises it.
        service.SetLatestVersion("1.0")
        ' These Helper and Connect values are shared and outlive a test, so each one is reset
        ' here.
        Helper.Username = ""
        Helper.Password = ""
        Helper.ViewQueue = False
        Helper.IsAddInFormOpen = False
        Helper.IsQueueFormOpen = False
        Connect.IsUpdate = False
        ' Queued store folders and Store.xml are removed so that store numbering starts again at
        ' store1.
        For Each store As String In Directory.GetDirectories(Helper.GetPath(), "store*")
            Directory.Delete(store, True)
        Next
        File.Delete(Path.Combine(Helper.GetPath(), "Store.xml"))
        ' Builds two mails for the host: "1" with photo.jpg next to its subject.txt, and "2" with
        ' only a subject. The upload test expects exactly one sent email to carry photo.jpg.
        Directory.CreateDirectory(Path.Combine(mailbox, "1"))
        File.WriteAllText(Path.Combine(mailbox, "1", "subject.txt"), "Site visit")
        File.WriteAllText(Path.Combine(mailbox, "1", "photo.jpg"), "jpeg")
        Directory.CreateDirectory(Path.Combine(mailbox, "2"))
        File.WriteAllText(Path.Combine(mailbox, "2", "subject.txt"), "Invoice")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a copy first, because closing a form changes Application.OpenForms.
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            open.Close()
        Next
        Directory.Delete(mailbox, True)
    End Sub

    ''' <summary>
    ''' Runs the action, closing each message box it shows; hands back their texts.
    ''' </summary>
    Private Shared Function Messages(ByVal action As System.Action) As List(Of String)
        ' Message boxes are modal, so the UI timer keeps ticking inside them. Each tick records
        ' the text of every open box and closes it, letting the action return.
        Dim texts As New List(Of String)
        Dim closer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                        texts.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                                        open.Close()
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Stop()
        Return texts
    End Function

    Private Shared Function OpenForm(Of T As Form)() As T
        Application.DoEvents()
        ' DoEvents lets newly shown forms register first. LastOrDefault returns the newest form of
        ' that type, or Nothing when none is open, which the tests use to check that a form
        ' closed.
        Return Application.OpenForms.OfType(Of T).LastOrDefault()
    End Function

    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    Private Function NewHost() As OutlookHost.HostForm
        ' The host gets the test binary folder and the mailbox folder built in the constructor.
        Dim host As New OutlookHost.HostForm(AppDomain.CurrentDomain.BaseDirectory, mailbox)
        host.Show()
        Return host
    End Function

    Private Shared Sub Press(ByVal host As OutlookHost.HostForm, ByVal caption As String)
        ' Clicks the first bar button whose caption matches exactly. First throws
        ' InvalidOperationException when no button matches.
        host.Bar.Controls.Cast(Of Button).First(Function(b) b.Text = caption).PerformClick()
    End Sub

    ''' <summary>
    ''' Fills the login form with a fixed company ID, a fixed user name and the given password. It
    ''' returns the texts of the message boxes shown during the click.
    ''' </summary>
    Private Shared Function Login(ByVal password As String) As List(Of String)
        Dim form As frmLogin = OpenForm(Of frmLogin)()
        Find(Of TextBox)(form, "txtCompanyID").Text = "ACME"
        Find(Of TextBox)(form, "txtUserName").Text = "jdoe"
        Find(Of TextBox)(form, "txtPassword").Text = password
        Return Messages(Sub() Find(Of Button)(form, "btnLogin").PerformClick())
    End Function

    <Fact>
    Public Sub HostShowsUploadAndViewQueueThatFollowTheSelection()
        Using host As OutlookHost.HostForm = NewHost()
            Dim bar = host.Application.ActiveExplorer().CommandBars("Standard")
            Assert.Equal({"Upload", "View Queue"}, host.Bar.Controls.Cast(Of Button).Select(Function(b) b.Text))
            ' With only the first mail selected, the first bar item is expected to be disabled.
            ' Adding the second mail enables both items.
            host.Mails.SelectedIndex = 0
            Assert.False(bar.Controls.Items(0).Enabled)
            host.Mails.SetSelected(1, True)
            Assert.True(bar.Controls.Items(0).Enabled And bar.Controls.Items(1).Enabled)
            Dim custom As Array = New Object() {}
            ' Connecting a second Connect to the same host must not add buttons again, so the
            ' count stays at 2.
            Dim again As New Connect()
            again.OnConnection(host.Application, Extensibility.ext_ConnectMode.ext_cm_Startup, again, custom)
            again.OnStartupComplete(custom)
            Assert.Equal(2, bar.Controls.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub LoginRefusesEmptyFieldsAndWrongPasswordsThenOpensTheUploadForm()
        Using host As OutlookHost.HostForm = NewHost()
            ' View Queue opens the login form, and Cancel closes it without logging in.
            Press(host, "View Queue")
            Find(Of Button)(OpenForm(Of frmLogin)(), "btnCancel").PerformClick()
            Press(host, "Upload")
            ' Each refused login shows exactly one message. The right password shows none, closes
            ' the login form and opens frmAddIn.
            Assert.Equal({"Please enter Company ID, User Name and Password."}, Login(""))
            Assert.Equal({"Invalid Company ID, User Name or Password."}, Login("wrong"))
            Assert.NotNull(OpenForm(Of frmLogin)())
            Assert.Empty(Login("secret"))
            Assert.Null(OpenForm(Of frmLogin)())
            ' 101 is the AcId the service answers for this login.
            Assert.Equal(101, Helper.AcId)
            Assert.Equal("1.0/64 bit", OpenForm(Of frmAddIn)().Version)
            Assert.True(Helper.IsAddInFormOpen)
            ' With frmAddIn already open, View Queue is refused with a single message.
            Assert.Equal({"Can not open the form as other form is already opened."}, Messages(Sub() Press(host, "View Queue")))
        End Using
    End Sub

    ''' <summary>
    ''' The state that a login leaves, with this password.
    ''' </summary>
    Private Shared Sub LoggedIn(ByVal password As String)
        ' Sets the Helper values that a successful btnLogin_Click would leave, without calling the
        ' service. AcId 101 matches the service's answer.
        Helper.Username = "jdoe"
        Helper.Password = password
        Helper.CompanyID = "ACME"
        Helper.AcId = 101
    End Sub

    ''' <summary>
    ''' Claim is chosen, so the service stores sent emails under uploads/Claim/&lt;number&gt; in its
    ''' folder.
    ''' </summary>
    Private Function Upload(ByVal host As OutlookHost.HostForm, ByVal number As String) As List(Of String)
        Press(host, "Upload")
        Dim form As frmAddIn = OpenForm(Of frmAddIn)()
        Find(Of RadioButton)(form, "rdoClaim").Checked = True
        Find(Of TextBox)(form, "txtNumber").Text = number
        Return Messages(Sub() Find(Of Button)(form, "btnUpload").PerformClick())
    End Function

    <Fact>
    Public Sub UploadSendsTheSelectedEmailsWithAttachmentsToTheClaim()
        Using host As OutlookHost.HostForm = NewHost()
            ' The empty number is refused before the selection is read. The form stays open, so it
            ' is closed by hand.
            LoggedIn("secret")
            Assert.Equal({"Please enter the File or Claim number."}, Upload(host, ""))
            OpenForm(Of frmAddIn)().Close()
            host.Mails.SetSelected(0, True)
            host.Mails.SetSelected(1, True)
            ' Both emails are sent, store1 is left with no queued folders, and the form closes
            ' because nothing stayed queued.
            Assert.Equal({"2 email(s) uploaded, 0 waiting in the queue."}, Upload(host, "C-1"))
            Dim sent As String() = Directory.GetDirectories(Path.Combine(service.Folder, "uploads", "Claim", "C-1"))
            Assert.Equal(2, sent.Length)
            Assert.Single(sent.Where(Function(f) File.Exists(Path.Combine(f, "photo.jpg"))))
            Assert.Empty(Directory.GetDirectories(Path.Combine(Helper.GetPath(), "store1")))
            Assert.False(Helper.IsAddInFormOpen)
        End Using
    End Sub

    <Fact>
    Public Sub RefusedUploadWaitsInTheQueueAndIsSentOrDeletedFromIt()
        Using host As OutlookHost.HostForm = NewHost()
            ' With a wrong password the service refuses the send, so each email stays queued and
            ' the form stays open. The second upload reuses the form with number C-3.
            LoggedIn("not the password")
            host.Mails.SelectedIndex = 0
            host.Mails.ClearSelected()
            host.Mails.SetSelected(1, True)
            Assert.Equal({"0 email(s) uploaded, 1 waiting in the queue."}, Upload(host, "C-2"))
            Dim form As frmAddIn = OpenForm(Of frmAddIn)()
            Find(Of TextBox)(form, "txtNumber").Text = "C-3"
            Assert.Equal({"0 email(s) uploaded, 1 waiting in the queue."}, Messages(Sub() Find(Of Button)(form, "btnUpload").PerformClick()))
            form.Close()
            ' The right password is set before sending from the queue. SendQueued reads Helper at
            ' send time, so the queued emails go out with it.
            Helper.Password = "secret"
            Press(host, "View Queue")
            Dim queue As frmQueue = OpenForm(Of frmQueue)()
            Dim list As ListView = Find(Of ListView)(queue, "lvQueue")
            ' SubItems(2) is the Number column, following FillQueue's order: Subject, FileClaim,
            ' Number, ReportDate.
            Assert.Equal({"C-2", "C-3"}, list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(2).Text).OrderBy(Function(n) n))
            list.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(2).Text = "C-2").Selected = True
            Assert.Equal({"1 email(s) uploaded, 0 still waiting in the queue."}, Messages(Sub() Find(Of Button)(queue, "btnUpload").PerformClick()))
            Assert.True(Directory.Exists(Path.Combine(service.Folder, "uploads", "Claim", "C-2")))
            ' After the rebuild only C-3 is left, so Items(0) is that email. Deleting it removes
            ' it without sending it.
            list.Items(0).Selected = True
            Find(Of Button)(queue, "btnDelete").PerformClick()
            Assert.Empty(list.Items)
            Assert.False(Directory.Exists(Path.Combine(service.Folder, "uploads", "Claim", "C-3")))
        End Using
    End Sub

    <Fact>
    Public Sub NewerVersionAtLoginStartsTheUpdaterWhenTheHostShutsDown()
        ' 2.0 differs from the installed 1.0, so the login notes an update.
        service.SetLatestVersion("2.0")
        Dim log As String = Path.Combine(Update.Form1.GetPath(), "log", Format(Now.Date, "dd-MMM-yyyy") & ".txt")
        ' The log's line count is taken first, so only lines written during this test are searched
        ' below.
        Dim before As Integer = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        Using host As OutlookHost.HostForm = NewHost()
            Press(host, "Upload")
            Login("secret")
            Assert.True(Connect.IsUpdate)
            Assert.Equal("http://localhost:49249/download/OutlookSetup.zip", Connect.UpdateURL)
            Assert.Equal("2027-01-15", Connect.UpdateDate)
            ' Closing the host is expected to copy Update.exe and SharpZipLib into
            ' LocalApplicationData/OutlookAddIn and start the updater. Its log is written
            ' asynchronously, so the loop below polls for up to 10 seconds.
            host.Close()
        End Using
        Dim updaterFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "OutlookAddIn")
        Assert.True(File.Exists(Path.Combine(updaterFolder, "Update.exe")))
        Assert.True(File.Exists(Path.Combine(updaterFolder, "ICSharpCode.SharpZipLib.dll")))
        For i As Integer = 1 To 100
            If File.Exists(log) AndAlso File.ReadAllLines(log).Skip(before).Contains("URL = http://localhost:49249/download/OutlookSetup.zip") Then Exit For
            Thread.Sleep(100)
        Next
        ' Finds running Update.exe processes through /proc/<pid>/cmdline and kills them, so the
        ' update prompt does not outlive the test.
        For Each updater As Process In Process.GetProcesses().Where(Function(p) File.Exists("/proc/" & p.Id & "/cmdline") AndAlso File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains("Update.exe"))
            updater.Kill()
        Next
        Assert.Contains("UpdateDate = 2027-01-15", File.ReadAllLines(log).Skip(before))
    End Sub

    <Fact>
    Public Sub UpdateCheckSkipsTheSameVersionAndAnUpdatePutOffTillALaterDate()
        ' The same version notes nothing. An older version is still skipped while the choice file
        ' holds check 1 and the update date is ahead, and it is noted once that file is removed.
        frmLogin.CheckForUpdate(frmLogin.NewService(), "1.0")
        Assert.False(Connect.IsUpdate)
        Dim choice As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "/FileTrac Upload Tool/OutlookAddinUpdater.xml"
        Directory.CreateDirectory(Path.GetDirectoryName(choice))
        File.WriteAllText(choice, "<UpdaterVersion><Version><ver /><check>1</check></Version></UpdaterVersion>")
        frmLogin.CheckForUpdate(frmLogin.NewService(), "0.9")
        Assert.False(Connect.IsUpdate)
        File.Delete(choice)
        frmLogin.CheckForUpdate(frmLogin.NewService(), "0.9")
        Assert.True(Connect.IsUpdate)
    End Sub

    <Fact>
    Public Sub StoreNumbersAreKeptInStoreXmlInBothForms()
        ' GetStroreLocationNew gives a known store ID its old number and a new ID the next number,
        ' in lowercase "store".
        Assert.Equal("store1", Helper.GetStroreLocationNew("0A1B"))
        Assert.Equal("store2", Helper.GetStroreLocationNew("0C2D"))
        Assert.Equal("store1", Helper.GetStroreLocationNew("0A1B"))
        ' GetStroreLocation uses capitalised "Store". With A saved as 1, B gets 2 and keeps it on
        ' a second call, then C gets 3 and D gets 4.
        File.WriteAllText(Path.Combine(Helper.GetPath(), "Store.xml"), "<configuration><appSettings /></configuration>")
        Helper.SaveSetting("A", 1)
        Assert.Equal("Store2", Helper.GetStroreLocation("B"))
        Assert.Equal("Store2", Helper.GetStroreLocation("B"))
        Assert.Equal("Store3", Helper.GetStroreLocation("C"))
        Assert.Equal("Store4", Helper.GetStroreLocation("D"))
    End Sub

    <Fact>
    Public Sub ConfigValuesVersionProxyAndLogsFollowTheirFiles()
        ' Helper.AddInInstallFolder is pointed at a temp copy and restored in Finally, so other
        ' tests read the real config.
        Dim installed As String = Helper.AddInInstallFolder
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Try
            Dim config As String = File.ReadAllText(Path.Combine(installed, "Outlook.dll.config"))
            Helper.AddInInstallFolder = folder
            ' Only the ProxyServer value is changed in the copy, and GetConfigValueFromKey must
            ' return it.
            File.WriteAllText(Path.Combine(folder, "Outlook.dll.config"), config.Replace("key=""ProxyServer"" value=""""", "key=""ProxyServer"" value=""proxy.local"""))
            Assert.Equal("proxy.local", Helper.GetConfigValueFromKey("ProxyServer"))
            Assert.Equal("", Helper.GetConfigValueFromKey("NoSuchKey"))
            Assert.Equal("1.0", Connect.GetCurrentVersionValue())
            ' The copy is cut just before its Version element, so GetCurrentVersionValue finds no
            ' version.
            File.WriteAllText(Path.Combine(folder, "Outlook.dll.config"), config.Substring(0, config.IndexOf("  <Version>")) & "</configuration>")
            Assert.Equal("", Connect.GetCurrentVersionValue())
        Finally
            Helper.AddInInstallFolder = installed
            Directory.Delete(folder, True)
        End Try

        Dim proxyFile As String = Path.Combine(Helper.GetPath(), "ProxySetting.xml")
        ' The server and port from ProxySetting.xml become the proxy address. Deleting the file
        ' makes SetProxyObject clear proxyObject, so NewService then sets no proxy.
        File.WriteAllText(proxyFile, "<Proxy><ProxySetting><ProxyServer>10.0.0.1</ProxyServer><ProxyPort>8080</ProxyPort><ProxyUserName>u</ProxyUserName><ProxyPassword>p</ProxyPassword></ProxySetting></Proxy>")
        Helper.SetProxyObject()
        Assert.Equal(New Uri("http://10.0.0.1:8080/"), CType(Helper.proxyObject, System.Net.WebProxy).Address)
        File.Delete(proxyFile)
        Helper.SetProxyObject()
        Assert.Null(Helper.proxyObject)

        Helper.WriteLog("day log line")
        Dim old As String = Path.Combine(Helper.GetPath(), "log", "01-Jan-2000.txt")
        File.WriteAllText(old, "old")
        ' The old file is backdated 15 days so that Helper.RemoveLogFiles removes it while today's
        ' log survives.
        File.SetLastWriteTime(old, Now.AddDays(-15))
        Helper.RemoveLogFiles()
        Assert.False(File.Exists(old))
        Assert.Contains("day log line", File.ReadAllText(Path.Combine(Helper.GetPath(), "log", Format(Now.Date, "dd-MMM-yyyy") & ".txt")))
    End Sub

    <Fact>
    Public Sub ServiceClientCallsGoOutAsSoapBlockingAndAsync()
        ' The client is built directly, with no proxy, and reaches the running service through its
        ' own default address.
        Dim client As New Outlookservice.OutlookWebServices()
        Dim details As DataTable = client.GetUpdateDetails()
        Assert.Equal("2027-01-15", details.Rows(0)("UpdateDate"))
        Dim done As New ManualResetEvent(False)
        Dim acid As String = Nothing
        ' The Completed handler may run on another thread, so it signals a ManualResetEvent that
        ' the test waits on for up to 10 seconds.
        AddHandler client.ValidateUserToGetACID_2003_64bitCompleted, Sub(sender, e)
                                                                         acid = e.Result
                                                                         done.Set()
                                                                     End Sub
        client.ValidateUserToGetACID_2003_64bitAsync("ACME", "jdoe", "secret", "1.0", 3)
        Assert.True(done.WaitOne(10000))
        Assert.Equal("101", acid)
        Dim table As DataTable = Nothing
        ' The event is reset before reuse, so the second wait cannot pass on the first Set.
        done.Reset()
        AddHandler client.GetUpdateDetailsCompleted, Sub(sender, e)
                                                         table = e.Result
                                                         done.Set()
                                                     End Sub
        client.GetUpdateDetailsAsync()
        Assert.True(done.WaitOne(10000))
        Assert.Equal("1.0", table.Rows(0)("LatestVersion"))
    End Sub
End Class
