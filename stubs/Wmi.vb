' Stand-in for WMI ("winmgmts:"), which this machine does not have: GetObject here shadows the
' VB runtime's for this program and answers the processor query with this machine's own id,
' read from /etc/machine-id.
Public Module Wmi

    Public Function GetObject(PathName As String) As Object
        If Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return Interaction.GetObject(PathName)
        End If
        Return New WmiService
    End Function

    Public Class WmiService
        Public Function ExecQuery(query As String) As List(Of Win32_Processor)
            Dim processors As New List(Of Win32_Processor)
            If query.EndsWith("Win32_Processor", StringComparison.OrdinalIgnoreCase) Then
                processors.Add(New Win32_Processor With {
                    .ProcessorId = IO.File.ReadAllText("/etc/machine-id").Trim().Substring(0, 16).ToUpperInvariant()})
            End If
            Return processors
        End Function
    End Class

    Public Class Win32_Processor
        Public Property ProcessorId As String
    End Class
End Module
