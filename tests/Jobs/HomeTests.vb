''' <summary>
''' Checks that each face and menu picture on the home tab opens its own tab, and that the home
''' preview picture changes over time while Ui.Wait pumps messages and timers.
''' </summary>
Public Class HomeTests
    <Fact>
    Sub FacesAndMenuPicturesOpenTheirTabsAndThePreviewTurns()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Dim pictures() As PictureBox = {f.pbCubeA0, f.pbCubeB0, f.pbCubeC0, f.pbCubeAnimPreview, f.pbMenuWeather, f.pbMenuAbout}
                   ' Paired by index with pictures; mnuHome is pressed before each click so every
                   ' click starts from the home tab.
                   Dim tabs() As TabPage = {f.tpQuickDial, f.tpMedia, f.tpAPLauncher, f.tpAnim, f.tpWeather, f.tpAbout}
                   For i As Integer = 0 To pictures.Length - 1
                       f.mnuHome.PerformClick()
                       Assert.Same(f.tpCube, f.TabControl1.SelectedTab)
                       Ui.Click(pictures(i))
                       Assert.Same(tabs(i), f.TabControl1.SelectedTab)
                   Next
                   f.mnuHome.PerformClick()

                   Ui.Wait(1500)
                   Dim before As Image = f.pbCubeAnimPreview.Image
                   Ui.Wait(1500)
                   ' The same image object after a further 1.5 seconds would mean the animation
                   ' timer did not run.
                   Assert.NotSame(before, f.pbCubeAnimPreview.Image)
               End Sub)
    End Sub
End Class
