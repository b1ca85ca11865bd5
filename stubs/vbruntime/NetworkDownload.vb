' Stand-in for one member of Visual Basic's run-time library, compiled into Update: not the library's
' own code. My.Computer.Network.DownloadFile with showUI True fails inside Mono's run-time (its progress
' dialog); this Network downloads as that member does, without the dialog.
Imports System.IO
Imports System.Net

Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network() As NetworkDownload
            Get
                Return New NetworkDownload()
            End Get
        End Property
    End Class

    Friend Class NetworkDownload
        Public Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            If Not overwrite AndAlso File.Exists(destinationFileName) Then
                Throw New IOException("The file '" & destinationFileName & "' already exists.")
            End If
            Dim request As WebRequest = WebRequest.Create(address)
            request.Timeout = connectionTimeout
            If userName <> "" Then
                request.Credentials = New NetworkCredential(userName, password)
            End If
            Using response As WebResponse = request.GetResponse(), source As Stream = response.GetResponseStream(), target As New FileStream(destinationFileName, FileMode.Create)
                source.CopyTo(target)
            End Using
        End Sub
    End Class
End Namespace
