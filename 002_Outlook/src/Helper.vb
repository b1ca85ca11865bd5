' Keeps process-wide state for an Outlook add-in in shared fields: session identity, upload
' options, FTP settings, form-open flags and folder paths. It also supplies file-based helpers
' built on that state. Each store ID is mapped to a sequential numbered store name, persisted in
' Store.xml inside the per-user public document folder; the Get/SaveSetting pair uses an
' appSettings layout and the Get/SaveSettingsNew pair uses a flat Store element. Settings are read
' from the add-in's own config file, dated log files are written and purged, the screen DPI is
' read, and a web proxy is built from ProxySetting.xml. The shared initializers run in textual
' order, so the first touch of the class resolves folders, creates the document folder and reads
' four proxy keys from config.
Imports System.Configuration
Imports System
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports Microsoft.Win32
Imports Extensibility
Imports WeOnlyDo.Client.FTP.Global
Imports WeOnlyDo.Client.FTP

Friend Class Helper

#Region "Declaring variables"
    ''' <summary>
    ''' Win32 imports used by GetDPI to borrow and return a screen device context.
    ''' </summary>
    Declare Function GetDC Lib "user32" (ByVal hWnd As System.Runtime.InteropServices.HandleRef) As IntPtr
    Declare Function GetDeviceCaps Lib "gdi32" (ByVal hdc As IntPtr, ByVal nIndex As Integer) As Integer
    Declare Function ReleaseDC Lib "user32" (ByVal hWnd As IntPtr, _
                                             ByVal hdc As IntPtr) As Integer


    Private Shared mUsername As String
    Private Shared mpassword As String
    Private Shared mCompanyID As String
    Private Shared mAcId As Integer
    Private Shared mRoleID As Integer
    Private Shared mUserID As Integer


    Private Shared mFileClaimList As DataSet
    Private Shared mApplicationObject As Object
    Private Shared mServiceURLDate As String
    Private Shared mFTPUploadDir As String

    Private Shared mFileClaim As Integer = 0
    Private Shared mUploadOption As Integer = 0
    Private Shared mIncludeAttachment As Boolean = True
    Private Shared mViewQueue As Boolean = False
    Private Shared mIsAddInFormOpen As Boolean = False
    Private Shared mIsQueueFormOpen As Boolean = False
    Private Shared mIncludeHeader As Boolean = False
    Private Shared mUploadEmailBody As Integer = 0
    Private Shared mFTPHost As String = ""
    Private Shared mFTPUserId As String = ""
    Private Shared mFTPPassword As String = ""
    Private Shared mFTPLicenceKey As String = ""
    ''' <summary>
    ''' Per-user folder under the all-users Documents folder, ending in OutlookAddIn and the Windows
    ''' user name; Store.xml, ProxySetting.xml and the log folder all live below it.
    ''' </summary>
    Private Shared mPublicDocumentFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\OutlookAddIn\" & Environment.UserName
    ''' <summary>
    ''' Folder of the executing assembly; GetConfigValueFromKey reads Outlook.dll.config from here.
    ''' </summary>
    Private Shared mAddInInstallFolder As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    ''' <summary>
    ''' Shared initializers run top to bottom, so mPublicDocumentFolder is already set when GetPath
    ''' runs here; GetPath also creates that folder as a side effect of the class being first used.
    ''' </summary>
    Private Shared mlogPath As String = GetPath() & "\log\"
    ''' <summary>
    ''' Empty means not yet measured; the SystemDPI getter fills it on first read.
    ''' </summary>
    Private Shared mSystemDPI As String = ""
#End Region

    Public Enum OutlookType
        Outlook2003 = 1
        Outlook32Bit = 2
        Outlook64Bit = 3
    End Enum

#Region "Variables for Prox Setting"
    ''' <summary>
    ''' These values are read from Outlook.dll.config when the class is initialized, which works
    ''' only because mAddInInstallFolder is declared and set above this point.
    ''' </summary>
    Shared proxyServer As String = Helper.GetConfigValueFromKey("ProxyServer")
    Shared proxyPort As String = Helper.GetConfigValueFromKey("ProxyPort")
    Shared proxyUserName As String = Helper.GetConfigValueFromKey("ProxyUserName")
    Shared proxyPassword As String = Helper.GetConfigValueFromKey("ProxyPassword")

    ''' <summary>
    ''' Set by SetProxyObject; stays Nothing until a complete ProxySetting.xml has been read.
    ''' </summary>
    Public Shared proxyObject As System.Net.IWebProxy

#End Region

    Public Shared Property ApplicationObject() As Object
        Get
            Return mApplicationObject
        End Get
        Set(ByVal value As Object)
            mApplicationObject = value
        End Set
    End Property
    Public Shared Property CompanyID() As String
        Get
            Return mCompanyID
        End Get
        Set(ByVal value As String)
            mCompanyID = value
        End Set
    End Property

    Public Shared Property Username() As String
        Get
            Return mUsername
        End Get
        Set(ByVal sUser As String)
            mUsername = sUser
        End Set
    End Property
    Public Shared Property Password() As String
        Get
            Return mpassword
        End Get
        Set(ByVal sPass As String)
            mpassword = sPass
        End Set
    End Property

    Public Shared Property AcId() As Integer
        Get
            Return mAcId
        End Get
        Set(ByVal value As Integer)
            mAcId = value
        End Set
    End Property

    Public Shared Property UserID() As Integer
        Get
            Return mUserID
        End Get
        Set(ByVal value As Integer)
            mUserID = value
        End Set
    End Property

    Public Shared Property RoleID() As Integer
        Get
            Return mRoleID
        End Get

        Set(ByVal value As Integer)
            mRoleID = value
        End Set
    End Property

    Public Shared Property FileClaim() As Integer
        Get
            Return mFileClaim
        End Get
        Set(ByVal value As Integer)
            mFileClaim = value
        End Set
    End Property
    Public Shared Property UploadOption() As Integer
        Get
            Return mUploadOption
        End Get
        Set(ByVal value As Integer)
            mUploadOption = value
        End Set
    End Property
    Public Shared Property IncludeAttachment() As Boolean
        Get
            Return mIncludeAttachment
        End Get
        Set(ByVal value As Boolean)
            mIncludeAttachment = value
        End Set
    End Property
    Public Shared Property FileClaimList() As DataSet
        Get
            Return mFileClaimList
        End Get
        Set(ByVal value As DataSet)
            mFileClaimList = value
        End Set
    End Property

    Public Shared Property ViewQueue() As Boolean
        Get
            Return mViewQueue
        End Get
        Set(ByVal value As Boolean)
            mViewQueue = value
        End Set
    End Property

    Public Shared Property IsAddInFormOpen() As Boolean
        Get
            Return mIsAddInFormOpen
        End Get
        Set(ByVal value As Boolean)
            mIsAddInFormOpen = value
        End Set
    End Property


    Public Shared Property IsQueueFormOpen() As Boolean
        Get
            Return mIsQueueFormOpen
        End Get
        Set(ByVal value As Boolean)
            mIsQueueFormOpen = value
        End Set
    End Property


    Public Shared Property UploadEmailBody() As Integer
        Get
            Return mUploadEmailBody
        End Get
        Set(ByVal value As Integer)
            mUploadEmailBody = value
        End Set
    End Property


    Public Shared Property IncludeHeader() As Boolean
        Get
            Return mIncludeHeader
        End Get
        Set(ByVal value As Boolean)
            mIncludeHeader = value
        End Set
    End Property

    Public Shared Property FTPLicenceKey() As String
        Get
            Return mFTPLicenceKey
        End Get
        Set(ByVal value As String)
            mFTPLicenceKey = value
        End Set
    End Property

    Public Shared Property FTPPassword() As String
        Get
            Return mFTPPassword
        End Get
        Set(ByVal value As String)
            mFTPPassword = value
        End Set
    End Property

    Public Shared Property FTPUserId() As String
        Get
            Return mFTPUserId
        End Get
        Set(ByVal value As String)
            mFTPUserId = value
        End Set
    End Property

    Public Shared Property FTPHost() As String
        Get
            Return mFTPHost
        End Get
        Set(ByVal value As String)
            mFTPHost = value
        End Set
    End Property
    Public Shared Property ServiceURLDate() As String
        Get
            Return mServiceURLDate
        End Get
        Set(ByVal value As String)
            mServiceURLDate = value
        End Set
    End Property

    Public Shared Property FTPUploadDir() As String
        Get
            Return mFTPUploadDir
        End Get
        Set(ByVal value As String)
            mFTPUploadDir = value
        End Set
    End Property

    ''' <summary>
    ''' Lazily caches the DPI on first read, so the device context is queried once; setting it to an
    ''' empty string forces a fresh measurement on the next read.
    ''' </summary>
    Public Shared Property SystemDPI() As String
        Get
            If mSystemDPI = "" Then
                mSystemDPI = GetDPI()
            End If
            Return mSystemDPI
        End Get
        Set(ByVal value As String)
            mSystemDPI = value
        End Set
    End Property


#Region "Log Variable"
    ''' <summary>
    ''' Shared writer and stream exist only during a WriteLog call; its Finally block closes them
    ''' and resets both to Nothing.
    ''' </summary>
    Shared ObjSw As StreamWriter = Nothing
    Shared Objfs As FileStream = Nothing

    Private Shared mACname As String = String.Empty
    Private Shared mUserFname As String = String.Empty
    Private Shared mUserLname As String = String.Empty
    Private Shared mEmailLogTo As String = String.Empty

    Private Shared mreppath As String = String.Empty
    Private Shared mreprootpath As String = String.Empty
    Private Shared mreprootpathE As String = String.Empty
    Private Shared msystemURL As String = String.Empty
    ''' <summary>
    ''' Created once, when the class is first initialized, and shared by every caller.
    ''' </summary>
    Public Shared SecurityManager1 As AddinExpress.Outlook.SecurityManager = New AddinExpress.Outlook.SecurityManager()

    Public Shared Property ACname() As String
        Get
            Return mACname
        End Get
        Set(ByVal value As String)
            mACname = value
        End Set
    End Property

    Public Shared Property UserFname() As String
        Get
            Return mUserFname
        End Get
        Set(ByVal value As String)
            mUserFname = value
        End Set
    End Property

    Public Shared Property UserLname() As String
        Get
            Return mUserLname
        End Get
        Set(ByVal value As String)
            mUserLname = value
        End Set
    End Property

    Public Shared Property EmailLogTo() As String
        Get
            Return mEmailLogTo
        End Get
        Set(ByVal value As String)
            mEmailLogTo = value
        End Set
    End Property

    Public Shared Property reppath() As String
        Get
            Return mreppath
        End Get
        Set(ByVal value As String)
            mreppath = value
        End Set
    End Property

    Public Shared Property reprootpath() As String
        Get
            Return mreprootpath
        End Get
        Set(ByVal value As String)
            mreprootpath = value
        End Set
    End Property


    Public Shared Property reprootpathE() As String
        Get
            Return mreprootpathE
        End Get
        Set(ByVal value As String)
            mreprootpathE = value
        End Set
    End Property

    Public Shared Property systemURL() As String
        Get
            Return msystemURL
        End Get
        Set(ByVal value As String)
            msystemURL = value
        End Set
    End Property

#End Region

    Private Shared mIsNameListFormOpen As Boolean = False
    ''' <summary>
    ''' Default pattern is month/day/year until a caller replaces it.
    ''' </summary>
    Private Shared mDateFormat As String = "MM/dd/yyyy"
    Public Shared Property IsNameListFormOpen() As Boolean
        Get
            Return mIsNameListFormOpen
        End Get
        Set(ByVal value As Boolean)
            mIsNameListFormOpen = value
        End Set
    End Property

    Public Shared Property DateFormat() As String
        Get
            Return mDateFormat
        End Get
        Set(ByVal value As String)
            mDateFormat = value
        End Set
    End Property

    Public Shared Property PublicDocumentFolder() As String
        Get
            Return mPublicDocumentFolder
        End Get
        Set(ByVal value As String)
            mPublicDocumentFolder = value
        End Set
    End Property

    Public Shared Property AddInInstallFolder() As String
        Get
            Return mAddInInstallFolder
        End Get
        Set(ByVal value As String)
            mAddInInstallFolder = value
        End Set
    End Property

    ''' <summary>
    ''' Reads Store.xml as a mapped configuration file and returns "Store" plus the number stored
    ''' under strStoreID. An unknown ID gets the next number, which is the value of the last key
    ''' plus one, and that number is saved through SaveSetting. Example: with keys A=1 and B=2, an
    ''' unknown ID C is saved as 3 and "Store3" is returned.
    ''' </summary>
    Public Shared Function GetStroreLocation(ByVal strStoreID As String) As String
        Dim configFile As System.Configuration.Configuration
        Dim configFileName As String
        Dim fileMap As System.Configuration.ExeConfigurationFileMap
        Dim strLocation As String = ""
        Dim i As Integer
        Dim blnFound As Boolean = False
        Dim KeyValues As String()

        configFileName = Helper.PublicDocumentFolder & "\Store.xml"
        fileMap = New System.Configuration.ExeConfigurationFileMap()
        fileMap.ExeConfigFilename = configFileName
        configFile = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(fileMap, System.Configuration.ConfigurationUserLevel.None)

        KeyValues = configFile.AppSettings.Settings.AllKeys
        If configFile.AppSettings.Settings.Count >= 1 Then
            ' No early exit: every key is compared, so if the same key were present more than
            ' once, the last match would win.
            For i = 0 To configFile.AppSettings.Settings.Count - 1
                If configFile.AppSettings.Settings(KeyValues(i)).Key = strStoreID Then
                    strLocation = "Store" & configFile.AppSettings.Settings(KeyValues(i)).Value.ToString
                    blnFound = True
                End If
            Next
        End If

        If Not blnFound Then
            If configFile.AppSettings.Settings.Count = 0 Then
                SaveSetting(strStoreID, 1)
                strLocation = "Store1"
            Else
                If KeyValues.Length = 0 Then
                    SaveSetting(strStoreID, 1)
                    strLocation = "Store" & 1
                Else
                    ' Numbering follows the last key in file order, not the largest value, so the
                    ' sequence depends on entries being appended in ascending order.
                    SaveSetting(strStoreID, CInt(configFile.AppSettings.Settings(KeyValues(configFile.AppSettings.Settings.Count - 1)).Value) + 1)
                    ' In VB, & binds more loosely than +, so the number is incremented before
                    ' concatenation: a last value of 2 yields "Store3" rather than "Store21".
                    strLocation = "Store" & CInt(configFile.AppSettings.Settings(KeyValues(configFile.AppSettings.Settings.Count - 1)).Value) + 1
                End If
            End If
        End If

        Return strLocation
    End Function

    ''' <summary>
    ''' Reads the flat Store.xml format through DataSet inference. The Store element becomes a
    ''' single table with one row and one "_"-prefixed column per store ID. The method returns
    ''' lowercase "store" plus the stored number. An unknown ID gets the last column's value plus
    ''' one, saved through SaveSettingsNew. If the file does not exist, the method creates it with
    ''' the value 1 and returns "store1".
    ''' </summary>
    Public Shared Function GetStroreLocationNew(ByVal strStoreID As String) As String
        Dim ds As DataSet
        Dim dt As DataTable
        Dim strLocation As String = ""
        Dim blnFound As Boolean = False

        ds = New DataSet()
        dt = New DataTable()
        Dim path As String = Helper.PublicDocumentFolder & "\Store.xml"

        If IO.File.Exists(path) Then
            ds.ReadXml(path)
            dt = ds.Tables(0)
            For Each dr As DataRow In dt.Rows
                ' The "_" prefix must match the one SaveSettingsNew writes; otherwise an existing
                ' ID is never found and a fresh number is assigned.
                If dr.Table.Columns("_" & strStoreID) IsNot Nothing Then
                    strLocation = "store" & dr("_" & strStoreID).ToString

                    blnFound = True
                End If
            Next
        End If

        If Not blnFound Then
            If IO.File.Exists(path) Then
                ' The cell comes back as a string; late-bound + converts it to a number, so "2" +
                ' 1 gives 3 and the new ID is saved as 3.
                SaveSettingsNew(strStoreID, CInt(dt.Rows(0)(dt.Columns.Count - 1) + 1))
                ' Val turns the same sum into the digits appended to the name, so the returned
                ' name agrees with the saved value, for example "store3".
                strLocation = "store" & Val(dt.Rows(0)(dt.Columns.Count - 1) + 1).ToString
            Else
                SaveSettingsNew(strStoreID, 1)
                strLocation = "store1"
            End If
        End If

        Return strLocation
    End Function

    ''' <summary>
    ''' Creates or updates an appSettings add entry in Store.xml, then saves the file. Any failure,
    ''' including a missing file, is reported in a critical message box rather than thrown.
    ''' </summary>
    Public Shared Sub SaveSetting(ByVal key As String, ByVal value As Integer)
        Try
            Dim XDoc As New XmlDocument
            ' With no resolver, loading does not fetch external DTDs or entities referenced by the
            ' file.
            XDoc.XmlResolver = Nothing
            Dim configXMLPath As String = Helper.PublicDocumentFolder & "\Store.xml"

            'Load the xml config file.   
            XDoc.Load(configXMLPath)

            'Attempt to resolve directly to the application settings 
            'section.   
            Dim configElement As XmlElement = CType(XDoc.DocumentElement.SelectSingleNode("/configuration/appSettings/add[@key=""" & key & """]"), XmlElement)

            'If the correct <add> node is found, change the value.   
            If Not (configElement Is Nothing) Then
                ' The entry already exists, so only its value attribute is overwritten and its
                ' position in the file is kept.
                configElement.Attributes.GetNamedItem("value").Value = value.ToString
            Else

                'The <add> node was not found, so we start creating it.   
                configElement = XDoc.CreateElement("add")
                'First, set the values for the two attributes.   
                configElement.SetAttribute("key", key)
                configElement.SetAttribute("value", value.ToString)
                'Next, resolve to the parent element and append the new   
                'child element we just created.   

                Dim parentElement As Xml.XmlNode = XDoc.DocumentElement.SelectSingleNode("/configuration/appSettings")
                ' If the appSettings section is absent, the new element is never attached, yet the
                ' document is still saved unchanged.
                If Not (parentElement Is Nothing) Then
                    parentElement.AppendChild(configElement)
                End If
            End If

            'Save the document.   
            XDoc.Save(configXMLPath)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "AS.SaveSetting")
        End Try
    End Sub

    ''' <summary>
    ''' Adds a "_"-prefixed child holding the number to the Store element of Store.xml. A missing
    ''' file is created with that one child, written in the system default encoding. If the key
    ''' already exists, nothing is written, so an existing value is never changed here. Errors are
    ''' logged through WriteLog instead of being shown.
    ''' </summary>
    Public Shared Sub SaveSettingsNew(ByVal key As String, ByVal value As Integer)
        Dim xmlWriter As XmlTextWriter
        Dim strLocation As String = ""
        Dim ds As DataSet
        Dim dt As DataTable
        ds = New DataSet()
        dt = New DataTable()
        Try
            Dim path As String = Helper.PublicDocumentFolder & "\Store.xml"

            If Not IO.File.Exists(path) Then
                ' Flush pushes the new document to disk, and the Finally block closes the writer;
                ' the writer stays Nothing on the path where the file already exists.
                xmlWriter = New XmlTextWriter(path, System.Text.Encoding.Default)
                xmlWriter.WriteStartDocument()
                xmlWriter.WriteStartElement("Store")
                xmlWriter.WriteElementString("_" & key, value)
                xmlWriter.WriteEndElement()
                xmlWriter.Flush()
            Else
                ds.ReadXml(path)
                dt = ds.Tables(0)
                ' DataSet inference is used only as an existence test; the actual append uses
                ' XmlDocument so that the existing elements and their order are kept.
                If dt.Columns("_" & key) Is Nothing Then
                    Dim XDoc As New XmlDocument
                    XDoc.XmlResolver = Nothing
                    Dim configXMLPath As String = Helper.PublicDocumentFolder & "\Store.xml"
                    Dim configElement As XmlElement

                    'Load the xml config file.   
                    XDoc.Load(configXMLPath)
                    configElement = XDoc.CreateElement("_" & key)
                    configElement.InnerText = value.ToString
                    Dim parentElement As Xml.XmlNode = XDoc.DocumentElement.SelectSingleNode("/Store")
                    If Not (parentElement Is Nothing) Then
                        parentElement.AppendChild(configElement)
                    End If
                    XDoc.Save(configXMLPath)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.Message, "SaveSettingsNew")
        Finally
            If (xmlWriter IsNot Nothing) Then
                xmlWriter.Close()
            End If
            xmlWriter = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Opens Outlook.dll.config from the install folder and returns the appSettings value for key,
    ''' or an empty string when the key is absent. Like GetStroreLocation it scans every entry, so a
    ''' repeated key yields its last value.
    ''' </summary>
    Public Shared Function GetConfigValueFromKey(ByVal key As String) As String
        Dim configFile As System.Configuration.Configuration
        Dim configFileName As String
        Dim fileMap As System.Configuration.ExeConfigurationFileMap
        Dim strLocation As String = ""
        Dim i As Integer
        Dim blnFound As Boolean = False
        Dim KeyValues As String()
        Dim ReqValue As String = ""

        configFileName = Helper.AddInInstallFolder & "\Outlook.dll.config"
        fileMap = New System.Configuration.ExeConfigurationFileMap()
        fileMap.ExeConfigFilename = configFileName
        configFile = System.Configuration.ConfigurationManager.OpenMappedExeConfiguration(fileMap, System.Configuration.ConfigurationUserLevel.None)

        KeyValues = configFile.AppSettings.Settings.AllKeys
        If configFile.AppSettings.Settings.Count >= 1 Then
            For i = 0 To configFile.AppSettings.Settings.Count - 1
                If configFile.AppSettings.Settings(KeyValues(i)).Key = key Then
                    ReqValue = configFile.AppSettings.Settings(KeyValues(i)).Value.ToString
                End If
            Next
        End If

        Return ReqValue
    End Function

    ''' <summary>
    ''' Resolves the local host name and returns the textual form of the last address in its address
    ''' list. An empty list skips the loop and returns an empty string.
    ''' </summary>
    Public Shared Function GetIPAddress() As String
        Dim strHostName, strIPAddress As String
        Dim i As Integer
        Dim strIPAddress1() As Net.IPAddress
        Dim ipEntry As Net.IPHostEntry

        strHostName = System.Net.Dns.GetHostName()
        strIPAddress = ""

        ipEntry = System.Net.Dns.GetHostByName(strHostName)
        strIPAddress1 = ipEntry.AddressList

        For i = 0 To strIPAddress1.GetUpperBound(0)
            strIPAddress = strIPAddress1(i).ToString
        Next
        Return strIPAddress
    End Function

    ''' <summary>
    ''' Returns PublicDocumentFolder and creates it first if it does not exist, so callers can build
    ''' child paths without checking.
    ''' </summary>
    Public Shared Function GetPath() As String
        Dim strPath As String = PublicDocumentFolder
        If Not System.IO.Directory.Exists(strPath) Then
            System.IO.Directory.CreateDirectory(strPath)
        End If
        Return strPath
    End Function


    ''' <summary>
    ''' Appends the message, plus an optional second line, to a per-day log file named day-month
    ''' abbreviation-year .txt under the log folder; the month text follows the current culture. The
    ''' file is opened without sharing, so a concurrent open makes the call fail, and every
    ''' exception is swallowed silently.
    ''' </summary>
    Public Shared Sub WriteLog(ByVal sMessage As String, Optional ByVal sMessagestackTrace As String = "")
        Try
            If Not System.IO.Directory.Exists(mlogPath) Then
                System.IO.Directory.CreateDirectory(mlogPath)
            End If
            Dim pathExt As String = mlogPath & Format(Now.Date, "dd-MMM-yyyy") & ".txt"

            Objfs = New FileStream(pathExt, FileMode.OpenOrCreate, FileAccess.Write, FileShare.None)
            ObjSw = New StreamWriter(Objfs)
            ' OpenOrCreate starts at offset zero, so seeking to the end is what makes each write
            ' append instead of overwriting earlier entries.
            ObjSw.BaseStream.Seek(0, SeekOrigin.End)
            ObjSw.WriteLine(sMessage)

            If sMessagestackTrace <> "" Then
                ObjSw.WriteLine(sMessagestackTrace)
            End If
        Catch ex As Exception

        Finally
            If Not ObjSw Is Nothing Then
                ' AutoFlush is set before Close so any buffered text is written out before the
                ' stream is released.
                ObjSw.AutoFlush = True
                ObjSw.Close()
                ObjSw.Dispose()
            End If
            If Not Objfs Is Nothing Then
                Objfs.Close()
                Objfs.Dispose()
            End If
            ObjSw = Nothing
            Objfs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Reports whether today's log file can be opened for exclusive write. Any exception, not only
    ''' a sharing violation, returns True. OpenOrCreate also creates an empty file when none exists.
    ''' </summary>
    Private Shared Function IsFileLocked() As Boolean
        Dim file As System.IO.FileStream = Nothing
        Try
            If Not System.IO.Directory.Exists(mlogPath) Then
                System.IO.Directory.CreateDirectory(mlogPath)
            End If
            Dim pathExt As String = mlogPath & Format(Now.Date, "dd-MMM-yyyy") & ".txt"
            file = System.IO.File.Open(pathExt, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write, System.IO.FileShare.None)
        Catch ex As Exception
            Return True
        Finally
            If file IsNot Nothing Then
                file.Close()
                file.Dispose()
                file = Nothing
            End If
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Deletes log files whose creation date is 15 or more calendar days before today. A file
    ''' created 15 days ago gives DateDiff 15 and is removed; one created 14 days ago is kept.
    ''' Errors, such as a missing log folder, are logged with time, source and stack trace, and
    ''' WriteLog recreates the folder.
    ''' </summary>
    Public Shared Sub RemoveLogFiles()
        Dim lstFiles() As String
        Dim sFile As String
        Try
            lstFiles = Directory.GetFiles(GetPath() & "\log")
            For Each sFile In lstFiles
                If DateDiff(DateInterval.Day, System.IO.File.GetCreationTime(sFile).Date, Now.Date) >= 15 Then
                    System.IO.File.Delete(sFile)
                End If
            Next
        Catch ex As Exception
            Helper.WriteLog(vbCrLf & Now & vbCrLf & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace, "")
        End Try
    End Sub

    ''' <summary>
    ''' Borrows the screen device context, since a null window handle refers to the whole screen,
    ''' and returns its horizontal DPI as text, for example "96" at standard scaling.
    ''' </summary>
    Private Shared Function GetDPI() As String
        Dim lDC As IntPtr
        Dim moGraphics As Drawing.Graphics
        lDC = GetDC(Nothing)
        moGraphics = Drawing.Graphics.FromHdc(lDC)
        GetDPI = moGraphics.DpiX.ToString
        ' The Graphics object wraps the device context, so it is disposed before the context is
        ' handed back with ReleaseDC.
        moGraphics.Dispose()
        ReleaseDC(IntPtr.Zero, lDC)
    End Function

    ''' <summary>
    ''' Builds proxyObject from the first row of the ProxySetting table in ProxySetting.xml. A
    ''' missing file clears proxyObject to Nothing. If the file exists but any of server, port, user
    ''' name or password is blank, proxyObject keeps whatever value it already had.
    ''' </summary>
    Public Shared Sub SetProxyObject()
        Dim sFile As String = PublicDocumentFolder & "\ProxySetting.xml"
        If System.IO.File.Exists(sFile) Then
            Dim ds As DataSet = New DataSet
            Dim dt As DataTable = New DataTable()
            ds.ReadXml(sFile)
            dt = ds.Tables("ProxySetting")

            ' All four values must be non-blank; And evaluates every operand rather than
            ' short-circuiting, and each field is trimmed before the comparison.
            If Not dt.Rows(0)("ProxyServer").ToString.Trim = "" And _
            Not dt.Rows(0)("ProxyPort").ToString.Trim = "" And _
            Not dt.Rows(0)("ProxyUserName").ToString.Trim = "" And _
            Not dt.Rows(0)("ProxyPassword").ToString.Trim = "" Then

                Dim portM As Integer = CInt(dt.Rows(0)("ProxyPort"))
                ' The port is converted with CInt, so a non-numeric port throws; there is no Try
                ' here, so that error, like a missing table or row, reaches the caller.
                proxyObject = New System.Net.WebProxy(dt.Rows(0)("ProxyServer").ToString(), CInt(dt.Rows(0)("ProxyPort")))
                proxyObject.Credentials = New System.Net.NetworkCredential(dt.Rows(0)("ProxyUserName").ToString(), dt.Rows(0)("ProxyPassword").ToString())
            End If
        Else
            proxyObject = Nothing
        End If
    End Sub
End Class
