' Stand-in for the AutoUpdater.NET update checker, which can't be had here. In the background it
' reads the update file at the given address (its <version> and <url>); where that version is newer
' than the running program's, it asks the user and opens the download address. A file that can't
' be read ends the check silently.
Imports System.Xml

Namespace AutoUpdaterDotNET
    Public Class AutoUpdater
        Public Shared Sub Start(ByVal appCastURL As String)
            Dim ui As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
            Dim program As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly()
            Threading.ThreadPool.QueueUserWorkItem(
                Sub(state As Object)
                    Try
                        Dim update As New XmlDocument()
                        update.Load(appCastURL)
                        Dim latest As New Version(update.SelectSingleNode("//version").InnerText.Trim())
                        Dim download As String = update.SelectSingleNode("//url").InnerText.Trim()
                        If latest > program.GetName().Version Then
                            ui.Post(Sub(s As Object)
                                        If MessageBox.Show("Version " & latest.ToString() & " of this program is available. Do you want to download it now?",
                                                           "Update Available", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                            Process.Start(download)
                                        End If
                                    End Sub, Nothing)
                        End If
                    Catch ex As Exception
                        ' No update file, no update.
                    End Try
                End Sub)
        End Sub
    End Class
End Namespace
