' Stand-in for the Windows shell's file association: Process.Start(document) in this program
' opens the document with the desktop's own viewer through xdg-open.
Public Class Process

    Public Shared Function Start(fileName As String) As System.Diagnostics.Process
        Dim document As String = fileName.Replace("\"c, IO.Path.DirectorySeparatorChar)
        If Not IO.File.Exists(document) Then Throw New IO.FileNotFoundException("File not found: " & document, document)
        Return System.Diagnostics.Process.Start("xdg-open", """" & document & """")
    End Function
End Class
