''' <summary>
''' These tests check how an APLauncher lays out its icons: a grid layout fills the face in
''' row-major cells, a layout with zero rows or columns gives no icons, and added icons take the
''' next free place with their name, pressed icon path and registry key. The second test shows that
''' an app path containing spaces still gives the cube its executable and the key its icons are read
''' from.
''' </summary>
Public Class APLauncherRulesTests
    <Fact>
    Sub GridsFillTheFaceAndAddedIconsTakeTheNextFreePlace()
        Ui.Run(Sub()
                   Phone.Reset()
                   Phone.Start()
                   Dim launcher As APLauncher = CType(main.MySettings.Cubes(0), Cube).AL
                   launcher.createIconTemplate(New Layout("4x5 Grid", 4, 5))
                   ' Four columns by five rows gives 20 icons.
                   Assert.Equal(20, launcher.icons.Count)
                   ' In a 4-column grid, index 6 is column 2 of row 1, so the cell starts two
                   ' widths right (2 × 60 = 120) and one height down (63).
                   Assert.Equal(New Rectangle(120, 63, 60, 63), CType(launcher.icons(6), IconInfo).iconRectangle)

                   launcher.createIconTemplate(New Layout("No Icons", 0, 0))
                   Assert.Empty(launcher.icons)
                   ' Rows of 0 also give an empty list, even though the column count is not zero.
                   launcher.createIconTemplate(New Layout("Broken", 2, 0))
                   Assert.Empty(launcher.icons)

                   For i As Integer = 1 To 6
                       launcher.addIcon()
                   Next
                   Dim sixth As IconInfo = CType(launcher.icons(5), IconInfo)
                   Assert.Equal("App 6", sixth.Name.currentValue)
                   ' The sixth added icon, at index 5, starts at (60, 60) in 60-pixel cells.
                   Assert.Equal(New Rectangle(60, 60, 60, 60), sixth.iconRectangle)
                   ' Slashes are swapped for backslashes so the check holds whatever separator the
                   ' path uses.
                   Assert.Equal("\Windows\smallicon_HL.BRN", sixth.IconPressPath.currentValue.ToString().Replace("/", "\"))
                   ' Key numbering is zero-based, so the sixth icon's key ends in App5.
                   Assert.Equal("Software\HTC\Biotouch\CustAPLauncher0\App5", sixth.Name.KeyName)
                   launcher.removeLastIcon()
                   Assert.Equal(5, launcher.icons.Count)
               End Sub)
    End Sub

    <Fact>
    Sub AnAppPathWithSpacesNamesTheKeyOfTheIcons()
        Ui.Run(Sub()
                   Phone.Reset()
                   ' The App3 value is the word APLauncher, a space, and then a path that itself
                   ' contains spaces.
                   Phone.SetValues("Software\HTC\Biotouch\Biotouch", "App3", "APLauncher \Program Files\My Apps\CustAP.exe")
                   Phone.SetValues("Software\HTC\Biotouch\CustAP\App0", "Name", "Spaced")
                   ' The form and settings are built directly so configureRegKeysForDevice reads
                   ' the values preset above.
                   main.frmMain = New Form1
                   main.MySettings = New Settings
                   main.MySettings.configureRegKeysForDevice()
                   Dim cube As Cube = CType(main.MySettings.Cubes(0), Cube)
                   Assert.Equal("\Program Files\My Apps\CustAP.exe", cube.Executable)
                   ' The icon names come from the CustAP key, which matches the executable's file
                   ' name.
                   Assert.Equal("Spaced", CType(cube.AL.icons(0), IconInfo).Name.currentValue)
               End Sub)
    End Sub
End Class
