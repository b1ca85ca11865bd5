' Stand-in for Outlook, the add-in's host: not Outlook, a plain window that loads the add-in as
' Outlook does (the class whose ProgId is "Outlook.Connect", through IDTExtensibility2), shows the
' explorer's Standard bar as buttons and lists the emails of a mailbox folder, one folder an email
' (subject.txt, body.txt and attachment files); the list's selection is the explorer's.
'     mono OutlookHost.exe [add-in folder] [mailbox folder]
Imports System.IO
Imports System.Reflection
Imports Extensibility
Imports Microsoft.Office.Core
Imports OutlookApp = Microsoft.Office.Interop.Outlook

Public Class HostForm
    Inherits Form

    Public ReadOnly Application As New OutlookApp.Application
    Public ReadOnly Bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
    Public ReadOnly Mails As New ListBox With {.Dock = DockStyle.Fill, .SelectionMode = SelectionMode.MultiExtended}
    Private ReadOnly addIn As IDTExtensibility2
    Private ReadOnly mailbox As String

    Public Sub New(ByVal addInFolder As String, ByVal mailboxFolder As String)
        Text = "Outlook"
        ClientSize = New Size(600, 400)
        Controls.Add(Mails)
        Controls.Add(Bar)
        mailbox = mailboxFolder
        Directory.CreateDirectory(mailbox)
        Dim folder As New OutlookApp.MAPIFolder(mailbox)
        For Each mailFolder As String In Directory.GetDirectories(mailbox).OrderBy(Function(f) f)
            Mails.Items.Add(OutlookApp.MailItem.FromFolder(mailFolder, folder))
        Next
        Mails.DisplayMember = "Subject"
        AddHandler Mails.SelectedIndexChanged, Sub()
                                                   Application.ActiveExplorer().SelectItems(Mails.SelectedItems.Cast(Of Object)())
                                                   ShowBar()
                                               End Sub
        addIn = CreateAddIn(Path.Combine(addInFolder, "Outlook.dll"), "Outlook.Connect")
        Dim custom As Array = New Object() {}
        addIn.OnConnection(Application, ext_ConnectMode.ext_cm_Startup, addIn, custom)
        addIn.OnStartupComplete(custom)
        ShowBar()
    End Sub

    ''' <summary>
    ''' There is no COM here: the add-in's class is the one whose ProgId fits.
    ''' </summary>
    Public Shared Function CreateAddIn(ByVal assemblyFile As String, ByVal progId As String) As IDTExtensibility2
        For Each type As Type In Assembly.LoadFrom(assemblyFile).GetTypes()
            Dim attribute = type.GetCustomAttribute(Of Runtime.InteropServices.ProgIdAttribute)()
            If attribute IsNot Nothing AndAlso attribute.Value = progId Then
                Return CType(Activator.CreateInstance(type), IDTExtensibility2)
            End If
        Next
        Throw New TypeLoadException("No class with ProgId " & progId & " in " & assemblyFile)
    End Function

    ''' <summary>
    ''' The Standard bar's buttons as the add-in left them.
    ''' </summary>
    Public Sub ShowBar()
        Bar.Controls.Clear()
        For Each control As CommandBarControl In Application.ActiveExplorer().CommandBars("Standard").Controls.Items
            Dim button As New Button With {.Text = control.Caption, .Enabled = control.Enabled, .AutoSize = True}
            Dim target As CommandBarButton = TryCast(control, CommandBarButton)
            If target IsNot Nothing Then
                AddHandler button.Click, Sub() target.Execute()
            End If
            Bar.Controls.Add(button)
        Next
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        Dim custom As Array = New Object() {}
        addIn.OnBeginShutdown(custom)
        addIn.OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
        MyBase.OnFormClosed(e)
    End Sub

    ''' <summary>
    ''' Outlook is no .NET program: the window and the add-in run in a domain of their own, where
    ''' there is no entry assembly, as in Outlook.
    ''' </summary>
    Public Shared Sub Main(ByVal args As String())
        Dim domain As AppDomain = AppDomain.CreateDomain("Outlook", Nothing, AppDomain.CurrentDomain.SetupInformation)
        domain.SetData("args", args)
        domain.DoCallBack(AddressOf Run)
    End Sub

    Private Shared Sub Run()
        Dim args As String() = CType(AppDomain.CurrentDomain.GetData("args"), String())
        Dim addInFolder As String = If(args.Length > 0, args(0), "/usr/share/FileTracUtils/OutlookAddIn")
        Dim mailboxFolder As String = If(args.Length > 1, args(1), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Mailbox"))
        System.Windows.Forms.Application.Run(New HostForm(addInFolder, mailboxFolder))
    End Sub
End Class
