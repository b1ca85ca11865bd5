Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports ICSharpCode.SharpZipLib.Zip

Public Class Form1
    ''' <summary>
    ''' Parameterless constructor used by the designer; strURL and strUpdateDate stay Nothing here,
    ''' so Form1_Load's CDate call and btnNext_Click's URL parsing depend on the two-argument
    ''' constructor being used instead.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' Download address of the update package; its text after the last "/" becomes the local file
    ''' name.
    ''' </summary>
    Private strURL As String
    Private strAppPath As String
    ''' <summary>
    ''' Deadline text shown to the user and parsed with CDate in Form1_Load; it decides whether the
    ''' update may be postponed.
    ''' </summary>
    Private strUpdateDate As String
    ''' <summary>
    ''' Set to True only after a successful install, just before closing, so FormClosing's call to
    ''' UpdateUpdaterXMLFile deletes the settings file without writing a new one.
    ''' </summary>
    Private flagProceed As Boolean = False

    Public Sub New(ByVal pURL As String, ByVal pUpdateDate As String)
        ' This call is required by the designer.
        InitializeComponent()
        strURL = pURL
        strUpdateDate = pUpdateDate
        ' Writing the banner here through the shared WriteLog means the log folder under Documents
        ' is created before the form is shown.
        WriteLog("------------------UPDATER GOING TO START.-------------------------")
        WriteLog("------------------------------------------------------------------")
        WriteLog("*************************" & Now & "***********************************")
        WriteLog("URL = " & strURL)
        WriteLog("UpdateDate = " & strUpdateDate)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Runs on every close path (Cancel, Close, the control box, or after a finished
            ' update), so the checkbox state is persisted as 1 or 0 each time.
            If chkDoNotShow.Checked = True Then
                UpdateUpdaterXMLFile(1)
            Else
                UpdateUpdaterXMLFile(0)
            End If
        Catch ex As Exception
            ' A failure to write the settings file is reported and logged but does not stop the
            ' form from closing.
            MessageBox.Show("Error Occured: " & ex.Message, "Outlook Addin Updater", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteLog(vbNewLine & Now & vbNewLine & ex.Message & vbNewLine & ex.Source & vbNewLine & ex.StackTrace & "")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the settings file from scratch: any existing copy is deleted first, and a new one
    ''' holding the given check flag is written only while flagProceed is False.
    ''' </summary>
    Public Sub UpdateUpdaterXMLFile(ByVal mDoNotShowThisMsg As Integer)
        Dim str_Version As String = ""
        Dim mXMLTextWriter As XmlTextWriter
        Try
            Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\FileTrac Upload Tool\OutlookAddinUpdater.xml"
            If System.IO.File.Exists(strPath) = True Then
                System.IO.File.Delete(strPath)
            End If
            ' After the delete just above, the file-exists test is always False, so only
            ' flagProceed decides whether the file is recreated.
            If System.IO.File.Exists(strPath) = False And flagProceed = False Then
                'Creates new xml file
                Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\FileTrac Upload Tool")
                ' Encoding.Default writes the file in the system's ANSI code page, which
                ' SetCheckBoxValue later reads back through DataSet.ReadXml.
                mXMLTextWriter = New XmlTextWriter(strPath, Encoding.Default)
                mXMLTextWriter.WriteStartDocument()
                mXMLTextWriter.WriteComment("UpdaterVersion")
                mXMLTextWriter.WriteStartElement("UpdaterVersion")
                mXMLTextWriter.WriteStartElement("Version")
                mXMLTextWriter.WriteElementString("ver", str_Version)
                ' Stores 1 for a checked box and 0 otherwise; SetCheckBoxValue treats any value
                ' other than 1 as unchecked.
                mXMLTextWriter.WriteElementString("check", CStr(mDoNotShowThisMsg))
                mXMLTextWriter.WriteEndElement()

                mXMLTextWriter.Flush()
            End If
        Catch ex As Exception
            Throw
        Finally
            ' Closing the writer releases the file handle even when writing throws; the exception
            ' is still rethrown to FormClosing.
            If Not mXMLTextWriter Is Nothing Then
                mXMLTextWriter.Close()
            End If
            mXMLTextWriter = Nothing
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblUpdateDate.Text = strUpdateDate
        chkDoNotShow.Text = "Do not show this message till " & strUpdateDate

        ' The update becomes mandatory once the deadline is today or earlier. For example, if the
        ' deadline equals today, Not (today > today) is True, so Cancel, the control box, the
        ' postpone labels and the checkbox are hidden. A deadline that CDate cannot parse throws
        ' here.
        If Not (CDate(strUpdateDate) > Date.Today) Then
            ' Moves Next into the place the hidden controls leave free.
            btnNext.Location = New Point(340, 129)
            btnCancel.Visible = False

            Me.ControlBox = False

            lblOR.Visible = False
            lblCancelUpdate.Visible = False
            lblUpdateDate.Visible = False
            chkDoNotShow.Visible = False
        End If
        ' Restores the checkbox after the visibility choice, so it is loaded even when it has been
        ' hidden.
        SetCheckBoxValue()
    End Sub

    ''' <summary>
    ''' Reads the check flag back from the settings file. A missing file leaves mch at 0, and if
    ''' several rows exist the last one wins.
    ''' </summary>
    Private Sub SetCheckBoxValue()
        Dim strFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\FileTrac Upload Tool\OutlookAddinUpdater.xml"
        Dim dsNew As New DataSet
        Dim dtNew As New DataTable
        Dim mch As Int16 = 0
        If File.Exists(strFilePath) = True Then
            dsNew.ReadXml(strFilePath)
            dtNew = dsNew.Tables(0)
            ' ReadXml infers a table from the repeated Version element, so each row carries the
            ' ver and check columns written by UpdateUpdaterXMLFile.
            For Each dr As DataRow In dtNew.Rows
                mch = CShort(dr("check"))
            Next
        End If
        If mch = 1 Then
            chkDoNotShow.Checked = True
        Else
            chkDoNotShow.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole update in order: download, save the current config, uninstall, extract,
    ''' install, merge the config, and then clear the postpone setting. The config must be saved
    ''' before the uninstall and merged after the install; otherwise the user's settings would be
    ''' lost or overwritten.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim myname As Object = My.Application.Info.Title
        Dim ConfgPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\FileTracUtils\OutlookAddIn\Outlook.dll.config"
        Dim TempPath As String
        Dim MSIName As String = "OutlookSetup.msi"
        Try
            Try
                pnUpdate.Visible = False
                pnSecond.Visible = True
                ' The update proceeds only while no process named OUTLOOK is running; otherwise
                ' the user is asked to close it and the panels are reset by the Finally block.
                If GetOutlook() = False Then
                    Dim TargetFile As String
                    ' For a URL ending in /pkg.zip, TargetFile becomes pkg.zip inside the
                    ' application's own folder.
                    TargetFile = Path.Combine(My.Application.Info.DirectoryPath, strURL.Substring(strURL.LastIndexOf("/") + 1))
                    WriteLog("TargetFile = " & TargetFile)
                    WriteLog("URL = " & strURL)
                    lblStatus.Visible = True
                    lblStatus.Text = "Downloading file........"
                    ' Shows a progress dialog, uses a 10000 ms connection timeout and overwrites
                    ' any earlier download. Cancelling in that dialog raises
                    ' OperationCanceledException, which the empty Catch below swallows silently.
                    My.Computer.Network.DownloadFile(strURL, TargetFile, "", "", True, 10000, True)
                    TempPath = My.Computer.FileSystem.SpecialDirectories.Temp
                    If Not Directory.Exists(TempPath) Then
                        Directory.CreateDirectory(TempPath)
                    End If
                    TempPath = TempPath & "\Outlook.dll.config"
                    WriteLog("LocalTemp Path = " & TempPath)
                    WriteLog("ConfigPath = " & ConfgPath)
                    ' Keeps a copy of the installed config in the temp folder, because the
                    ' uninstall that follows may remove it; CheckConfig later merges this copy
                    ' with the newly installed config.
                    System.IO.File.Copy(ConfgPath, TempPath, True)

                    '{D7515E91-9E7F-4082-92AB-A21D740EE0B2}
                    lblStatus.Text = "Uninstalling the old version........"
                    ' msiexec /x removes the installed product with a basic UI, and WaitForExit
                    ' blocks this thread until it finishes. Its exit code is not examined.
                    Dim mProcess As System.Diagnostics.Process = New System.Diagnostics.Process()
                    mProcess.StartInfo.FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe")
                    mProcess.StartInfo.Arguments = "/x ""{D7515E91-9E7F-4082-92AB-A21D740EE0B2}"" /qb "
                    mProcess.Start()
                    mProcess.WaitForExit()
                    mProcess.Close()
                    mProcess = Nothing

                    ' Extraction is attempted only if the download produced the file; UnZipFile
                    ' extracts next to the archive and then deletes it.
                    If File.Exists(TargetFile) Then
                        lblStatus.Text = "Extracting the files........"
                        If Not Me.UnZipFile(TargetFile, True) Then
                            Throw New Exception("The update package could not be extracted.")
                        End If
                    End If

                    lblStatus.Text = "Installing new version........"

                    ' The installer is expected to be among the extracted files, in the same
                    ' folder as the downloaded archive.
                    Dim myMSI As String = Path.Combine(Path.GetDirectoryName(TargetFile), MSIName)
                    myMSI = " /i """ & myMSI & """ /qb"

                    mProcess = New System.Diagnostics.Process()
                    mProcess.StartInfo.FileName = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.System), "msiexec.exe")
                    mProcess.StartInfo.Arguments = myMSI
                    mProcess.Start()
                    ' msiexec exit codes other than 0 and 3010 abort the update before the config
                    ' is touched, and the error is shown by the general Catch.
                    mProcess.WaitForExit()
                    ' 3010 is a success that asks for a restart.
                    If mProcess.ExitCode <> 0 AndAlso mProcess.ExitCode <> 3010 Then
                        Throw New Exception("Installing the new version failed with code " & mProcess.ExitCode & ".")
                    End If
                    mProcess.Close()
                    mProcess = Nothing
                    lblStatus.Text = "Updating config file........"
                    ' Merges into the saved temp copy, which is then copied over the installed
                    ' config and deleted, so the user's existing values win over the new defaults.
                    CheckConfig(TempPath, ConfgPath)
                    System.IO.File.Copy(TempPath, ConfgPath, True)
                    System.IO.File.Delete(TempPath)
                    MessageBox.Show("Update is completed successfully...", "FileTrac- Outlook Addin Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    WriteLog("*************************************************************")
                    WriteLog(vbNewLine)
                    ' Removing the settings file and then setting flagProceed before Close ensures
                    ' that no postpone setting survives a completed update.
                    Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\FileTrac Upload Tool\OutlookAddinUpdater.xml"
                    If System.IO.File.Exists(strPath) = True Then
                        System.IO.File.Delete(strPath)
                    End If
                    flagProceed = True
                    Me.Close()
                Else
                    MessageBox.Show("Please close outlook in order to proceed with the update..", "Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Catch ex As System.OperationCanceledException
            Catch ex As Exception
                ' Any other failure, including an install failure, is shown with its stack trace,
                ' and the form stays open so the user can retry.
                MessageBox.Show(ex.Message & vbNewLine & ex.StackTrace, "Update", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            ' Runs on success, failure, cancellation and the early Exit Sub, so the first panel is
            ' always restored.
            lblStatus.Visible = False
            pnUpdate.Visible = True
            pnSecond.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Scans running processes for the mail client by process name and main module name. Any
    ''' exception during the scan makes the result False.
    ''' </summary>
    Private Function GetOutlook() As Boolean
        Dim tb As Boolean = False
        Try
            Dim objProcess As Process() = System.Diagnostics.Process.GetProcesses()
            For Each objProcess1 As Process In objProcess
                If (objProcess1.ProcessName.ToUpper() = "OUTLOOK" AndAlso objProcess1.MainModule.ModuleName.ToUpper = "OUTLOOK.EXE") Then
                    tb = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            tb = False
        End Try
        Return tb
    End Function
    ''' <summary>
    ''' Kills only the first matching process and then waits one second for it to exit; errors are
    ''' ignored.
    ''' </summary>
    Private Sub CloseOutlook()
        Try
            Dim objProcess As Process() = System.Diagnostics.Process.GetProcesses()
            For Each objProcess1 As Process In objProcess
                If (objProcess1.ProcessName.ToUpper() = "OUTLOOK" AndAlso objProcess1.MainModule.ModuleName.ToUpper = "OUTLOOK.EXE") Then
                    objProcess1.Kill()
                    System.Threading.Thread.Sleep(1000)
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Extracts the archive into its own folder with an empty file filter. It returns True once
    ''' extraction succeeds, even if the optional delete fails, and False if extraction throws.
    ''' </summary>
    Public Function UnZipFile(ByVal pZipFilePath As String, Optional ByVal deleteZipFile As Boolean = False) As Boolean
        '' pZipFilePath : pass zip file path; deleteZipFile -> By default "False", If you want to Delete Zip file after Extract then pass as "True" 

        Dim fastZip As FastZip = Nothing

        Dim status As Boolean = False

        Try
            fastZip = New FastZip()
            fastZip.ExtractZip(pZipFilePath, Path.GetDirectoryName(pZipFilePath), "")
            fastZip = Nothing
            status = True
            If deleteZipFile = True Then
                Try
                    System.IO.File.Delete(pZipFilePath)
                Catch ex As Exception

                End Try
            End If
            Return status
        Catch ex As Exception
            Console.WriteLine(ex.Message)
            Return status
        Finally
            fastZip = Nothing
            status = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Merges two config files in place. OriginalConfig is the saved old config and ConfigOnServer
    ''' is the newly installed one, and only OriginalConfig is written. The child indexes used below
    ''' assume a declaration at position 0, the root at 1, appSettings as the root's second child
    ''' and Version as its fourth.
    ''' </summary>
    Private Sub CheckConfig(ByVal OriginalConfig As String, ByVal ConfigOnServer As String)
        Dim append As Boolean = False
        Dim xmlDoc As XmlDocument
        Dim xmlNewServerDoc As XmlDocument
        Try
            Dim newConfig, exsitingconfig, newNode, importNode, AddFirstNode, FirstXMLNode, NewFixmlNode, FirstNewFixmlNode As XmlNode
            xmlDoc = New XmlDocument()
            xmlNewServerDoc = New XmlDocument()
            xmlDoc.Load(OriginalConfig)
            xmlNewServerDoc.Load(ConfigOnServer)
            ' Comments count as child nodes, so an extra comment in either file shifts these
            ' positions.
            exsitingconfig = xmlDoc.ChildNodes(1).ChildNodes(1)
            newConfig = xmlNewServerDoc.ChildNodes(1).ChildNodes(1)
            If newConfig.Name = "appSettings" Then
                For a As Integer = 0 To newConfig.ChildNodes.Count - 1
                    newNode = newConfig.ChildNodes(a)
                    ' Adds only keys missing from the old file. For example, if the old file has
                    ' keys A and B and the new one has A and C, then C is appended and A keeps its
                    ' old value. A child without a key attribute throws here.
                    If exsitingconfig.SelectSingleNode("add[@key='" & newNode.Attributes("key").Value & "']") Is Nothing Then
                        importNode = xmlDoc.ImportNode(newNode, True)
                        exsitingconfig.AppendChild(importNode)
                        append = True
                    End If
                Next
            End If
            ' With more than three root children, the old file is assumed to already have the
            ' Version element, and only the text of its first child is replaced by the new value.
            If xmlDoc.ChildNodes(1).ChildNodes.Count > 3 Then
                NewFixmlNode = xmlNewServerDoc.ChildNodes(1).ChildNodes(3)
                If (NewFixmlNode.Name = "Version") Then

                    FirstXMLNode = xmlDoc.ChildNodes(1).ChildNodes(3)
                    FirstNewFixmlNode = NewFixmlNode.FirstChild
                    Dim FirstExistingNode As XmlNode
                    FirstExistingNode = FirstXMLNode.FirstChild
                    FirstExistingNode.InnerText = FirstNewFixmlNode.InnerText
                    append = True
                End If
            Else
                ' Otherwise the new file's fourth root child is imported and appended to the old
                ' root.
                AddFirstNode = xmlNewServerDoc.ChildNodes(1).ChildNodes(3)
                Dim node1 As XmlNode
                node1 = xmlDoc.ImportNode(AddFirstNode, True)
                Dim mnode As XmlNode
                mnode = xmlDoc.ChildNodes(1)
                mnode.AppendChild(node1)
                append = True
            End If
            ' If nothing changed, OriginalConfig is left as it was; the caller copies it back over
            ' the installed config anyway.
            If (append = True) Then
                xmlDoc.Save(OriginalConfig & ".merged")
                xmlDoc = Nothing
                xmlNewServerDoc = Nothing
                ' Writing to a .merged file first means the original is replaced only after the
                ' whole document has saved successfully.
                System.IO.File.Delete(OriginalConfig)
                System.IO.File.Copy(OriginalConfig & ".merged", OriginalConfig, True)
                System.IO.File.Delete(OriginalConfig & ".merged")
            End If
        Catch ex As Exception
            Throw
        Finally
            xmlDoc = Nothing
            xmlNewServerDoc = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Alt+F4 is blocked only in the mandatory mode, where Form1_Load hides Cancel.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' If Alt-F4 is pressed, disable the event
        If (e.Alt And e.KeyCode = Keys.F4) And btnCancel.Visible = False Then
            ' Disable the event
            e.Handled = True

        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Initialised when the class is first used; GetPath creates the Documents folder at that
    ''' point, and WriteLog creates the log subfolder itself.
    ''' </summary>
    Private Shared mlogPath As String = GetPath() & "\log" & "\"

    Public Shared Function GetPath() As String
        Dim sPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\OutlookAddIn"
        If Not System.IO.Directory.Exists(sPath) Then
            System.IO.Directory.CreateDirectory(sPath)
        End If
        Return sPath
    End Function


    ''' <summary>
    ''' Appends to one log file per day, named from today's date in dd-MMM-yyyy format. Each call
    ''' opens and closes the file, so entries survive a crash.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal sMessage As String, Optional ByVal sMessagestackTrace As String = "")
        Dim pth As String
        Dim FS As FileStream
        Dim SW As StreamWriter
        Try
            SW = Nothing
            FS = Nothing
            If Not Directory.Exists(mlogPath) Then
                Directory.CreateDirectory(mlogPath)
            End If
            pth = mlogPath & Format(Now.Date, "dd-MMM-yyyy") & ".txt"

            ' OpenOrCreate keeps the existing content, and the seek to the end makes the write an
            ' append rather than an overwrite of the start.
            FS = New FileStream(pth, FileMode.OpenOrCreate, FileAccess.Write)
            SW = New StreamWriter(FS)
            SW.BaseStream.Seek(0, SeekOrigin.End)
            SW.WriteLine(sMessage)
            If Not sMessagestackTrace = "" Then
                SW.WriteLine(sMessagestackTrace)
            End If
            ' Setting AutoFlush just before Close has no separate effect, since Close flushes the
            ' writer anyway.
            SW.AutoFlush = True
            SW.Close()
            SW.Dispose()
            FS.Close()
            FS.Dispose()
            SW = Nothing
            FS = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    'Delete the log files of older than 15 days
    Public Shared Sub RemoveLogFiles()
        Try
            ' Age is measured in calendar days from creation time. A file created 14 days ago is
            ' kept, and one created 15 or more days ago is deleted.
            For Each crr As String In System.IO.Directory.GetFiles(GetPath() & "\log")
                'Deletion of log file after 15 days
                If DateDiff(DateInterval.Day, File.GetCreationTime(crr).Date, Now.Date) >= 15 Then
                    File.Delete(crr)
                End If
            Next
        Catch ex As Exception
            ' Errors, such as a log folder that does not exist yet, are written to the log instead
            ' of being raised; WriteLog creates that folder.
            WriteLog(vbNewLine & Now & vbNewLine & ex.Message & vbNewLine & ex.Source & vbNewLine & ex.StackTrace & "")
        End Try

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
        Return
    End Sub
End Class
