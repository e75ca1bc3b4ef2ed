''' <summary>
''' Downloads one file asynchronously from a URL and reports its progress and outcome as modFile
''' messages, optionally opening the file once it arrives. GetFile stores the request in
''' module-level fields before the download starts, and the WebClient event handlers read those
''' fields, together with the pending message in cMsg, when they fire later.
''' </summary>
Module modWEB
    Friend WC As System.Net.WebClient
    Friend cMsg As modFile.clsMsg

    Friend sURL As String = ""
    Friend sFile As String = ""
    Friend sPath As String = ""
    Friend bLaunch As Boolean = False
    Friend Sub GetFile(ByVal URL As String, ByVal SavePath As String, ByVal SaveFileName As String, ByVal Launch As Boolean)
        sURL = URL
        sPath = SavePath
        sFile = SaveFileName
        bLaunch = Launch
        SetupWC()
        DownloadFile()
    End Sub
    Private Function SetupWC() As String
        FinishWC()
        Try
            WC = New System.Net.WebClient()
        Catch ex As Exception
            SetupWC = "WebClient Error: " & ex.Message
            Exit Function
        End Try
        WC.Proxy = Nothing
        Return ""
    End Function
    ''' <summary>
    ''' Drops any existing client so that each download starts with a fresh one.
    ''' </summary>
    Private Sub FinishWC()
        If WC IsNot Nothing Then
            WC.Proxy = Nothing
            WC.Dispose()
            WC = Nothing
        End If
    End Sub
    Private Sub DownloadFile()
        Try
            WC = New System.Net.WebClient()
            AddHandler WC.DownloadProgressChanged, AddressOf DownloadProgressCallback
            AddHandler WC.DownloadFileCompleted, AddressOf DownloadFileComplete
            cMsg = modFile.AddMsg("Downloading " & sFile, modFile.eMsgTyp.PendingTask, True)
            ' The target path is a plain concatenation, so SavePath must end with a separator:
            ' "C:\dl\" & "a.zip" gives "C:\dl\a.zip".
            WC.DownloadFileAsync(New Uri(sURL), sPath & sFile)
        Catch ex As Exception
            modFile.AddMsg("Error downloading file: " & ex.Message, modFile.eMsgTyp.warn, True)
        End Try
    End Sub
    ''' <summary>
    ''' Cancellation and errors mark the pending message as failed and skip the attribute change and
    ''' launch; every path reaches Exiting and disposes the client.
    ''' </summary>
    Private Sub DownloadFileComplete(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If e.Cancelled Then
            modFile.AddMsgFailed(cMsg, cMsg.msg & " - Cancelled", True)
            GoTo Exiting
        End If
        If e.Error IsNot Nothing Then
            modFile.AddMsgFailed(cMsg, cMsg.msg & " - " & e.Error.Message, True)
            GoTo Exiting
        End If
        System.IO.File.SetAttributes(sPath & sFile, IO.FileAttributes.Normal)
        modFile.AddMsgComplete(cMsg, sFile & " - download complete", True)
        If bLaunch Then
            Try
                System.Diagnostics.Process.Start(sPath & sFile)
            Catch ex As Exception
                modFile.AddMsg("Error opening " & sFile & ": " & ex.Message, modFile.eMsgTyp.warn, True)
            End Try
        End If
Exiting:
        WC.Dispose()
    End Sub
    Private Sub DownloadProgressCallback(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        ' BytesReceived is shown in kilobytes with one decimal: 1536 bytes gives "1.5 kB", and
        ' 1048576 gives "1,024.0 kB".
        modFile.AddMsgStatus(cMsg, "Downloading " & sFile & " (" & (e.BytesReceived / 1024).ToString("#,0.0") & " kB)", True)
    End Sub
End Module
