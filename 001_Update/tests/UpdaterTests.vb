Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip
Imports Xunit

''' <summary>
''' The update prompt as Sub Main opens it with the add-in's URL and date.
''' </summary>
Public Class UpdaterTests

    ''' <summary>
    ''' The tests write and delete real files under the user's documents and the common application
    ''' data folders.
    ''' </summary>
    Private Shared ReadOnly Documents As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    ''' <summary>
    ''' The same choice file is read by the add-in's frmLogin.CheckForUpdate, which looks at its
    ''' "check" value.
    ''' </summary>
    Private Shared ReadOnly ChoiceFile As String = Path.Combine(Documents, "FileTrac Upload Tool", "OutlookAddinUpdater.xml")
    ''' <summary>
    ''' Outlook.dll.config in this folder is the file an update merges into.
    ''' </summary>
    Private Shared ReadOnly InstallFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "FileTracUtils", "OutlookAddIn")

    ''' <summary>
    ''' Passes the date as yyyy-MM-dd text, the same form that frmLogin.CheckForUpdate stores in
    ''' Connect.UpdateDate. DoEvents lets Load run before any assertion.
    ''' </summary>
    Private Shared Function Open(ByVal url As String, ByVal updateDate As Date) As Update.Form1
        Dim form As New Update.Form1(url, updateDate.ToString("yyyy-MM-dd"))
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Searches nested controls and takes the first match. It throws IndexOutOfRangeException when
    ''' no control has that name.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return CType(form.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub PromptIsOptionalBeforeTheDateAndForcedFromIt()
        ' A date a month ahead keeps the prompt optional. Today's date, used below, makes it
        ' forced.
        Dim later As Date = Date.Today.AddMonths(1)
        Using form As Update.Form1 = Open("http://localhost/OutlookSetup.zip", later)
            Assert.True(Find(Of Button)(form, "btnCancel").Visible)
            Assert.True(form.ControlBox)
            ' The check box text carries the put-off date in the same yyyy-MM-dd form it was
            ' given.
            Assert.Equal("Do not show this message till " & later.ToString("yyyy-MM-dd"), Find(Of CheckBox)(form, "chkDoNotShow").Text)
            Assert.True(Find(Of Label)(form, "lblCancelUpdate").Visible)
        End Using
        Using form As Update.Form1 = Open("http://localhost/OutlookSetup.zip", Date.Today)
            Assert.False(Find(Of Button)(form, "btnCancel").Visible)
            Assert.False(Find(Of CheckBox)(form, "chkDoNotShow").Visible)
            Assert.False(form.ControlBox)
            Assert.Equal(New Point(340, 129), Find(Of Button)(form, "btnNext").Location)
            ' Alt+F4 is sent through the protected OnKeyDown. Handled being True shows that the
            ' forced prompt swallows the close shortcut.
            Dim altF4 As New KeyEventArgs(Keys.F4 Or Keys.Alt)
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, New Object() {altF4})
            Assert.True(altF4.Handled)
        End Using
    End Sub

    <Fact>
    Public Sub DoNotShowChoiceIsSavedAndComesBackTicked()
        ' Removing the folder first means the File.Exists check below can only pass if this test's
        ' close wrote the file.
        If Directory.Exists(Path.GetDirectoryName(ChoiceFile)) Then Directory.Delete(Path.GetDirectoryName(ChoiceFile), True)
        Dim later As Date = Date.Today.AddMonths(1)
        Dim form As Update.Form1 = Open("http://localhost/OutlookSetup.zip", later)
        Find(Of CheckBox)(form, "chkDoNotShow").Checked = True
        ' Closing with the box ticked must write ChoiceFile. A second prompt for the same URL and
        ' date then reads it back ticked.
        form.Close()
        Assert.True(File.Exists(ChoiceFile))
        Using again As Update.Form1 = Open("http://localhost/OutlookSetup.zip", later)
            Assert.True(Find(Of CheckBox)(again, "chkDoNotShow").Checked)
        End Using
        ' Deleting the file keeps a put-off choice from reaching later tests, which CheckForUpdate
        ' and the success check read.
        File.Delete(ChoiceFile)
    End Sub

    <Fact>
    Public Sub LogIsWrittenAndOldLogsAreRemoved()
        Dim logFolder As String = Path.Combine(Documents, "OutlookAddIn", "log")
        ' WriteLog is called first because File.WriteAllText below needs the log folder to exist
        ' already.
        Update.Form1.WriteLog("log test line")
        Dim old As String = Path.Combine(logFolder, "01-Jan-2000.txt")
        File.WriteAllText(old, "old")
        ' The old file is backdated 20 days so that RemoveLogFiles counts it as old. Today's file,
        ' named in dd-MMM-yyyy, must survive.
        File.SetLastWriteTime(old, Date.Now.AddDays(-20))
        Update.Form1.RemoveLogFiles()
        Assert.False(File.Exists(old))
        Assert.Contains("log test line", File.ReadAllText(Path.Combine(logFolder, Format(Now.Date, "dd-MMM-yyyy") & ".txt")))
    End Sub

    ''' <summary>
    ''' Builds a minimal config holding the given add elements. A Version/ver element is added
    ''' unless version is Nothing, which lets tests cover both the replace path and the append path.
    ''' For example, Config("", "1.0") ends in
    ''' &lt;Version&gt;&lt;ver&gt;1.0&lt;/ver&gt;&lt;/Version&gt;&lt;/configuration&gt;.
    ''' </summary>
    Friend Shared Function Config(ByVal keys As String, ByVal version As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><configuration><configSections /><appSettings>" & keys &
            "</appSettings><applicationSettings />" & If(version Is Nothing, "", "<Version><ver>" & version & "</ver></Version>") & "</configuration>"
    End Function

    ''' <summary>
    ''' Writes one file into a fresh temp folder and zips that folder without recursion, so the
    ''' archive holds just that file at its root. The temp folder is then deleted and the zip path
    ''' is returned.
    ''' </summary>
    Private Shared Function Zip(ByVal name As String, ByVal content As Byte(), ByVal zipFile As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        File.WriteAllBytes(Path.Combine(folder, name), content)
        Call New FastZip().CreateZip(zipFile, folder, False, "")
        Directory.Delete(folder, True)
        Return zipFile
    End Function

    ''' <summary>
    ''' Serves the package over HTTP on this machine, presses Proceed and returns the messages shown;
    ''' the prompt closes when the update succeeds and stays open when it fails.
    ''' </summary>
    Private Shared Function Proceed(ByVal package As Byte(), ByVal succeeds As Boolean) As List(Of String)
        Dim listener As New HttpListener()
        ' Random.Next excludes its upper bound, so the port is between 20000 and 39999.
        Dim port As Integer = New Random().Next(20000, 40000)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' Only one request is served, asynchronously, and it gets the package bytes whatever path
        ' was asked. This lets the UI thread stay inside PerformClick while the download happens.
        listener.BeginGetContext(Sub(result)
                                     Dim context As HttpListenerContext = listener.EndGetContext(result)
                                     context.Response.OutputStream.Write(package, 0, package.Length)
                                     context.Response.Close()
                                 End Sub, Nothing)
        Dim messages As New List(Of String)
        ' A WinForms Timer ticks on the UI thread even while a modal message box runs its own
        ' loop. Each tick records the box's private msgbox_text field and closes the box, so
        ' PerformClick can return.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If open.GetType().Name = "MessageBoxForm" Then
                                            messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                                            open.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Try
            Using form As Update.Form1 = Open("http://127.0.0.1:" & port & "/OutlookSetup.zip", Date.Today.AddMonths(1))
                Find(Of Button)(form, "btnNext").PerformClick()
                ' The whole download and install runs inside PerformClick. The form disposes
                ' itself only on success, so IsDisposed tells success from failure.
                Assert.Equal(succeeds, form.IsDisposed)
            End Using
        Finally
            ' These run even when an assertion fails, so the timer stops and the port is freed for
            ' the next call.
            closer.Stop()
            listener.Close()
        End Try
        Return messages
    End Function

    <Fact>
    Public Sub ProceedDownloadsInstallsAndMergesTheConfig()
        ' Windows Installer's stand-in on PATH.
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries until a folder holding "stubs" is found.
        While Not Directory.Exists(Path.Combine(root, "stubs"))
            root = Path.GetDirectoryName(root)
        End While
        ' Prepends stubs/msiexec with the Unix ":" separator, so the updater finds the msiexec in
        ' that folder before any other on PATH.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs", "msiexec") & ":" & Environment.GetEnvironmentVariable("PATH"))

        Directory.CreateDirectory(InstallFolder)
        ' The installed config has ProxyServer set to proxy.local and version 1.0. The package's
        ' config has an empty ProxyServer, a new NewKey and version 2.0.
        File.WriteAllText(Path.Combine(InstallFolder, "Outlook.dll.config"), Config("<add key=""ProxyServer"" value=""proxy.local"" />", "1.0"))
        Dim work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(work)
        ' The .msi is built as a zip that holds the new Outlook.dll.config. The downloaded package
        ' is a zip that holds that .msi.
        Dim msi As String = Zip("Outlook.dll.config", Text.Encoding.UTF8.GetBytes(Config("<add key=""ProxyServer"" value="""" /><add key=""NewKey"" value=""new"" />", "2.0")), Path.Combine(work, "OutlookSetup.msi"))
        Dim package As Byte() = File.ReadAllBytes(Zip("OutlookSetup.msi", File.ReadAllBytes(msi), Path.Combine(work, "OutlookSetup.zip")))

        ' After a successful update, the version comes from the package, the installed ProxyServer
        ' value is kept over the package's, NewKey is added and ChoiceFile is gone.
        Assert.Equal({"Update is completed successfully..."}, Proceed(package, True))
        Dim merged As New XmlDocument()
        merged.Load(Path.Combine(InstallFolder, "Outlook.dll.config"))
        Assert.Equal("2.0", merged.SelectSingleNode("/configuration/Version/ver").InnerText)
        Assert.Equal("proxy.local", merged.SelectSingleNode("/configuration/appSettings/add[@key='ProxyServer']/@value").Value)
        Assert.Equal("new", merged.SelectSingleNode("/configuration/appSettings/add[@key='NewKey']/@value").Value)
        Assert.False(File.Exists(ChoiceFile))

        ' A package that is no zip, and one whose installer fails, end in an error, not in success.
        Assert.StartsWith("The update package could not be extracted.", Proceed(Text.Encoding.UTF8.GetBytes("no zip"), False).Single())
        ' The config is reset so the failing-installer run starts from a plain version 1.0 file.
        File.WriteAllText(Path.Combine(InstallFolder, "Outlook.dll.config"), Config("", "1.0"))
        Dim badInstaller As Byte() = File.ReadAllBytes(Zip("OutlookSetup.msi", Text.Encoding.UTF8.GetBytes("no msi"), Path.Combine(work, "bad.zip")))
        ' The test expects the installer run to exit with code 1 and the error message to quote
        ' that code.
        Assert.StartsWith("Installing the new version failed with code 1.", Proceed(badInstaller, False).Single())
    End Sub

    <Fact>
    Public Sub CheckConfigKeepsAndAddsKeysAndReplacesOrAppendsTheVersion()
        Dim work As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(work)
        Dim original As String = Path.Combine(work, "old.config")
        Dim server As String = Path.Combine(work, "new.config")
        ' CheckConfig is a private instance method, so it is reached by reflection. The
        ' parameterless constructor is enough because no URL is needed.
        Dim checkConfig As MethodInfo = GetType(Update.Form1).GetMethod("CheckConfig", BindingFlags.NonPublic Or BindingFlags.Instance)
        Using form As New Update.Form1()
            File.WriteAllText(original, Config("<add key=""A"" value=""old"" />", "1.0"))
            File.WriteAllText(server, Config("<add key=""A"" value=""new"" /><add key=""B"" value=""b"" />", "2.0"))
            ' First case, where the original has a Version element: A keeps "old", B is added with
            ' "b", and ver is replaced with 2.0.
            checkConfig.Invoke(form, New Object() {original, server})
            Dim merged As New XmlDocument()
            merged.Load(original)
            Assert.Equal("old", merged.SelectSingleNode("//add[@key='A']/@value").Value)
            Assert.Equal("b", merged.SelectSingleNode("//add[@key='B']/@value").Value)
            Assert.Equal("2.0", merged.SelectSingleNode("/configuration/Version/ver").InnerText)

            ' Second case, where the original has no Version element: ver 2.0 is appended and A
            ' still appears only once.
            File.WriteAllText(original, Config("<add key=""A"" value=""old"" />", Nothing))
            checkConfig.Invoke(form, New Object() {original, server})
            merged.Load(original)
            Assert.Equal("2.0", merged.SelectSingleNode("/configuration/Version/ver").InnerText)
            Assert.Equal(1, merged.SelectNodes("//add[@key='A']").Count)
            ' Called through reflection, the failure on a missing server file surfaces as a
            ' TargetInvocationException.
            Assert.Throws(Of TargetInvocationException)(Sub() checkConfig.Invoke(form, New Object() {original, Path.Combine(work, "missing.config")}))
        End Using
        Directory.Delete(work, True)
    End Sub
End Class
