''' <summary>
''' Runs the kill helpers against copies of sleep started under chosen names, outside Ui.Run because
''' no form is needed; EndAll in Finally removes any process left running.
''' </summary>
Public Class ProcessTests
    <Fact>
    Sub KillProcessIfRunningEndsTheProgramNamedByItsFileNameAndLeavesOthers()
        Dim target As Diagnostics.Process = Phone.StartProgram("Biotouch")
        Dim other As Diagnostics.Process = Phone.StartProgram("Bystander")
        Try
            ' The test expects the match to ignore case and the .exe ending, and the call to
            ' return True once the process is killed.
            Assert.True(main.killProcessIfRunning("BIOTOUCH.exe"))
            Assert.True(target.WaitForExit(5000))
            Assert.False(other.HasExited)
            ' With the process already gone, the same call returns False.
            Assert.False(main.killProcessIfRunning("Biotouch.exe"))
        Finally
            Phone.EndAll({target, other})
        End Try
    End Sub

    <Fact>
    Sub KillGarnoliaProcessesEndsBtoProgramsOnly()
        ' Two names start with bto_ in different cases, and a third does not; only the first two
        ' should be ended.
        Dim programs() As Diagnostics.Process = {Phone.StartProgram("bto_initial"), Phone.StartProgram("BTO_face"), Phone.StartProgram("Bystander")}
        Try
            Assert.True(main.killGarnoliaProcesses())
            Assert.True(programs(0).WaitForExit(5000))
            Assert.True(programs(1).WaitForExit(5000))
            Assert.False(programs(2).HasExited)
        Finally
            Phone.EndAll(programs)
        End Try
    End Sub
End Class
