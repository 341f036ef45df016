' Stand-in for the browser control (System.Windows.Forms.WebBrowser): this machine has no
' browser engine, so Navigate fetches the page over HTTP and keeps its text.
Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Implements IDisposable

        Public Property DocumentText As String = ""

        Public Sub Navigate(urlString As String)
            Try
                Using client As New Net.WebClient
                    DocumentText = client.DownloadString(urlString)
                End Using
            Catch ex As Net.WebException
                DocumentText = ""
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
End Namespace
