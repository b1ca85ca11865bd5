Module Program
    ''' <summary>
    ''' Started by the add-in with the package URL and the update date it opens the update prompt;
    ''' with no argument it opens the attachment-grid test form.
    ''' </summary>
    Sub Main(ByVal args As String())
        Form1.RemoveLogFiles()
        If args.Length >= 2 Then
            Application.Run(New Form1(args(0), args(1)))
        Else
            Application.Run(New frmTest())
        End If
    End Sub
End Module
