Namespace ProcessManager
    ''' <summary>
    ''' One running program, named by its file name as the phone lists it (e.g. "Biotouch.exe").
    ''' </summary>
    Public Class Process
        Private m_process As System.Diagnostics.Process
        Private m_fileName As String

        Private Sub New(ByVal proc As System.Diagnostics.Process, ByVal fileName As String)
            m_process = proc
            m_fileName = fileName
        End Sub

        ''' <summary>
        ''' The programs running now. One that ends while the list is read is left out.
        ''' </summary>
        Public Shared Function GetProcesses() As Process()
            Dim list As New List(Of Process)
            For Each proc As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
                Try
                    list.Add(New Process(proc, proc.ProcessName & ".exe"))
                Catch ex As InvalidOperationException
                End Try
            Next
            Return list.ToArray()
        End Function

        Public Overrides Function ToString() As String
            Return m_fileName
        End Function

        Public Sub Kill()
            m_process.Kill()
        End Sub
    End Class
End Namespace
