' Stand-in for the add-in's upload web service: not the service itself, a small SOAP 1.1
' document/literal server on HttpListener for the operations that the add-in calls. Its data is the
' plain file service.xml (users with their ACID, the latest version, the download file and the
' update date), read at every call; uploads are copied under uploads/<File|Claim>/<number> beside
' it, and files beside it are served under /download/.
'     mono UploadService.exe [service.xml]
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' Requests are handled one at a time, and each response is closed after handling, even when it
''' fails. A GET under /download/ returns the named file from beside the data file, or 404. Any
''' other request is read as SOAP: the first element in its Body selects the operation in Answer,
''' which takes its arguments from that element's tempuri children. The result is written as
''' OperationResponse/OperationResult; any exception becomes a soap:Server fault with status 500.
''' </summary>
Module Program
    Private Const Tempuri As String = "http://tempuri.org/"
    Private dataFile As String

    Sub Main(ByVal args As String())
        dataFile = Path.GetFullPath(If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "service.xml")))
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:49249/")
        listener.Start()
        Console.WriteLine("Upload service stand-in on http://localhost:49249/WebService/OutlookWebServices.asmx, data " & dataFile)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Serve(context)
            Catch ex As Exception
                Console.WriteLine(ex)
            Finally
                context.Response.Close()
            End Try
        Loop
    End Sub

    Private Sub Serve(ByVal context As HttpListenerContext)
        Dim localPath As String = context.Request.Url.AbsolutePath
        If context.Request.HttpMethod = "GET" AndAlso localPath.StartsWith("/download/") Then
            Dim file As String = Path.Combine(Path.GetDirectoryName(dataFile), Path.GetFileName(localPath))
            If Not IO.File.Exists(file) Then
                context.Response.StatusCode = 404
                Exit Sub
            End If
            Dim bytes As Byte() = IO.File.ReadAllBytes(file)
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Exit Sub
        End If
        Dim request As XElement = XDocument.Load(context.Request.InputStream).Descendants(XName.Get("Body", "http://schemas.xmlsoap.org/soap/envelope/")).Elements().First()
        Dim body As New MemoryStream()
        Using writer As XmlWriter = XmlWriter.Create(body)
            writer.WriteStartElement("soap", "Envelope", "http://schemas.xmlsoap.org/soap/envelope/")
            writer.WriteStartElement("soap", "Body", "http://schemas.xmlsoap.org/soap/envelope/")
            Try
                Dim result As Object = Answer(request.Name.LocalName, Function(name) CStr(request.Element(XName.Get(name, Tempuri))))
                writer.WriteStartElement(request.Name.LocalName & "Response", Tempuri)
                writer.WriteStartElement(request.Name.LocalName & "Result", Tempuri)
                If TypeOf result Is DataTable Then
                    ' As ASMX writes a DataTable: its own schema, then its diffgram.
                    CType(result, DataTable).WriteXmlSchema(writer)
                    CType(result, DataTable).WriteXml(writer, XmlWriteMode.DiffGram)
                ElseIf TypeOf result Is Boolean Then
                    writer.WriteString(XmlConvert.ToString(CBool(result)))
                Else
                    writer.WriteString(CStr(result))
                End If
                writer.WriteEndElement()
                writer.WriteEndElement()
            Catch ex As Exception
                context.Response.StatusCode = 500
                writer.WriteStartElement("soap", "Fault", "http://schemas.xmlsoap.org/soap/envelope/")
                writer.WriteElementString("faultcode", "soap:Server")
                writer.WriteElementString("faultstring", ex.Message)
                writer.WriteEndElement()
            End Try
            writer.WriteEndElement()
            writer.WriteEndElement()
        End Using
        Console.WriteLine(request.Name.LocalName & " -> " & context.Response.StatusCode)
        context.Response.ContentType = "text/xml; charset=utf-8"
        Dim data As Byte() = body.ToArray()
        context.Response.OutputStream.Write(data, 0, data.Length)
    End Sub

    ''' <summary>
    ''' The ACID of the user with this company, name and password, or 0.
    ''' </summary>
    Private Function Acid(ByVal data As XElement, ByVal company As String, ByVal user As String, ByVal password As String) As Integer
        For Each entry As XElement In data.Elements("User")
            If entry.@CompanyID = company AndAlso entry.@UserName = user AndAlso entry.@Password = password Then
                Return CInt(entry.@ACID)
            End If
        Next
        Return 0
    End Function

    Private Function Answer(ByVal operation As String, ByVal param As Func(Of String, String)) As Object
        Dim data As XElement = XDocument.Load(dataFile).Root
        Dim update As XElement = data.Element("Update")
        Select Case operation
            Case "ValidateUserToGetACID", "ValidateUserToGetACID_2003_64bit"
                Return CStr(Acid(data, param("CompanyID"), param("Userlogin"), param("Password")))
            Case "GetLatestVersion"
                Return update.@LatestVersion
            Case "GetDownloadURL"
                Return "http://localhost:49249/download/" & update.@DownloadFile
            Case "GetUpdateDetails"
                Dim table As New DataTable("UpdateDetails")
                table.Columns.Add("LatestVersion")
                table.Columns.Add("UpdateDate")
                table.Rows.Add(update.@LatestVersion, update.@UpdateDate)
                Return table
            Case "UploadAttachment"
                Dim source As String = param("InputDirectoryPath")
                If Acid(data, param("CompanyID"), param("Userlogin"), param("Password")) <> CInt(param("ACID")) OrElse CInt(param("ACID")) <= 0 OrElse Not Directory.Exists(source) Then
                    Return False
                End If
                Dim target As String = Path.Combine(Path.GetDirectoryName(dataFile), "uploads", param("FileClaimField"), param("FileClaimValue"), Path.GetFileName(source))
                Directory.CreateDirectory(target)
                For Each file As String In Directory.GetFiles(source)
                    IO.File.Copy(file, Path.Combine(target, Path.GetFileName(file)), True)
                Next
                Return True
        End Select
        Throw New NotSupportedException("Operation " & operation & " is not served by this stand-in.")
    End Function
End Module
