Public Class StartupTests
    <Fact>
    Sub StartUpReadsThePhoneAndBuildsTheFaces()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Assert.Empty(Ui.Shown)
                   Assert.Equal("Detected Software: Vogue", f.lblDevice.Text)
                   Assert.Equal({"APLauncher 1"}, f.cmbSelectedAPLauncher.Items.Cast(Of String)())
                   Assert.Equal("Hub 1", f.txtMHname.Text)
                   Assert.Equal("Phone", f.txtLAName.Text)
                   Assert.Equal("-dial", f.txtLAparams.Text)
                   Assert.True(f.chkWeatherDL.Checked)
                   Assert.False(f.chkWeatherDLroam.Checked)
                   Assert.Equal("Celsius", f.cmbCelsius.Text)
                   Assert.Equal("Paris, FR", f.txtWeatherLocation.Text)
                   Assert.Equal("EUR|FR|FR001|PARIS", f.txtWeatherLocationCode.Text)
                   Phone.AssertShows(f.pbCubeA0.Image, 5, 5, Phone.QDColor)
                   Phone.AssertShows(f.pbCubeB0.Image, 5, 110, Phone.MHColors(1))
                   Phone.AssertShows(f.pbCubeC0.Image, 130, 5, Phone.MailIconColor)
                   Assert.NotNull(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\ValraVan\TouchSettings"))
                   Dim advanced As ArrayList = CType(Ui.FieldOf(f, "advancedSettings"), ArrayList)
                   Assert.Equal(7 + 18, advanced.Count)
                   Assert.Same(main.MySettings.BTAnimPath(18), advanced(advanced.Count - 1))
               End Sub)
    End Sub

    <Fact>
    Sub DebugModeSaysSoAndWritesTheLogBesideTheProgram()
        Ui.Run(Sub()
                   Dim log As String = Path.Combine(Phone.AppFolder(), "log.txt")
                   Phone.Reset()
                   Phone.Start()
                   Assert.False(File.Exists(log))
                   Phone.Shutdown()

                   Phone.Reset()
                   Phone.SetValues("Software\ValraVan\TouchSettings", "debugMode", "True")
                   Phone.Start()
                   Assert.Contains("Touch Settings is running in Debug mode.", Ui.Shown.Single())
                   Assert.Contains("~:~ Detected Software: Vogue", File.ReadAllText(log))
               End Sub)
    End Sub

    <Fact>
    Sub AnOldMediaHubMiniOfTheKnownSizeIsReplacedFromThePatch()
        Ui.Run(Sub()
                   Phone.Reset()
                   File.WriteAllBytes("/Windows/MediaHubMini.exe", New Byte(42735) {})
                   Phone.Start()
                   Assert.Equal(42736, New FileInfo("/Windows/MediaHubMini.exe").Length)
                   Assert.False(File.Exists("/Windows/MediaHubMini.old"))
                   Phone.Shutdown()

                   Phone.Reset()
                   File.WriteAllBytes("/Windows/MediaHubMini.exe", New Byte(51151) {})
                   ' The check names the file in lower case: on the phone both names are one file.
                   Diagnostics.Process.Start("ln", "/Windows/MediaHubMini.exe /Windows/mediahubmini.exe").WaitForExit()
                   File.WriteAllBytes(Path.Combine(Phone.AppFolder(), "MediaHubMini.ptc"), New Byte(59567) {})
                   Phone.Start()
                   Assert.Contains("has been upgraded", Ui.Shown.Single())
                   Assert.Equal(51152, New FileInfo("/Windows/MediaHubMini.old").Length)
                   Dim patched As New FileInfo("/Windows/MediaHubMini.exe")
                   Assert.Equal(59568, patched.Length)
                   Assert.True(patched.IsReadOnly)
               End Sub)
    End Sub
End Class
