' Small working replacement for the AutoUpdate library: Start(url) fetches an update XML such as
' <item><version>1.2.3.4</version><url>http://host/setup.exe</url></item>, compares its version with the program's
' and raises CheckForUpdateEvent; DownloadUpdate fetches the file it names into the temp folder and starts it.
' WebClient uses the default proxy, which Mono builds from the http_proxy environment variable.
Namespace AutoUpdate

    Public Class UpdateInfoEventArgs
        Inherits EventArgs

        Public Property IsUpdateAvailable As Boolean
        Public Property CurrentVersion As Version
        Public Property InstalledVersion As Version
    End Class

    Public Class AutoUpdate
        Private Shared downloadUrl As String

        Public Shared Event CheckForUpdateEvent(ByVal args As UpdateInfoEventArgs)

        ''' <summary>Checks in the background; the event is raised on the caller's UI thread when there is one,
        ''' with Nothing when the XML cannot be fetched or read.</summary>
        Public Shared Sub Start(ByVal url As String)
            Dim context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            Threading.ThreadPool.QueueUserWorkItem(
                Sub(state)
                    Dim args As UpdateInfoEventArgs = Check(url)
                    If context Is Nothing Then
                        RaiseEvent CheckForUpdateEvent(args)
                    Else
                        context.Post(Sub(s) RaiseEvent CheckForUpdateEvent(args), Nothing)
                    End If
                End Sub)
        End Sub

        Private Shared Function Check(ByVal url As String) As UpdateInfoEventArgs
            Try
                Dim document As New Xml.XmlDocument
                document.XmlResolver = Nothing
                Using client As New Net.WebClient
                    document.LoadXml(client.DownloadString(url))
                End Using
                Dim args As New UpdateInfoEventArgs
                args.CurrentVersion = New Version(document.SelectSingleNode("//item/version").InnerText.Trim())
                Dim entry As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
                args.InstalledVersion = If(entry Is Nothing, New Version(0, 0, 0, 0), entry.GetName().Version)
                args.IsUpdateAvailable = args.CurrentVersion > args.InstalledVersion
                downloadUrl = New Uri(New Uri(url), document.SelectSingleNode("//item/url").InnerText.Trim()).AbsoluteUri
                Return args
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Shared Sub DownloadUpdate()
            If downloadUrl Is Nothing Then Throw New InvalidOperationException("No update has been found to download.")
            Dim fileName As String = IO.Path.GetFileName(New Uri(downloadUrl).LocalPath)
            If fileName = "" Then fileName = "update"
            Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), fileName)
            Using client As New Net.WebClient
                client.DownloadFile(downloadUrl, path)
            End Using
            Diagnostics.Process.Start(path)
        End Sub
    End Class

End Namespace
