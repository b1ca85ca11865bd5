' Connects an add-in to Outlook and puts an Upload and a View Queue button on the explorer's
' Standard toolbar. OnConnection stores the Outlook application in Helper. OnStartupComplete
' clears old log files and replaces the buttons. A button click opens a login form while Helper
' holds no username and password; otherwise it opens the upload or the queue form, and Helper's
' flags allow only one of the two at a time. The shared update properties are set from outside and
' read once, at disconnection, to copy and start an updater. AppExit runs that disconnection work
' if the host never called it.
Option Explicit On
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic.CompilerServices

<System.Runtime.InteropServices.GuidAttribute("13B655B7-9D02-4F21-BFCC-014342CF875E"), System.Runtime.InteropServices.ProgIdAttribute("Outlook.Connect")> _
Partial Public Class Connect
    Implements Extensibility.IDTExtensibility2
    Public Selection As Microsoft.Office.Interop.Outlook.Selection
    WithEvents applicationObject As Microsoft.Office.Interop.Outlook.Application
    Dim addInInstance As Object
    Dim menuBar As Microsoft.Office.Core.CommandBar
    Dim newMenuBar As Microsoft.Office.Core.CommandBarPopup
    Dim buttonOne As Microsoft.Office.Core.CommandBarButton
    Dim btnViewQueue As Microsoft.Office.Core.CommandBarButton
    ''' <summary>
    ''' RemoveMenubar finds earlier buttons by these tags, so each must stay equal to the Tag that
    ''' AddMenuBar assigns.
    ''' </summary>
    Dim menuTag As String = "A unique tag"
    Dim menuViewQueueTag As String = "View Queue"
    Dim explorer As Microsoft.Office.Interop.Outlook.Explorer
    ''' <summary>
    ''' Starts at 0 and is reset to 0 by every folder switch; explorer_SelectionChange uses it to
    ''' disable the buttons on the first selection change after either of these.
    ''' </summary>
    Dim count As Integer
    Dim objFrmLogin As frmLogin
    Dim objFrmQueue As frmQueue
    ''' <summary>
    ''' Set by OnDisconnection so that AppExit does not repeat the cleanup and the updater launch.
    ''' </summary>
    Dim flagOnDisconnect As Boolean = False

    Private Delegate Sub DlgQueueForm()

    Public Shared Property IsUpdate() As Boolean
        Get
            Return mIsUpdate
        End Get
        Set(ByVal Value As Boolean)
            mIsUpdate = Value
        End Set
    End Property
    ''' <summary>
    ''' OnDisconnection clears this after reading it, so a second call does not start the updater
    ''' again.
    ''' </summary>
    Shared mIsUpdate As Boolean = False

    Public Shared Property UpdateURL() As String
        Get
            Return mURL
        End Get
        Set(ByVal value As String)
            mURL = value
        End Set
    End Property
    ''' <summary>
    ''' Passed to the updater with UpdateDate, joined by one space and no quotes, so a value that
    ''' contains spaces reaches the updater as several arguments.
    ''' </summary>
    Shared mURL As String = ""

    Public Shared Property UpdateDate() As String
        Get
            Return mUpdateDate
        End Get
        Set(ByVal value As String)
            mUpdateDate = value
        End Set
    End Property
    Shared mUpdateDate As String = ""

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        ' The explorer must be set before AddMenuBar, which reads its toolbar and attaches
        ' handlers to it.
        explorer = applicationObject.ActiveExplorer()
        Helper.RemoveLogFiles()
        ' Deleting any tagged buttons that are still on the bar before adding new ones keeps the
        ' toolbar from showing duplicates.
        RemoveMenubar()
        AddMenuBar()
    End Sub

    ''' <summary>
    ''' Adds the Upload and View Queue buttons to the Standard bar and follows the explorer's
    ''' selection; AppExit runs at the process's exit in case the host never disconnects.
    ''' </summary>
    Private Sub AddMenuBar()
        menuBar = explorer.CommandBars("Standard")
        ' The last argument, True, makes the button temporary, so Office does not save it with the
        ' toolbar. The missing arguments leave the id, parameter and position at their defaults,
        ' which places the button at the end of the bar.
        buttonOne = CType(menuBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Microsoft.Office.Core.CommandBarButton)
        buttonOne.Caption = "Upload"
        buttonOne.Tag = menuTag
        AddHandler buttonOne.Click, AddressOf ButtonOne_Click
        btnViewQueue = CType(menuBar.Controls.Add(Microsoft.Office.Core.MsoControlType.msoControlButton, System.Type.Missing, System.Type.Missing, System.Type.Missing, True), Microsoft.Office.Core.CommandBarButton)
        btnViewQueue.Caption = "View Queue"
        btnViewQueue.Tag = menuViewQueueTag
        AddHandler btnViewQueue.Click, AddressOf btnViewQueue_Click
        ' SelectionChange and FolderSwitch work together through count to set whether both buttons
        ' are enabled.
        AddHandler explorer.SelectionChange, AddressOf explorer_SelectionChange
        AddHandler explorer.FolderSwitch, AddressOf explorer_folderSwitch
        AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf AppExit
    End Sub
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' Clearing both credentials makes the next Upload or View Queue click open the login form
        ' again.
        Helper.Password = ""
        Helper.Username = ""
        Helper.FileClaimList = Nothing
        ' The flag is set before the update work, so AppExit skips this method even if the update
        ' steps below throw.
        flagOnDisconnect = True
        Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & "OnDisconnection", "")

        If mIsUpdate Then
            Dim updaterFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "OutlookAddIn")
            ' CreateDirectory does nothing when the folder already exists.
            Directory.CreateDirectory(updaterFolder)
            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & "IsUpdate='True'", "")

            ' Old copies are deleted first because File.Copy without the overwrite argument throws
            ' when the target file exists.
            If File.Exists(Path.Combine(updaterFolder, "Update.exe")) Then
                File.Delete(Path.Combine(updaterFolder, "Update.exe"))
            End If

            If File.Exists(Path.Combine(updaterFolder, "ICSharpCode.SharpZipLib.dll")) Then
                File.Delete(Path.Combine(updaterFolder, "ICSharpCode.SharpZipLib.dll"))
            End If

            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & "Deleted files if exists", "")

            ' The updater and its zip library are started from the user's own application data
            ' folder, which other users cannot write, rather than from the add-in's own directory.
            File.Copy(Path.Combine(My.Application.Info.DirectoryPath, "Update.exe"), Path.Combine(updaterFolder, "Update.exe"))

            File.Copy(Path.Combine(My.Application.Info.DirectoryPath, "ICSharpCode.SharpZipLib.dll"), Path.Combine(updaterFolder, "ICSharpCode.SharpZipLib.dll"))

            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & "files copied on temp location", "")

            Dim myProcess As System.Diagnostics.Process
            myProcess = New System.Diagnostics.Process
            myProcess.StartInfo.FileName = Path.Combine(updaterFolder, "Update.exe")
            myProcess.StartInfo.Arguments = mURL + " " + mUpdateDate

            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & "mURL->" & mURL & "mUpdateDate->" & mUpdateDate, "")

            ' Start does not wait, so the updater keeps running while Outlook shuts down.
            myProcess.Start()
        End If
        mIsUpdate = False
    End Sub

    Public Sub OnConnection(ByVal application As Object, _
        ByVal connectMode As Extensibility.ext_ConnectMode, _
        ByVal addInInst As Object, ByRef custom As Array) _
        Implements Extensibility.IDTExtensibility2.OnConnection
        ' CType throws an InvalidCastException if the host application is not Outlook.
        applicationObject = CType(application, Microsoft.Office.Interop.Outlook.Application)
        addInInstance = addInInst
        Helper.ApplicationObject = applicationObject 'Setting the object to Helper class so that we can use it anywhere in our application
    End Sub

    Public Sub AppExit(ByVal sender As Object, ByVal e As System.EventArgs)
        If Not flagOnDisconnect Then
            ' Nothing becomes the enum's zero value; OnDisconnection never reads RemoveMode or
            ' custom.
            OnDisconnection(Nothing, Nothing)
        End If
    End Sub

    Private Sub RemoveMenubar()

        ' FindControl searches nested controls (the last True) and returns Nothing when no button
        ' carries the tag, so the check below is needed. Each call deletes only the first match.
        Dim menuInstance As Microsoft.Office.Core.CommandBarButton = DirectCast(applicationObject.ActiveExplorer().CommandBars("Standard").FindControl(Microsoft.Office.Core.MsoControlType.msoControlButton, System.Type.Missing, Me.menuTag, True, True), Microsoft.Office.Core.CommandBarButton)
        If Not menuInstance Is Nothing Then
            menuInstance.Delete(True)
        End If

        Dim menuInstance1 As Microsoft.Office.Core.CommandBarButton = DirectCast(applicationObject.ActiveExplorer().CommandBars("Standard").FindControl(Microsoft.Office.Core.MsoControlType.msoControlButton, System.Type.Missing, Me.menuViewQueueTag, True, True), Microsoft.Office.Core.CommandBarButton)
        If Not menuInstance1 Is Nothing Then
            menuInstance1.Delete(True)
        End If
    End Sub

    Public Sub ButtonOne_Click(ByVal buttonControl As Microsoft.Office.Core.CommandBarButton, ByRef Cancel As Boolean)
        ' Upload asks for the upload form, whatever a View Queue login left behind.
        Helper.ViewQueue = False

        ' The login form is opened only when both values are empty, and it is not counted by the
        ' open-form flags.
        If (Helper.Username = "" AndAlso Helper.Password = "") Then
            Dim objFrm As New frmLogin
            objFrm.Show()
        Else
            If Not Helper.IsAddInFormOpen AndAlso Not Helper.IsQueueFormOpen Then
                Dim objFrm As New frmAddIn
                ' Show is modeless and returns at once, so this flag, not the call, is what blocks
                ' a second form.
                Helper.IsAddInFormOpen = True
                ' Example: a config version of 1.2.0 gives "1.2.0/64 bit"; a missing config file
                ' gives "/64 bit".
                objFrm.Version = GetCurrentVersionValue() & "/64 bit"
                objFrm.Show()
            Else
                MessageBox.Show("Can not open the form as other form is already opened.", "Upload", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    Public Sub btnViewQueue_Click(ByVal buttonControl As Microsoft.Office.Core.CommandBarButton, ByRef Cancel As Boolean)
        ' This flag tells the rest of the code that this click came from View Queue, the reverse
        ' of what ButtonOne_Click sets.
        Helper.ViewQueue = True

        If (Helper.Username = "" AndAlso Helper.Password = "") Then
            Dim objFrm As New frmLogin
            objFrm.Show()
        Else
            If Not Helper.IsAddInFormOpen AndAlso Not Helper.IsQueueFormOpen Then
                Dim objFrm As New frmQueue
                Helper.IsQueueFormOpen = True
                objFrm.Show()
            Else
                MessageBox.Show("Can not open the form as other form is already opened.", "View Queue", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub

    Private Sub ShowLoginForm()
        If objFrmLogin Is Nothing Then
            objFrmLogin = New frmLogin
        End If
        ' ShowDialog is modal, and the single instance is reused for every call.
        objFrmLogin.ShowDialog()
    End Sub

    Private Sub ShowQueueForm()
        If objFrmQueue Is Nothing Then
            objFrmQueue = New frmQueue
        End If
        objFrmQueue.ShowDialog()
    End Sub


    Public Sub explorer_SelectionChange()

        ' Trace: after a folder switch count is 0, so the next selection change goes to the Else
        ' branch, disables both buttons and sets count to 1 whatever is selected. From then on one
        ' or more selected items enable the buttons and an empty selection disables them.
        If (applicationObject.ActiveExplorer().Selection.Count > 0) AndAlso count <> 0 Then
            buttonOne.Enabled = True
            btnViewQueue.Enabled = True
        Else
            count = 1
            buttonOne.Enabled = False
            btnViewQueue.Enabled = False
        End If
    End Sub

    Public Sub explorer_folderSwitch()
        count = 0
    End Sub

    Friend Shared Function GetCurrentVersionValue() As String
        Dim result As String = ""
        Dim workflowFoundFlag As Boolean = False
        ' The path uses a backslash, so Helper.AddInInstallFolder is expected to have no trailing
        ' separator.
        Dim fileFullPath As String = Helper.AddInInstallFolder & "\" & "Outlook.dll.config"
        Dim Outlook As Boolean = False
        Dim Doc As XmlDocument

        Try

            Doc = New XmlDocument
            If (File.Exists(fileFullPath)) Then
                Doc.Load(fileFullPath)
                Dim elem As XmlNode
                ' ChildNodes(1) is the document's second top-level node, which is the root element
                ' when an XML declaration comes first.
                elem = Doc.ChildNodes(1)
                ' The count check makes sure index 3, the root's fourth child, exists. The result
                ' stays empty unless that child is named Version.
                If (elem.ChildNodes.Count > 3) Then
                    elem = Doc.ChildNodes(1).ChildNodes(3)
                    If (elem.Name = "Version") Then
                        Dim elem1 As XmlNode = elem.FirstChild
                        result = elem1.InnerText
                        Outlook = True
                    End If
                End If
            End If
        Catch ex As Exception
            Helper.WriteLog(vbCrLf & DateAndTime.Now & vbCrLf & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace, "")
            ' The error is logged and then passed to the caller, so a bad config file also stops
            ' the caller, for example ButtonOne_Click.
            Throw ex
        Finally
            Doc = Nothing
        End Try
        Return result
    End Function

End Class
