Imports System.Threading

Public Class ProcessTests
    ''' <summary>A running program of the given file name (a copy of sleep).</summary>
    Private Shared Function StartProgram(ByVal name As String) As Diagnostics.Process
        Dim exe As String = Path.Combine(Path.GetTempPath(), name)
        File.Copy("/bin/sleep", exe, True)
        Diagnostics.Process.Start("chmod", "+x " & exe).WaitForExit()
        Dim p As Diagnostics.Process = Diagnostics.Process.Start(exe, "60")
        Thread.Sleep(200)
        Return p
    End Function

    Private Shared Sub EndAll(ByVal programs() As Diagnostics.Process)
        For Each p As Diagnostics.Process In programs
            If Not p.HasExited Then p.Kill()
        Next
    End Sub

    <Fact>
    Sub KillProcessIfRunningEndsTheProgramNamedByItsFileNameAndLeavesOthers()
        Dim target As Diagnostics.Process = StartProgram("Biotouch")
        Dim other As Diagnostics.Process = StartProgram("Bystander")
        Try
            Assert.True(main.killProcessIfRunning("BIOTOUCH.exe"))
            Assert.True(target.WaitForExit(5000))
            Assert.False(other.HasExited)
            Assert.False(main.killProcessIfRunning("Biotouch.exe"))
        Finally
            EndAll({target, other})
        End Try
    End Sub

    <Fact>
    Sub KillGarnoliaProcessesEndsBtoProgramsOnly()
        Dim programs() As Diagnostics.Process = {StartProgram("bto_initial"), StartProgram("BTO_face"), StartProgram("Bystander")}
        Try
            Assert.True(main.killGarnoliaProcesses())
            Assert.True(programs(0).WaitForExit(5000))
            Assert.True(programs(1).WaitForExit(5000))
            Assert.False(programs(2).HasExited)
        Finally
            EndAll(programs)
        End Try
    End Sub
End Class
