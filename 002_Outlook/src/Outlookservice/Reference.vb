Namespace Outlookservice

    ''' <summary>
    ''' SOAP client for the document-literal binding named here. Every operation has a blocking form
    ''' and a pair of event-based Async overloads. CompanyID, login and password travel as ordinary
    ''' parameters on each call, because this class keeps no login state.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OutlookWebServicesSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class OutlookWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each completion delegate is created on the first async call of its operation and reused
        ''' afterward, so it stays Nothing until then.
        ''' </summary>
        Private ValidateUserToGetACIDOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Holds the callback for ValidateUserToGetACID_2003_64bit. Once set, it points at
        ''' OnValidateUserToGetACID_2003_64bitOperationCompleted, and that one instance serves every
        ''' pending call of the operation.
        ''' </summary>
        Private ValidateUserToGetACID_2003_64bitOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Handed to InvokeAsync by GetUpdateDetailsAsync. Concurrent calls can share it because
        ''' each call is told apart by its userState, not by its callback.
        ''' </summary>
        Private GetUpdateDetailsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for SaveMsgDisplay. That operation's completion carries no result, only the
        ''' error, cancel flag and state.
        ''' </summary>
        Private SaveMsgDisplayOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetFileClaimList. The handler it points to wraps a DataSet result.
        ''' </summary>
        Private GetFileClaimListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for UploadAttachment. The handler it points to exposes a Boolean result.
        ''' </summary>
        Private UploadAttachmentOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for UploadAttachmentValdevan. The handler it points to exposes an Integer
        ''' result.
        ''' </summary>
        Private UploadAttachmentValdevanOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for Valdevan_InsertUpdate. The handler it points to exposes a Boolean result.
        ''' </summary>
        Private Valdevan_InsertUpdateOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetReportTypeList. That result is a DataTable, not a DataSet.
        ''' </summary>
        Private GetReportTypeListOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for DeleteSourceDirectories. That result is a Boolean.
        ''' </summary>
        Private DeleteSourceDirectoriesOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetFTPConnectionSettings. That result is a DataSet.
        ''' </summary>
        Private GetFTPConnectionSettingsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetLatestVersion. That result is a String.
        ''' </summary>
        Private GetLatestVersionOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetDownloadURL. That result is a String.
        ''' </summary>
        Private GetDownloadURLOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetBundlableAttachmentTypes. That result is a String.
        ''' </summary>
        Private GetBundlableAttachmentTypesOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetDisAllowAttachmentTypes. That result is a String.
        ''' </summary>
        Private GetDisAllowAttachmentTypesOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetIncludeEmailBodyIDs. That result is a String.
        ''' </summary>
        Private GetIncludeEmailBodyIDsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetValdevanIDs. That result is a String.
        ''' </summary>
        Private GetValdevanIDsOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetInsuredName. That result is a DataSet.
        ''' </summary>
        Private GetInsuredNameOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' Callback for GetMatchesForName. That result is a DataSet, as for the name lookup above
        ''' it.
        ''' </summary>
        Private GetMatchesForNameOperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once a caller has set UseDefaultCredentials through this class, or when the
        ''' endpoint was not local at construction. While it is false, the Url setter may turn
        ''' default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        ''' <summary>
        ''' Reads the endpoint from application settings. For a local host, default credentials are
        ''' switched on and marked as not chosen by a caller, so a later Url change to a remote host
        ''' switches them off again. For any other address the flag is set as if chosen, and the Url
        ''' setter then never touches credentials.
        ''' </summary>
        Public Sub New()
            ' The base constructor runs first, so the base Url and UseDefaultCredentials hold
            ' their defaults when the lines below read and change them.
            MyBase.New
            ' This assignment goes through the shadowed Url setter, whose test reads the previous
            ' base address. If that address is Nothing, IsLocalFileSystemWebService returns false
            ' at once and credentials are left as they are.
            Me.Url = My.MySettings.Default.Outlook_Outlookservice_OutlookWebServices
            ' An address counts as local only when its host is localhost, in any letter case, and
            ' its port is 1024 or above. For example, localhost on port 8080 is local. Localhost
            ' with no port uses the HTTP default of 80, so it is not local and goes to the Else
            ' branch.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed property, whose setter also raises
                ' useDefaultCredentialsSetExplicitly as a side effect.
                Me.UseDefaultCredentials = true
                ' This must follow the line above, because it clears the flag that the setter just
                ' raised. That lets the Url setter withdraw these credentials later. With the two
                ' lines swapped, the flag would end up true.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' With the flag true, the Url setter's three-part test can never pass.
                ' UseDefaultCredentials then stays at the base default until a caller sets it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Also declared Shadows. An assignment made through a base-class reference bypasses the
        ''' credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base class. Only the setter adds behaviour.
                Return MyBase.Url
            End Get
            Set
                ' The test reads MyBase.Url before the assignment below, so it compares the old
                ' address with the new one. Default credentials are withdrawn only when moving
                ' from a local address to a non-local one, and only if the constructor turned them
                ' on rather than a caller. The Windows logon enabled for the local host is
                ' therefore not carried over to the remote one, while a caller's own setting is
                ' left alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Set on the base class, not through the shadowed property, so the
                    ' explicit-choice flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned last. If this ran before the check, the check would see the new URL in
                ' place of the old one.
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Declared Shadows rather than Overrides, so only code holding this object typed as
        ''' OutlookWebServices reaches this setter. A set made through a SoapHttpClientProtocol
        ''' reference skips the flag.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' The value comes from the base class, so a change made through a base-class
                ' reference shows up here even though it never set the flag.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' The base value is stored before the flag is raised. Both steps run on every set,
                ' even when the new value equals the old one.
                MyBase.UseDefaultCredentials = value
                ' Marked explicit even when the value is false, so a caller who sets this once
                ' takes over from the automatic switching in the Url setter.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Completion events are raised only if a handler is attached when the call finishes. The
        ''' outcome of an async call with no handler is discarded, including any error.
        ''' </summary>
        Public Event ValidateUserToGetACIDCompleted As ValidateUserToGetACIDCompletedEventHandler

        ''' <summary>
        ''' Raised from OnValidateUserToGetACID_2003_64bitOperationCompleted. Its args expose the
        ''' returned String in Result.
        ''' </summary>
        Public Event ValidateUserToGetACID_2003_64bitCompleted As ValidateUserToGetACID_2003_64bitCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataTable in Result. Handlers should test e.Error and e.Cancelled
        ''' before reading Result, because that property rethrows a failure.
        ''' </summary>
        Public Event GetUpdateDetailsCompleted As GetUpdateDetailsCompletedEventHandler

        ''' <summary>
        ''' Its handler type takes the plain AsyncCompletedEventArgs, so there is no Result property
        ''' to read.
        ''' </summary>
        Public Event SaveMsgDisplayCompleted As SaveMsgDisplayCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataSet in Result.
        ''' </summary>
        Public Event GetFileClaimListCompleted As GetFileClaimListCompletedEventHandler

        ''' <summary>
        ''' Its args expose a Boolean in Result. A missing value in the response reads as False.
        ''' </summary>
        Public Event UploadAttachmentCompleted As UploadAttachmentCompletedEventHandler

        ''' <summary>
        ''' Its args expose an Integer in Result. A missing value in the response reads as 0.
        ''' </summary>
        Public Event UploadAttachmentValdevanCompleted As UploadAttachmentValdevanCompletedEventHandler

        ''' <summary>
        ''' Its args expose a Boolean in Result, under the same rules as UploadAttachmentCompleted.
        ''' </summary>
        Public Event Valdevan_InsertUpdateCompleted As Valdevan_InsertUpdateCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataTable in Result.
        ''' </summary>
        Public Event GetReportTypeListCompleted As GetReportTypeListCompletedEventHandler

        ''' <summary>
        ''' Its args expose a Boolean in Result.
        ''' </summary>
        Public Event DeleteSourceDirectoriesCompleted As DeleteSourceDirectoriesCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataSet in Result.
        ''' </summary>
        Public Event GetFTPConnectionSettingsCompleted As GetFTPConnectionSettingsCompletedEventHandler

        ''' <summary>
        ''' Its args expose the version String in Result.
        ''' </summary>
        Public Event GetLatestVersionCompleted As GetLatestVersionCompletedEventHandler

        ''' <summary>
        ''' Its args expose a String in Result.
        ''' </summary>
        Public Event GetDownloadURLCompleted As GetDownloadURLCompletedEventHandler

        ''' <summary>
        ''' Its args expose a String in Result. Any splitting of it is left to the handler.
        ''' </summary>
        Public Event GetBundlableAttachmentTypesCompleted As GetBundlableAttachmentTypesCompletedEventHandler

        ''' <summary>
        ''' Its args expose a String in Result.
        ''' </summary>
        Public Event GetDisAllowAttachmentTypesCompleted As GetDisAllowAttachmentTypesCompletedEventHandler

        ''' <summary>
        ''' Its args expose a String in Result.
        ''' </summary>
        Public Event GetIncludeEmailBodyIDsCompleted As GetIncludeEmailBodyIDsCompletedEventHandler

        ''' <summary>
        ''' Its args expose a String in Result.
        ''' </summary>
        Public Event GetValdevanIDsCompleted As GetValdevanIDsCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataSet in Result.
        ''' </summary>
        Public Event GetInsuredNameCompleted As GetInsuredNameCompletedEventHandler

        ''' <summary>
        ''' Its args expose a DataSet in Result.
        ''' </summary>
        Public Event GetMatchesForNameCompleted As GetMatchesForNameCompletedEventHandler

        ''' <summary>
        ''' The first argument to Invoke must equal this method's own name, because the base class
        ''' finds the SOAP action and namespaces through that method's attribute. Renaming the
        ''' method without changing the string breaks the call.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateUserToGetACID", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUserToGetACID(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String) As String
            ' Values are matched to the operation's parameters by position, so the array must keep
            ' the order of the signature. results(0) holds the return value.
            Dim results() As Object = Me.Invoke("ValidateUserToGetACID", New Object() {CompanyID, Userlogin, Password, ProductVersion})
            ' If results(0) is Nothing, the caller gets Nothing. A fault or transport failure is
            ' thrown by Invoke before this line runs, so the cast is reached only after a reply
            ' arrives.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' This overload passes Nothing as userState, so the call cannot later be cancelled by its
        ''' state object.
        ''' </summary>
        Public Overloads Sub ValidateUserToGetACIDAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String)
            ' Forwards to the five-argument overload, so both overloads share one completion
            ' delegate and one event.
            Me.ValidateUserToGetACIDAsync(CompanyID, Userlogin, Password, ProductVersion, Nothing)
        End Sub

        ''' <summary>
        ''' A userState that is not Nothing identifies the call for CancelAsync and comes back in
        ''' the event args. It must differ from the state of every other call still pending.
        ''' </summary>
        Public Overloads Sub ValidateUserToGetACIDAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String, ByVal userState As Object)
            ' The test stops the delegate from being rebuilt on every call. Without it, AddressOf
            ' would create a new delegate object each time.
            If (Me.ValidateUserToGetACIDOperationCompleted Is Nothing) Then
                ' The delegate is bound to this instance, so the completion runs the private
                ' handler of the same client that started the call.
                Me.ValidateUserToGetACIDOperationCompleted = AddressOf Me.OnValidateUserToGetACIDOperationCompleted
            End If
            ' The completion callback is posted through the synchronization context that is
            ' current at this point. A call started on the Windows Forms thread therefore reports
            ' back on that thread.
            Me.InvokeAsync("ValidateUserToGetACID", New Object() {CompanyID, Userlogin, Password, ProductVersion}, Me.ValidateUserToGetACIDOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' The base class runs this as the posted callback once the call has finished, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnValidateUserToGetACIDOperationCompleted(ByVal arg As Object)
            ' Testing the event's backing field skips building event args when no handler is
            ' attached.
            If (Not (Me.ValidateUserToGetACIDCompletedEvent) Is Nothing) Then
                ' arg is the InvokeCompletedEventArgs that the base class hands to the callback
                ' passed to InvokeAsync above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged. A failed call
                ' still raises the event, with Error set.
                RaiseEvent ValidateUserToGetACIDCompleted(Me, New ValidateUserToGetACIDCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same parameters as ValidateUserToGetACID, plus OutlookType sent as an Integer after
        ''' ProductVersion.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateUserToGetACID_2003_64bit", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUserToGetACID_2003_64bit(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String, ByVal OutlookType As Integer) As String
            ' OutlookType is boxed into the Object array and goes last; the positional order must
            ' match the signature.
            Dim results() As Object = Me.Invoke("ValidateUserToGetACID_2003_64bit", New Object() {CompanyID, Userlogin, Password, ProductVersion, OutlookType})
            ' Same cast as ValidateUserToGetACID: a Nothing in results(0) is returned as Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState. OutlookType is forwarded as given, with no range check on
        ''' this side.
        ''' </summary>
        Public Overloads Sub ValidateUserToGetACID_2003_64bitAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String, ByVal OutlookType As Integer)
            Me.ValidateUserToGetACID_2003_64bitAsync(CompanyID, Userlogin, Password, ProductVersion, OutlookType, Nothing)
        End Sub

        ''' <summary>
        ''' Same flow as ValidateUserToGetACIDAsync. It creates the callback once, then hands the
        ''' five values and userState to InvokeAsync, which returns without waiting for the reply.
        ''' </summary>
        Public Overloads Sub ValidateUserToGetACID_2003_64bitAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ProductVersion As String, ByVal OutlookType As Integer, ByVal userState As Object)
            If (Me.ValidateUserToGetACID_2003_64bitOperationCompleted Is Nothing) Then
                Me.ValidateUserToGetACID_2003_64bitOperationCompleted = AddressOf Me.OnValidateUserToGetACID_2003_64bitOperationCompleted
            End If
            ' The element order here must match the synchronous method above, since both target
            ' the same SOAP operation.
            Me.InvokeAsync("ValidateUserToGetACID_2003_64bit", New Object() {CompanyID, Userlogin, Password, ProductVersion, OutlookType}, Me.ValidateUserToGetACID_2003_64bitOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Called through the cached delegate. arg carries the outcome of one call, whose userState
        ''' tells the calls apart.
        ''' </summary>
        Private Sub OnValidateUserToGetACID_2003_64bitOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the outcome, including any error, is dropped here.
            If (Not (Me.ValidateUserToGetACID_2003_64bitCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged into the
                ' operation-specific args type.
                RaiseEvent ValidateUserToGetACID_2003_64bitCompleted(Me, New ValidateUserToGetACID_2003_64bitCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The attribute fixes the SOAP action, the request and response namespaces, literal use
        ''' and wrapped style, which together shape the request element. They must match the
        ''' service's description, or the request will not match what the server expects.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUpdateDetails", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdateDetails() As System.Data.DataTable
            ' New Object(-1) {} is a zero-length array, because this operation takes no
            ' parameters.
            Dim results() As Object = Me.Invoke("GetUpdateDetails", New Object(-1) {})
            ' If results(0) is Nothing, the cast passes Nothing on to the caller instead of an
            ' empty table.
            Return CType(results(0),System.Data.DataTable)
        End Function

        ''' <summary>
        ''' Starts the call with no userState, so it cannot be singled out by CancelAsync.
        ''' </summary>
        Public Overloads Sub GetUpdateDetailsAsync()
            Me.GetUpdateDetailsAsync(Nothing)
        End Sub

        ''' <summary>
        ''' userState stays on the client. It is not part of the request and only comes back in the
        ''' event args.
        ''' </summary>
        Public Overloads Sub GetUpdateDetailsAsync(ByVal userState As Object)
            If (Me.GetUpdateDetailsOperationCompleted Is Nothing) Then
                Me.GetUpdateDetailsOperationCompleted = AddressOf Me.OnGetUpdateDetailsOperationCompleted
            End If
            ' An empty array is still passed, because InvokeAsync expects a parameter array even
            ' when the operation takes none.
            Me.InvokeAsync("GetUpdateDetails", New Object(-1) {}, Me.GetUpdateDetailsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs on the context captured when GetUpdateDetailsAsync was called.
        ''' </summary>
        Private Sub OnGetUpdateDetailsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUpdateDetailsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataTable in Results is not read here. It is cast only when a handler reads
                ' Result.
                RaiseEvent GetUpdateDetailsCompleted(Me, New GetUpdateDetailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' A Sub rather than a Function, so the client reads no result from the response body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveMsgDisplay", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SaveMsgDisplay(ByVal flagShow As Boolean)
            ' The operation has no return value, so whatever Invoke returns is ignored.
            Me.Invoke("SaveMsgDisplay", New Object() {flagShow})
        End Sub

        ''' <summary>
        ''' flagShow is a Boolean value type, so it can never be Nothing. True or False is always
        ''' passed on.
        ''' </summary>
        Public Overloads Sub SaveMsgDisplayAsync(ByVal flagShow As Boolean)
            Me.SaveMsgDisplayAsync(flagShow, Nothing)
        End Sub

        ''' <summary>
        ''' Same lazy-callback pattern as the other Async methods, with a single Boolean in the
        ''' parameter array.
        ''' </summary>
        Public Overloads Sub SaveMsgDisplayAsync(ByVal flagShow As Boolean, ByVal userState As Object)
            If (Me.SaveMsgDisplayOperationCompleted Is Nothing) Then
                Me.SaveMsgDisplayOperationCompleted = AddressOf Me.OnSaveMsgDisplayOperationCompleted
            End If
            ' The result of InvokeAsync is not waited on. The outcome arrives only through
            ' SaveMsgDisplayCompleted.
            Me.InvokeAsync("SaveMsgDisplay", New Object() {flagShow}, Me.SaveMsgDisplayOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Unlike the other handlers, this one builds no operation-specific args type, because
        ''' SaveMsgDisplay has none.
        ''' </summary>
        Private Sub OnSaveMsgDisplayOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveMsgDisplayCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no result to carry, so the plain AsyncCompletedEventArgs is used.
                ' Handlers see only Error, Cancelled and UserState.
                RaiseEvent SaveMsgDisplayCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' GetInsuredName takes these same eight parameters in the same order, and both return a
        ''' DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFileClaimList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFileClaimList(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String) As System.Data.DataSet
            ' Eight values. UserID, ACID and RoleID are Integers and FileOrClaim is a Boolean, all
            ' boxed in place. A value moved to another slot of the same type would still compile.
            Dim results() As Object = Me.Invoke("GetFileClaimList", New Object() {CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber})
            ' A Nothing in results(0) reaches the caller as Nothing rather than an empty DataSet,
            ' so callers should test for it.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState. The eight values are forwarded in the same order.
        ''' </summary>
        Public Overloads Sub GetFileClaimListAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String)
            Me.GetFileClaimListAsync(CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber, Nothing)
        End Sub

        ''' <summary>
        ''' The nine-argument form. userState is the ninth and last argument and is kept apart from
        ''' the eight sent values.
        ''' </summary>
        Public Overloads Sub GetFileClaimListAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String, ByVal userState As Object)
            If (Me.GetFileClaimListOperationCompleted Is Nothing) Then
                Me.GetFileClaimListOperationCompleted = AddressOf Me.OnGetFileClaimListOperationCompleted
            End If
            ' The array must list the eight values in the same order as the synchronous method
            ' above.
            Me.InvokeAsync("GetFileClaimList", New Object() {CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber}, Me.GetFileClaimListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetFileClaimListCompleted, whose args hold the DataSet until a handler reads
        ''' Result.
        ''' </summary>
        Private Sub OnGetFileClaimListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFileClaimListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFileClaimListCompleted(Me, New GetFileClaimListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sixteen parameters in a fixed order. Swapping two of the String arguments would still
        ''' compile but send the values under the wrong names.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadAttachment", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadAttachment(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String) As Boolean
            ' Sixteen boxed values. ACID is the only Integer, and ReportDate is a Date that is
            ' boxed and serialized by the base class with everything else.
            Dim results() As Object = Me.Invoke("UploadAttachment", New Object() {CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType})
            ' If results(0) is Nothing, CType to Boolean yields False rather than throwing.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Forwards all sixteen values plus a Nothing userState.
        ''' </summary>
        Public Overloads Sub UploadAttachmentAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String)
            Me.UploadAttachmentAsync(CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType, Nothing)
        End Sub

        ''' <summary>
        ''' The seventeenth argument, userState, is not sent. It only identifies this call on the
        ''' client.
        ''' </summary>
        Public Overloads Sub UploadAttachmentAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String, ByVal userState As Object)
            If (Me.UploadAttachmentOperationCompleted Is Nothing) Then
                Me.UploadAttachmentOperationCompleted = AddressOf Me.OnUploadAttachmentOperationCompleted
            End If
            ' Same sixteen-element array as the synchronous method. A change to one of the two
            ' lists must be made to the other.
            Me.InvokeAsync("UploadAttachment", New Object() {CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType}, Me.UploadAttachmentOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UploadAttachmentCompleted. Any failure of the upload call reaches handlers
        ''' through e.Error, not as a thrown exception here.
        ''' </summary>
        Private Sub OnUploadAttachmentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadAttachmentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadAttachmentCompleted(Me, New UploadAttachmentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes the same sixteen parameters as UploadAttachment and differs only in returning an
        ''' Integer instead of a Boolean.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadAttachmentValdevan", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadAttachmentValdevan(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String) As Integer
            ' The array is identical to UploadAttachment's, so the same ordering rules apply.
            Dim results() As Object = Me.Invoke("UploadAttachmentValdevan", New Object() {CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType})
            ' If results(0) is Nothing, CType to Integer yields 0 rather than throwing.
            Return CType(results(0),Integer)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub UploadAttachmentValdevanAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String)
            Me.UploadAttachmentValdevanAsync(CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType, Nothing)
        End Sub

        ''' <summary>
        ''' Same sixteen values as the blocking form, plus userState.
        ''' </summary>
        Public Overloads Sub UploadAttachmentValdevanAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal InputDirectoryPath As String, ByVal OutputDirectoryPath As String, ByVal UploadOption As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal EmailSubject As String, ByVal EmailBodyOption As String, ByVal ReportFilename As String, ByVal ReportFileChecked As String, ByVal CheckedAttachments As String, ByVal ReportDate As Date, ByVal strEmailType As String, ByVal userState As Object)
            If (Me.UploadAttachmentValdevanOperationCompleted Is Nothing) Then
                Me.UploadAttachmentValdevanOperationCompleted = AddressOf Me.OnUploadAttachmentValdevanOperationCompleted
            End If
            ' Must keep the same element order as the synchronous method above.
            Me.InvokeAsync("UploadAttachmentValdevan", New Object() {CompanyID, Userlogin, Password, InputDirectoryPath, OutputDirectoryPath, UploadOption, ACID, FileClaimField, FileClaimValue, EmailSubject, EmailBodyOption, ReportFilename, ReportFileChecked, CheckedAttachments, ReportDate, strEmailType}, Me.UploadAttachmentValdevanOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UploadAttachmentValdevanCompleted, whose Result is read as an Integer.
        ''' </summary>
        Private Sub OnUploadAttachmentValdevanOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadAttachmentValdevanCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadAttachmentValdevanCompleted(Me, New UploadAttachmentValdevanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' ReportTypeID is sent as a String, while ReportId is an Integer. Keep the two distinct
        ''' when building the argument list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Valdevan_InsertUpdate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Valdevan_InsertUpdate(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal ReportTypeID As String, ByVal AdjusterEmailFlag As String, ByVal ReportId As Integer, ByVal IPAddress As String) As Boolean
            ' Ten values. ACID is fourth and ReportId ninth, both Integers, with String values in
            ' between.
            Dim results() As Object = Me.Invoke("Valdevan_InsertUpdate", New Object() {CompanyID, Userlogin, Password, ACID, FileClaimField, FileClaimValue, ReportTypeID, AdjusterEmailFlag, ReportId, IPAddress})
            ' A Nothing result converts to False, so the caller cannot tell a missing value from a
            ' returned False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub Valdevan_InsertUpdateAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal ReportTypeID As String, ByVal AdjusterEmailFlag As String, ByVal ReportId As Integer, ByVal IPAddress As String)
            Me.Valdevan_InsertUpdateAsync(CompanyID, Userlogin, Password, ACID, FileClaimField, FileClaimValue, ReportTypeID, AdjusterEmailFlag, ReportId, IPAddress, Nothing)
        End Sub

        ''' <summary>
        ''' userState follows IPAddress as the eleventh argument and is not sent.
        ''' </summary>
        Public Overloads Sub Valdevan_InsertUpdateAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal FileClaimField As String, ByVal FileClaimValue As String, ByVal ReportTypeID As String, ByVal AdjusterEmailFlag As String, ByVal ReportId As Integer, ByVal IPAddress As String, ByVal userState As Object)
            If (Me.Valdevan_InsertUpdateOperationCompleted Is Nothing) Then
                Me.Valdevan_InsertUpdateOperationCompleted = AddressOf Me.OnValdevan_InsertUpdateOperationCompleted
            End If
            ' Must keep the order of the synchronous method, since both map to the same wrapped
            ' request element.
            Me.InvokeAsync("Valdevan_InsertUpdate", New Object() {CompanyID, Userlogin, Password, ACID, FileClaimField, FileClaimValue, ReportTypeID, AdjusterEmailFlag, ReportId, IPAddress}, Me.Valdevan_InsertUpdateOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises Valdevan_InsertUpdateCompleted, whose Result is a Boolean.
        ''' </summary>
        Private Sub OnValdevan_InsertUpdateOperationCompleted(ByVal arg As Object)
            If (Not (Me.Valdevan_InsertUpdateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Valdevan_InsertUpdateCompleted(Me, New Valdevan_InsertUpdateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same attribute pattern. It names the GetReportTypeList action, and the method returns a
        ''' single DataTable.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetReportTypeList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetReportTypeList(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer) As System.Data.DataTable
            ' Four values: the three login strings and ACID.
            Dim results() As Object = Me.Invoke("GetReportTypeList", New Object() {CompanyID, Userlogin, Password, ACID})
            ' A Nothing result comes back as Nothing rather than an empty DataTable.
            Return CType(results(0),System.Data.DataTable)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetReportTypeListAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer)
            Me.GetReportTypeListAsync(CompanyID, Userlogin, Password, ACID, Nothing)
        End Sub

        ''' <summary>
        ''' The same four values plus userState.
        ''' </summary>
        Public Overloads Sub GetReportTypeListAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal userState As Object)
            If (Me.GetReportTypeListOperationCompleted Is Nothing) Then
                Me.GetReportTypeListOperationCompleted = AddressOf Me.OnGetReportTypeListOperationCompleted
            End If
            ' Same four-element array, in the same order as the synchronous method.
            Me.InvokeAsync("GetReportTypeList", New Object() {CompanyID, Userlogin, Password, ACID}, Me.GetReportTypeListOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetReportTypeListCompleted with the DataTable left uncast until Result is read.
        ''' </summary>
        Private Sub OnGetReportTypeListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetReportTypeListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetReportTypeListCompleted(Me, New GetReportTypeListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The whole DataSet, schema and rows, is serialized into the request body, so the request
        ''' grows with the number of rows.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteSourceDirectories", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteSourceDirectories(ByVal SourceDirectories As System.Data.DataSet) As Boolean
            ' The DataSet reference is placed in the array as it is. The base class serializes it
            ' when writing the request, so no separate copy is made here.
            Dim results() As Object = Me.Invoke("DeleteSourceDirectories", New Object() {SourceDirectories})
            ' A Nothing result converts to False.
            Return CType(results(0),Boolean)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub DeleteSourceDirectoriesAsync(ByVal SourceDirectories As System.Data.DataSet)
            Me.DeleteSourceDirectoriesAsync(SourceDirectories, Nothing)
        End Sub

        ''' <summary>
        ''' The request may be written after this method returns, so the DataSet should stay
        ''' unchanged until the completion event arrives.
        ''' </summary>
        Public Overloads Sub DeleteSourceDirectoriesAsync(ByVal SourceDirectories As System.Data.DataSet, ByVal userState As Object)
            If (Me.DeleteSourceDirectoriesOperationCompleted Is Nothing) Then
                Me.DeleteSourceDirectoriesOperationCompleted = AddressOf Me.OnDeleteSourceDirectoriesOperationCompleted
            End If
            ' A single-element array holding the DataSet reference.
            Me.InvokeAsync("DeleteSourceDirectories", New Object() {SourceDirectories}, Me.DeleteSourceDirectoriesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises DeleteSourceDirectoriesCompleted, whose Result is a Boolean.
        ''' </summary>
        Private Sub OnDeleteSourceDirectoriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteSourceDirectoriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteSourceDirectoriesCompleted(Me, New DeleteSourceDirectoriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Takes only login and password. Unlike most operations here, it sends no CompanyID.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetFTPConnectionSettings", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetFTPConnectionSettings(ByVal Userlogin As String, ByVal Password As String) As System.Data.DataSet
            ' Two values, login first and password second. Swapping them still compiles.
            Dim results() As Object = Me.Invoke("GetFTPConnectionSettings", New Object() {Userlogin, Password})
            ' A Nothing result reaches the caller as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetFTPConnectionSettingsAsync(ByVal Userlogin As String, ByVal Password As String)
            Me.GetFTPConnectionSettingsAsync(Userlogin, Password, Nothing)
        End Sub

        ''' <summary>
        ''' The same two values plus userState.
        ''' </summary>
        Public Overloads Sub GetFTPConnectionSettingsAsync(ByVal Userlogin As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetFTPConnectionSettingsOperationCompleted Is Nothing) Then
                Me.GetFTPConnectionSettingsOperationCompleted = AddressOf Me.OnGetFTPConnectionSettingsOperationCompleted
            End If
            ' Must keep login before password, as in the synchronous method.
            Me.InvokeAsync("GetFTPConnectionSettings", New Object() {Userlogin, Password}, Me.GetFTPConnectionSettingsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetFTPConnectionSettingsCompleted, whose Result is a DataSet.
        ''' </summary>
        Private Sub OnGetFTPConnectionSettingsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetFTPConnectionSettingsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetFTPConnectionSettingsCompleted(Me, New GetFTPConnectionSettingsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' No parameters. The version comes back as a String, and any comparison with a local
        ''' version is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetLatestVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetLatestVersion() As String
            ' The parameter array is empty because the operation takes no input.
            Dim results() As Object = Me.Invoke("GetLatestVersion", New Object(-1) {})
            ' A Nothing result is returned as Nothing, so callers comparing versions must allow
            ' for it.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetLatestVersionAsync()
            Me.GetLatestVersionAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState is taken, and it is not sent.
        ''' </summary>
        Public Overloads Sub GetLatestVersionAsync(ByVal userState As Object)
            If (Me.GetLatestVersionOperationCompleted Is Nothing) Then
                Me.GetLatestVersionOperationCompleted = AddressOf Me.OnGetLatestVersionOperationCompleted
            End If
            ' An empty parameter array, as in the synchronous method.
            Me.InvokeAsync("GetLatestVersion", New Object(-1) {}, Me.GetLatestVersionOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetLatestVersionCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetLatestVersionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetLatestVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetLatestVersionCompleted(Me, New GetLatestVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' OutlookType is the same Integer kind of value that is sent to
        ''' ValidateUserToGetACID_2003_64bit.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDownloadURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDownloadURL(ByVal OutlookType As Integer) As String
            ' A single boxed Integer.
            Dim results() As Object = Me.Invoke("GetDownloadURL", New Object() {OutlookType})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDownloadURLAsync(ByVal OutlookType As Integer)
            Me.GetDownloadURLAsync(OutlookType, Nothing)
        End Sub

        ''' <summary>
        ''' OutlookType plus userState. Only OutlookType is sent.
        ''' </summary>
        Public Overloads Sub GetDownloadURLAsync(ByVal OutlookType As Integer, ByVal userState As Object)
            If (Me.GetDownloadURLOperationCompleted Is Nothing) Then
                Me.GetDownloadURLOperationCompleted = AddressOf Me.OnGetDownloadURLOperationCompleted
            End If
            ' A one-element array, the same as the synchronous method's.
            Me.InvokeAsync("GetDownloadURL", New Object() {OutlookType}, Me.GetDownloadURLOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetDownloadURLCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetDownloadURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDownloadURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDownloadURLCompleted(Me, New GetDownloadURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' This operation and the three after it take no parameters and return one String. Any
        ''' splitting of that string is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBundlableAttachmentTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBundlableAttachmentTypes() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("GetBundlableAttachmentTypes", New Object(-1) {})
            ' A Nothing result is returned as Nothing, which callers should handle before
            ' splitting.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetBundlableAttachmentTypesAsync()
            Me.GetBundlableAttachmentTypesAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState is taken, and it is not sent.
        ''' </summary>
        Public Overloads Sub GetBundlableAttachmentTypesAsync(ByVal userState As Object)
            If (Me.GetBundlableAttachmentTypesOperationCompleted Is Nothing) Then
                Me.GetBundlableAttachmentTypesOperationCompleted = AddressOf Me.OnGetBundlableAttachmentTypesOperationCompleted
            End If
            ' Empty parameter array, as in the synchronous method.
            Me.InvokeAsync("GetBundlableAttachmentTypes", New Object(-1) {}, Me.GetBundlableAttachmentTypesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetBundlableAttachmentTypesCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetBundlableAttachmentTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBundlableAttachmentTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBundlableAttachmentTypesCompleted(Me, New GetBundlableAttachmentTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Attribute for GetDisAllowAttachmentTypes, with the same pattern as the other
        ''' parameterless String operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDisAllowAttachmentTypes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDisAllowAttachmentTypes() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("GetDisAllowAttachmentTypes", New Object(-1) {})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetDisAllowAttachmentTypesAsync()
            Me.GetDisAllowAttachmentTypesAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState is taken, and it is not sent.
        ''' </summary>
        Public Overloads Sub GetDisAllowAttachmentTypesAsync(ByVal userState As Object)
            If (Me.GetDisAllowAttachmentTypesOperationCompleted Is Nothing) Then
                Me.GetDisAllowAttachmentTypesOperationCompleted = AddressOf Me.OnGetDisAllowAttachmentTypesOperationCompleted
            End If
            ' Empty parameter array.
            Me.InvokeAsync("GetDisAllowAttachmentTypes", New Object(-1) {}, Me.GetDisAllowAttachmentTypesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetDisAllowAttachmentTypesCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetDisAllowAttachmentTypesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDisAllowAttachmentTypesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDisAllowAttachmentTypesCompleted(Me, New GetDisAllowAttachmentTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Attribute for GetIncludeEmailBodyIDs, another parameterless operation returning one
        ''' String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetIncludeEmailBodyIDs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetIncludeEmailBodyIDs() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("GetIncludeEmailBodyIDs", New Object(-1) {})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetIncludeEmailBodyIDsAsync()
            Me.GetIncludeEmailBodyIDsAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState is taken, and it is not sent.
        ''' </summary>
        Public Overloads Sub GetIncludeEmailBodyIDsAsync(ByVal userState As Object)
            If (Me.GetIncludeEmailBodyIDsOperationCompleted Is Nothing) Then
                Me.GetIncludeEmailBodyIDsOperationCompleted = AddressOf Me.OnGetIncludeEmailBodyIDsOperationCompleted
            End If
            ' Empty parameter array.
            Me.InvokeAsync("GetIncludeEmailBodyIDs", New Object(-1) {}, Me.GetIncludeEmailBodyIDsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetIncludeEmailBodyIDsCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetIncludeEmailBodyIDsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetIncludeEmailBodyIDsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetIncludeEmailBodyIDsCompleted(Me, New GetIncludeEmailBodyIDsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Attribute for GetValdevanIDs, the last of the four parameterless String operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetValdevanIDs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetValdevanIDs() As String
            ' Empty parameter array.
            Dim results() As Object = Me.Invoke("GetValdevanIDs", New Object(-1) {})
            ' A Nothing result is returned as Nothing.
            Return CType(results(0),String)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetValdevanIDsAsync()
            Me.GetValdevanIDsAsync(Nothing)
        End Sub

        ''' <summary>
        ''' Only userState is taken, and it is not sent.
        ''' </summary>
        Public Overloads Sub GetValdevanIDsAsync(ByVal userState As Object)
            If (Me.GetValdevanIDsOperationCompleted Is Nothing) Then
                Me.GetValdevanIDsOperationCompleted = AddressOf Me.OnGetValdevanIDsOperationCompleted
            End If
            ' Empty parameter array.
            Me.InvokeAsync("GetValdevanIDs", New Object(-1) {}, Me.GetValdevanIDsOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetValdevanIDsCompleted, whose Result is a String.
        ''' </summary>
        Private Sub OnGetValdevanIDsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetValdevanIDsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetValdevanIDsCompleted(Me, New GetValdevanIDsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns a DataSet. If results(0) is Nothing, the caller gets Nothing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetInsuredName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetInsuredName(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String) As System.Data.DataSet
            ' The same eight values, in the same order, as GetFileClaimList. Only the operation
            ' name differs.
            Dim results() As Object = Me.Invoke("GetInsuredName", New Object() {CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber})
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetInsuredNameAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String)
            Me.GetInsuredNameAsync(CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber, Nothing)
        End Sub

        ''' <summary>
        ''' The eight values plus userState.
        ''' </summary>
        Public Overloads Sub GetInsuredNameAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal UserID As Integer, ByVal ACID As Integer, ByVal RoleID As Integer, ByVal FileOrClaim As Boolean, ByVal FileClaimNumber As String, ByVal userState As Object)
            If (Me.GetInsuredNameOperationCompleted Is Nothing) Then
                Me.GetInsuredNameOperationCompleted = AddressOf Me.OnGetInsuredNameOperationCompleted
            End If
            ' Must keep the same order as the synchronous method.
            Me.InvokeAsync("GetInsuredName", New Object() {CompanyID, Userlogin, Password, UserID, ACID, RoleID, FileOrClaim, FileClaimNumber}, Me.GetInsuredNameOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetInsuredNameCompleted, whose Result is a DataSet.
        ''' </summary>
        Private Sub OnGetInsuredNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetInsuredNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetInsuredNameCompleted(Me, New GetInsuredNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Name and Type are sent exactly as given, with no trimming or checks on this side.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMatchesForName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMatchesForName(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal Name As String, ByVal Type As String) As System.Data.DataSet
            ' Six values. Name and Type are the fifth and sixth, both Strings, so swapping them
            ' still compiles.
            Dim results() As Object = Me.Invoke("GetMatchesForName", New Object() {CompanyID, Userlogin, Password, ACID, Name, Type})
            ' A Nothing result reaches the caller as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState.
        ''' </summary>
        Public Overloads Sub GetMatchesForNameAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal Name As String, ByVal Type As String)
            Me.GetMatchesForNameAsync(CompanyID, Userlogin, Password, ACID, Name, Type, Nothing)
        End Sub

        ''' <summary>
        ''' The six values plus userState.
        ''' </summary>
        Public Overloads Sub GetMatchesForNameAsync(ByVal CompanyID As String, ByVal Userlogin As String, ByVal Password As String, ByVal ACID As Integer, ByVal Name As String, ByVal Type As String, ByVal userState As Object)
            If (Me.GetMatchesForNameOperationCompleted Is Nothing) Then
                Me.GetMatchesForNameOperationCompleted = AddressOf Me.OnGetMatchesForNameOperationCompleted
            End If
            ' Must keep Name before Type, as in the synchronous method.
            Me.InvokeAsync("GetMatchesForName", New Object() {CompanyID, Userlogin, Password, ACID, Name, Type}, Me.GetMatchesForNameOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises GetMatchesForNameCompleted, whose Result is a DataSet.
        ''' </summary>
        Private Sub OnGetMatchesForNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMatchesForNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMatchesForNameCompleted(Me, New GetMatchesForNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Cancels only the pending call started with this same userState. That call's completion
        ''' event still fires, with Cancelled set.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Adds nothing to the base call. Through a base-class reference the base method is
            ' reached directly with the same effect.
            MyBase.CancelAsync(userState)
        End Sub

        ''' <summary>
        ''' Used by the constructor and the Url setter. It decides only from the host name and the
        ''' port, not from the scheme or the path.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing is treated as not local and returns false before any parsing happens.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' A missing address is never local, so the callers' credential logic treats it
                ' like a remote one.
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException, and
            ' the exception escapes from the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' A URL with no explicit port gets the scheme's default, such as 80 for http or 443
            ' for https. Those fall below 1024 and never count as local. The host is compared
            ' ordinally and without regard to case, so LOCALHOST matches but a loopback IP address
            ' does not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only when both the port and the host tests pass.
                Return true
            End If
            ' Any other host, or localhost on a port below 1024, ends here.
            Return false
        End Function
    End Class

    ''' <summary>
    ''' Signature that ValidateUserToGetACIDCompleted handlers must match. The sender is the client
    ''' that raised the event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ValidateUserToGetACIDCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserToGetACIDCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ValidateUserToGetACIDCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the array from InvokeCompletedEventArgs.Results. Only index 0 is ever read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly, such as the client's completion handler, can
        ''' build these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps the error, the cancel flag and the state, and uses them in
            ' RaiseExceptionIfNecessary.
            MyBase.New(exception, cancelled, userState)
            ' The array is stored by reference, not copied.
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String that the operation gave back.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Throws InvalidOperationException if the call was cancelled, and
                ' TargetInvocationException wrapping Error if it failed. It runs before indexing
                ' because a failed call may carry no results array.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element comes back as Nothing.
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for ValidateUserToGetACID_2003_64bitCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub ValidateUserToGetACID_2003_64bitCompletedEventHandler(ByVal sender As Object, ByVal e As ValidateUserToGetACID_2003_64bitCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class ValidateUserToGetACID_2003_64bitCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array from the finished call. Only element 0 is used.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built only by OnValidateUserToGetACID_2003_64bitOperationCompleted in the client.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, rethrowing a failure or cancellation first.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Must stay ahead of the index below for the same reason as in the other args
                ' types.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetUpdateDetailsCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetUpdateDetailsCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdateDetailsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetUpdateDetailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataTable.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetUpdateDetailsOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataTable, or Nothing if the service sent none.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Rethrows a failure or cancellation before any cast happens.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' No dedicated args type exists for this operation, so handlers get only Error, Cancelled and
    ''' UserState.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub SaveMsgDisplayCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

    ''' <summary>
    ''' Signature for GetFileClaimListCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetFileClaimListCompletedEventHandler(ByVal sender As Object, ByVal e As GetFileClaimListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFileClaimListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetFileClaimListOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataSet, or Nothing if none was sent.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for UploadAttachmentCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UploadAttachmentCompletedEventHandler(ByVal sender As Object, ByVal e As UploadAttachmentCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UploadAttachmentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the boxed Boolean.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnUploadAttachmentOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the Boolean result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows a failure or cancellation, so a failed upload never reads as a plain
                ' False here.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for UploadAttachmentValdevanCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub UploadAttachmentValdevanCompletedEventHandler(ByVal sender As Object, ByVal e As UploadAttachmentValdevanCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UploadAttachmentValdevanCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the boxed Integer.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnUploadAttachmentValdevanOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the Integer result.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' Rethrows a failure or cancellation first, so a failed call never reads as 0.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for Valdevan_InsertUpdateCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub Valdevan_InsertUpdateCompletedEventHandler(ByVal sender As Object, ByVal e As Valdevan_InsertUpdateCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class Valdevan_InsertUpdateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the boxed Boolean.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnValdevan_InsertUpdateOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the Boolean result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetReportTypeListCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetReportTypeListCompletedEventHandler(ByVal sender As Object, ByVal e As GetReportTypeListCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetReportTypeListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataTable.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetReportTypeListOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataTable, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataTable
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataTable)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for DeleteSourceDirectoriesCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub DeleteSourceDirectoriesCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteSourceDirectoriesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class DeleteSourceDirectoriesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the boxed Boolean.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnDeleteSourceDirectoriesOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the Boolean result.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                ' A Nothing element converts to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetFTPConnectionSettingsCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetFTPConnectionSettingsCompletedEventHandler(ByVal sender As Object, ByVal e As GetFTPConnectionSettingsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetFTPConnectionSettingsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetFTPConnectionSettingsOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataSet, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetLatestVersionCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetLatestVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetLatestVersionCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetLatestVersionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the version String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetLatestVersionOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the version String, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetDownloadURLCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetDownloadURLCompletedEventHandler(ByVal sender As Object, ByVal e As GetDownloadURLCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDownloadURLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetDownloadURLOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetBundlableAttachmentTypesCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetBundlableAttachmentTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetBundlableAttachmentTypesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetBundlableAttachmentTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetBundlableAttachmentTypesOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetDisAllowAttachmentTypesCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetDisAllowAttachmentTypesCompletedEventHandler(ByVal sender As Object, ByVal e As GetDisAllowAttachmentTypesCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetDisAllowAttachmentTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetDisAllowAttachmentTypesOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetIncludeEmailBodyIDsCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetIncludeEmailBodyIDsCompletedEventHandler(ByVal sender As Object, ByVal e As GetIncludeEmailBodyIDsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetIncludeEmailBodyIDsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetIncludeEmailBodyIDsOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetValdevanIDsCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetValdevanIDsCompletedEventHandler(ByVal sender As Object, ByVal e As GetValdevanIDsCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetValdevanIDsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the String.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetValdevanIDsOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the String result, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetInsuredNameCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetInsuredNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetInsuredNameCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetInsuredNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetInsuredNameOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataSet, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Rethrows a failure or cancellation first.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for GetMatchesForNameCompleted handlers.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Public Delegate Sub GetMatchesForNameCompletedEventHandler(ByVal sender As Object, ByVal e As GetMatchesForNameCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetMatchesForNameCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Results array. Element 0 holds the DataSet.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Built by OnGetMatchesForNameOperationCompleted.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>
        ''' Returns the DataSet, or Nothing.
        ''' </summary>
        Public ReadOnly Property Result() As System.Data.DataSet
            Get
                ' Rethrows a failure or cancellation first, as every Result getter here does.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),System.Data.DataSet)
            End Get
        End Property
    End Class

End Namespace
