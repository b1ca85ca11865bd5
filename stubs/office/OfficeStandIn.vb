' Stand-in for the Office and Outlook interop assemblies, Extensibility and Add-in Express: not their
' code, only the members that the add-in calls, written from its callers. The host stand-in
' (stubs/outlookhost) fills the explorer; mail items are folders of plain files.

Namespace Extensibility
    Public Enum ext_ConnectMode
        ext_cm_AfterStartup = 0
        ext_cm_Startup = 1
    End Enum

    Public Enum ext_DisconnectMode
        ext_dm_HostShutdown = 0
        ext_dm_UserClosed = 1
    End Enum

    Public Interface IDTExtensibility2
        Sub OnConnection(ByVal Application As Object, ByVal ConnectMode As ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As Array)
        Sub OnDisconnection(ByVal RemoveMode As ext_DisconnectMode, ByRef custom As Array)
        Sub OnAddInsUpdate(ByRef custom As Array)
        Sub OnStartupComplete(ByRef custom As Array)
        Sub OnBeginShutdown(ByRef custom As Array)
    End Interface
End Namespace

Namespace Microsoft.Office.Core
    Public Enum MsoControlType
        msoControlButton = 1
        msoControlPopup = 10
    End Enum

    Public Class CommandBarControl
        Public Property Caption As String = ""
        Public Property Tag As String = ""
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Friend Owner As CommandBarControls

        Public Sub Delete(Optional ByVal Temporary As Object = Nothing)
            Owner.Items.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Event Click(ByVal Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        ''' <summary>
        ''' What the host does when the user presses the button.
        ''' </summary>
        Public Sub Execute()
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl
    End Class

    Public Class CommandBarControls
        Public ReadOnly Items As New List(Of CommandBarControl)

        ''' <summary>
        ''' Only Type and Before are read in this stub: Id, Parameter and Temporary are ignored, and
        ''' any Type but msoControlPopup gives a button, unlike Office, which builds the built-in
        ''' control that Id names and other kinds of control for other types.
        ''' </summary>
        Public Function Add(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Parameter As Object = Nothing, Optional ByVal Before As Object = Nothing, Optional ByVal Temporary As Object = Nothing) As CommandBarControl
            Dim control As CommandBarControl
            If Type IsNot Nothing AndAlso CInt(Type) = MsoControlType.msoControlPopup Then
                control = New CommandBarPopup()
            Else
                control = New CommandBarButton()
            End If
            control.Owner = Me
            If Before Is Nothing OrElse TypeOf Before Is System.Reflection.Missing Then
                Items.Add(control)
            Else
                Items.Insert(CInt(Before) - 1, control)
            End If
            Return control
        End Function
    End Class

    Public Class CommandBar
        Public Property Name As String
        Public ReadOnly Property Controls As New CommandBarControls

        ''' <summary>
        ''' The first visible control (when asked) of the type with the tag; Recursive has no
        ''' meaning on a bar without popups.
        ''' </summary>
        Public Function FindControl(Optional ByVal Type As Object = Nothing, Optional ByVal Id As Object = Nothing, Optional ByVal Tag As Object = Nothing, Optional ByVal Visible As Object = Nothing, Optional ByVal Recursive As Object = Nothing) As CommandBarControl
            ' Id is ignored in this stub, unlike Office, which matches the control's Id as well.
            For Each control As CommandBarControl In Controls.Items
                If (Tag Is Nothing OrElse control.Tag = CStr(Tag)) AndAlso
                   (Visible Is Nothing OrElse Not CBool(Visible) OrElse control.Visible) AndAlso
                   (Type Is Nothing OrElse CInt(Type) <> MsoControlType.msoControlButton OrElse TypeOf control Is CommandBarButton) Then
                    Return control
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class CommandBars
        Private ReadOnly bars As New Dictionary(Of String, CommandBar)

        Default Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                ' A name with no bar gives a new empty bar in this stub, unlike Office, which
                ' raises an error for a bar that does not exist.
                Dim name As String = CStr(Index)
                If Not bars.ContainsKey(name) Then
                    bars(name) = New CommandBar With {.Name = name}
                End If
                Return bars(name)
            End Get
        End Property
    End Class
End Namespace

Namespace Microsoft.Office.Interop.Outlook
    Public Enum OlSaveAsType
        olTXT = 0
        olMSG = 3
    End Enum

    ''' <summary>
    ''' A mailbox folder: its StoreID is its path in hex, as Outlook's store IDs are hex.
    ''' </summary>
    Public Class MAPIFolder
        Public ReadOnly Property StoreID As String

        Public Sub New(ByVal folder As String)
            ' Here the ID is the folder path's UTF-8 bytes in hex, so each folder has its own; in
            ' Outlook it is the entry ID of the store, shared by every folder in that store.
            StoreID = BitConverter.ToString(System.Text.Encoding.UTF8.GetBytes(folder)).Replace("-", "")
        End Sub
    End Class

    Public Class Attachment
        Public Property FileName As String
        Friend Source As String

        Public Sub SaveAsFile(ByVal Path As String)
            File.Copy(Source, Path, True)
        End Sub
    End Class

    Public Class Attachments
        Private ReadOnly items As New List(Of Attachment)

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Attachment
            Get
                Return items(CInt(Index) - 1)
            End Get
        End Property

        Friend Sub Add(ByVal attachment As Attachment)
            items.Add(attachment)
        End Sub
    End Class

    ''' <summary>
    ''' An email read from a folder holding subject.txt, body.txt and its attachment files.
    ''' </summary>
    Public Class MailItem
        Public Property Subject As String
        Public Property Body As String
        Public Property ReceivedTime As Date
        Public Property Parent As Object
        Public ReadOnly Property Attachments As New Attachments

        Public Shared Function FromFolder(ByVal folder As String, ByVal parent As MAPIFolder) As MailItem
            Dim subjectFile As String = Path.Combine(folder, "subject.txt")
            Dim bodyFile As String = Path.Combine(folder, "body.txt")
            Dim item As New MailItem With {
                .Subject = If(File.Exists(subjectFile), File.ReadAllText(subjectFile).Trim(), System.IO.Path.GetFileName(folder)),
                .Body = If(File.Exists(bodyFile), File.ReadAllText(bodyFile), ""),
                .ReceivedTime = Directory.GetLastWriteTime(folder),
                .Parent = parent}
            For Each file As String In Directory.GetFiles(folder)
                Dim name As String = System.IO.Path.GetFileName(file)
                If name <> "subject.txt" AndAlso name <> "body.txt" Then
                    item.Attachments.Add(New Attachment With {.FileName = name, .Source = file})
                End If
            Next
            Return item
        End Function

        ''' <summary>
        ''' Writes the email as text: its subject, a blank line and its body.
        ''' </summary>
        Public Sub SaveAs(ByVal Path As String, Optional ByVal Type As Object = Nothing)
            ' Type is ignored in this stub: olMSG still gives this text, not a .msg file as in
            ' Outlook.
            File.WriteAllText(Path, "Subject: " & Subject & vbCrLf & vbCrLf & Body)
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly items As New List(Of Object)

        Public ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return items(CInt(Index) - 1)
            End Get
        End Property

        Public Sub New(ByVal selected As IEnumerable(Of Object))
            items.AddRange(selected)
        End Sub
    End Class

    Public Class Explorer
        Public ReadOnly Property CommandBars As New Microsoft.Office.Core.CommandBars
        Public ReadOnly Property Selection As Selection = New Selection(New Object() {})

        Public Event SelectionChange()
        Public Event FolderSwitch()

        ''' <summary>
        ''' The host's list changed its selection.
        ''' </summary>
        Public Sub SelectItems(ByVal items As IEnumerable(Of Object))
            _Selection = New Selection(items)
            RaiseEvent SelectionChange()
        End Sub

        Public Sub SwitchFolder()
            RaiseEvent FolderSwitch()
        End Sub
    End Class

    Public Class Application
        Private ReadOnly explorer As New Explorer

        Public Function ActiveExplorer() As Explorer
            ' This stub always returns its one explorer, while Outlook gives Nothing when no
            ' explorer is open.
            Return explorer
        End Function
    End Class
End Namespace

Namespace AddinExpress.Outlook
    Public Class SecurityManager
    End Class
End Namespace
