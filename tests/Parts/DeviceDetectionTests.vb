''' <summary>
''' The APLauncher and MediaHubMini version strings in the registry decide which device is assumed.
''' That choice sets the icon path prefixes for both launcher and media hub, and the name of the
''' first cube in the selector. On devices whose first cube is "APLauncher", the icons are read from
''' the older App row_column keys. When the version information is missing, a message is shown and
''' Vogue is assumed.
''' </summary>
Public Class DeviceDetectionTests
    <Theory>
    <InlineData("05212007 V2.3 Final Release", "05212007 V2.4 Final Release", Settings.deviceType.Original, "", "APLauncher")>
    <InlineData("08092007 V2.3 Final Release", "08062007 V2.5 Final", Settings.deviceType.Original_Enhanced, "", "APLauncher")>
    <InlineData("2.0.28498", "2.0.28554", Settings.deviceType.Vogue, "", "APLauncher 1")>
    <InlineData("2.0.28498", "2.0.28716", Settings.deviceType.Okta, "", "APLauncher 1")>
    <InlineData("2.0.28555", "2.0.28927", Settings.deviceType.Dual, "\Windows\", "APLauncher 1")>
    <InlineData("3.0", "3.0", Settings.deviceType.Unknown, "\Windows\", "APLauncher")>
    Sub TheLauncherVersionsTellTheDeviceAndWhereItsIconsAre(ByVal launcher As String, ByVal hub As String, ByVal device As Settings.deviceType, ByVal iconPrefix As String, ByVal firstCube As String)
        Ui.Run(Sub()
                   Phone.Reset()
                   Phone.SetValues("Software\HTC\Biotouch", "APLauncher", launcher, "MediaHubMini", hub)
                   Phone.SetValues("Software\HTC\ColorSkin", "Color", "Blue")
                   ' These older App1_1 and App2_3 keys are preset so the cases that use them have
                   ' icons to read.
                   Phone.SetValues("Software\HTC\Biotouch\APLauncher\App1_1", "Name", "Old one")
                   Phone.SetValues("Software\HTC\Biotouch\APLauncher\App2_3", "Name", "Old six")
                   main.frmMain = New Form1
                   main.MySettings = New Settings
                   main.MySettings.configureRegKeysForDevice()
                   Assert.Equal(device, main.MySettings.probableDevice)
                   ' Dual and Unknown devices give icon paths a "\Windows\" prefix; the other
                   ' devices give none.
                   Assert.Equal(iconPrefix, main.MySettings.TSALIconPrefix.currentValue)
                   Assert.Equal(iconPrefix, main.MySettings.TSMHMIconPrefix.currentValue)
                   Assert.Equal(firstCube, main.frmMain.cmbSelectedAPLauncher.Items(0))
                   If firstCube = "APLauncher" Then
                       Dim oldIcon As IconInfo = CType(CType(main.MySettings.Cubes(0), Cube).AL.icons(0), IconInfo)
                       Assert.Equal("Old one", oldIcon.Name.currentValue)
                       ' On these devices the first icon has a fixed 119×105 rectangle at the top
                       ' left corner.
                       Assert.Equal(New Rectangle(0, 0, 119, 105), oldIcon.iconRectangle)
                   End If
               End Sub)
    End Sub

    <Fact>
    Sub MissingVersionsAreReportedAndTakenAsVogue()
        Ui.Run(Sub()
                   Phone.Reset()
                   ' The MediaHubMini version is "0" and no APLauncher version is set, so the
                   ' version lookup fails.
                   Phone.SetValues("Software\HTC\Biotouch", "MediaHubMini", "0")
                   main.frmMain = New Form1
                   main.MySettings = New Settings
                   main.MySettings.configureRegKeysForDevice()
                   Assert.Contains("Couldn't find the version information", Ui.Shown.First())
                   Assert.Equal(Settings.deviceType.Vogue, main.MySettings.probableDevice)
               End Sub)
    End Sub
End Class
