Imports System.Net

Public Class WeatherTests
    ''' <summary>Opens the location chooser from the Weather tab and lets choose drive it.</summary>
    Private Shared Sub ChooseLocation(ByVal f As Form1, ByVal choose As Action(Of frmLocSelect))
        ' The Weather tab is selected first because the location button belongs to that tab.
        Ui.Click(f.pbMenuWeather)
        ' The handler is registered before the click so that it runs against the dialog the click
        ' opens.
        Ui.OnDialog(choose)
        f.btnLocation.PerformClick()
    End Sub

    ''' <summary>
    ''' Combo items are turned into strings so Assert.Equal can compare them with plain string
    ''' arrays.
    ''' </summary>
    Private Shared Function Items(ByVal combo As ComboBox) As List(Of String)
        Return combo.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToList()
    End Function

    <Fact>
    Sub LocationFromFileListsACountrysCitiesAndSaveReturnsTheChosenCity()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   ChooseLocation(f, Sub(d)
                                         ' On a reset phone the from-file country list opens on
                                         ' Argentina, with its cities already filled in.
                                         Assert.Equal("Argentina", d.cmbCountriesFromFile.Text)
                                         Assert.NotEmpty(Items(d.cmbCitiesFromFile))
                                         d.cmbCountriesFromFile.SelectedItem = "France"
                                         ' Choosing a country refills the city list from the file,
                                         ' in the file's order.
                                         Assert.Equal({"Paris", "Lyon", "Marseille", "Toulouse"}, Items(d.cmbCitiesFromFile))
                                         d.cmbCitiesFromFile.SelectedIndex = 1
                                         d.mnuSave.PerformClick()
                                     End Sub)
                   Assert.Equal("LYON", f.txtWeatherLocation.Text)
                   ' Index 1 selects Lyon; the saved name is upper-cased, and the code joins four
                   ' '|' fields ending with that name.
                   Assert.Equal("EUR|FR|FR002|LYON", f.txtWeatherLocationCode.Text)
               End Sub)
    End Sub

    <Fact>
    Sub SaveWritesTheWeatherSettingsAndTheNextStartShowsThem()
        Dim key As String = "Software\HTC\HTCHome\Weather\Settings"
        Ui.Run(Sub()
                   Phone.Reset()
                   ' Presetting RoamDownload to 1 is what makes the roaming checkbox start both
                   ' enabled and checked.
                   Phone.SetValues(key, "RoamDownload", 1)
                   Dim f As Form1 = Phone.Start()
                   Assert.True(f.chkWeatherDLroam.Enabled)
                   Assert.True(f.chkWeatherDLroam.Checked)
                   ChooseLocation(f, Sub(d)
                                         d.cmbCountriesFromFile.SelectedItem = "Japan"
                                         d.cmbCitiesFromFile.SelectedIndex = 1
                                         d.mnuSave.PerformClick()
                                     End Sub)
                   ' Index 0 of cmbCelsius is Fahrenheit, which is stored as Celsius = 0.
                   f.cmbCelsius.SelectedIndex = 0
                   f.mnuSave.PerformClick()
                   ' Shutting down and starting again proves that the form reloads the saved
                   ' values instead of keeping its own.
                   Phone.Shutdown()
                   f = Phone.Start()
                   Assert.Equal("Fahrenheit", f.cmbCelsius.Text)
                   ' The save confirmation is the last message shown, after the restart.
                   Assert.Contains("Your settings have been saved", Ui.Shown.Last())
               End Sub)
        ' AutoDownload reads 1 after the save even though the test never sets it; the preset
        ' RoamDownload is kept at 1.
        Assert.Equal(1, CInt(Phone.GetValue(key, "AutoDownload")))
        Assert.Equal(1, CInt(Phone.GetValue(key, "RoamDownload")))
        Assert.Equal(0, CInt(Phone.GetValue(key, "Celsius")))
        Assert.Equal("OSAKA", Phone.GetValue(key, "Location"))
        ' Japan's city at index 1 is saved as "OSAKA" with the code "ASI|JP|JP002|OSAKA".
        Assert.Equal("ASI|JP|JP002|OSAKA", Phone.GetValue(key, "LocationCode"))
    End Sub

    <Fact>
    Sub SaveRefusesABlankManualFieldOrNoCity()
        Dim cities As String = Path.Combine(Phone.AppFolder(), "WeatherCities.xml")
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   ' Moving the cities file away leaves the from-file lists empty, so Save has no
                   ' city to return; the Finally block puts the file back so later runs can find
                   ' it.
                   File.Move(cities, cities & ".away")
                   Try
                       ChooseLocation(f, Sub(d)
                                             d.mnuSave.PerformClick()
                                             ' With no city chosen, Save shows a message instead
                                             ' of returning a location.
                                             Assert.Contains("You must choose a city", Ui.Shown.Last())
                                             d.mnuCancel.PerformClick()
                                         End Sub)
                   Finally
                       File.Move(cities & ".away", cities)
                   End Try
                   ChooseLocation(f, Sub(d)
                                         ' Checking chkCityCode switches the dialog to manual
                                         ' entry, where a code of only a space counts as blank.
                                         d.chkCityCode.Checked = True
                                         d.txtCityName.Text = "Nowhere"
                                         d.txtCityCode.Text = " "
                                         d.mnuSave.PerformClick()
                                         Assert.Contains("You must enter a city name/code", Ui.Shown.Last())
                                         ' The refused save leaves the dialog open, so it has to
                                         ' be cancelled explicitly.
                                         Assert.True(d.Visible)
                                         d.mnuCancel.PerformClick()
                                     End Sub)
                   ' Both dialogs were cancelled, so the location keeps its reset value.
                   Assert.Equal("Paris, FR", f.txtWeatherLocation.Text)
               End Sub)
    End Sub

    <Fact>
    Sub LocationFromTheWebListsARegionsCountriesAndACountrysCities()
        ' Port 0 lets the system choose a free port; the server answers from the same cities file
        ' that the dialog reads.
        Dim server As Sockets.TcpListener = WeatherServer.WeatherServer.Start(0, Path.Combine(Phone.AppFolder(), "WeatherCities.xml"))
        Dim direct As IWebProxy = WebRequest.DefaultWebProxy
        ' The default proxy is pointed at the local server, so the dialog's web requests are
        ' answered there; the Finally block restores the previous proxy.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(server.LocalEndpoint, IPEndPoint).Port & "/")
        Try
            Ui.Run(Sub()
                       Phone.Reset()
                       Dim f As Form1 = Phone.Start()
                       ChooseLocation(f, Sub(d)
                                             ' TabPage2 is the web tab, which fills its lists from
                                             ' region to country to city.
                                             d.TabControl1.SelectedTab = d.TabPage2
                                             d.cmbRegion.SelectedItem = "North America"
                                             Assert.Equal({"United States", "Canada"}, Items(d.cmbCountry))
                                             ' Choosing a region fills the country list and
                                             ' preselects the first city of its first country.
                                             Assert.Equal("New York", d.cmbCity.Text)
                                             d.cmbCountry.SelectedIndex = 1
                                             Assert.Equal({"Toronto", "Vancouver", "Montreal"}, Items(d.cmbCity))
                                             d.mnuSave.PerformClick()
                                         End Sub)
                       ' Exactly one message was shown over the whole run, so the web lookups
                       ' raised no error.
                       Assert.Single(Ui.Shown)
                       Assert.Equal("TORONTO", f.txtWeatherLocation.Text)
                       Assert.Equal("NAM|CA|CA001|TORONTO", f.txtWeatherLocationCode.Text)
                   End Sub)
        Finally
            WebRequest.DefaultWebProxy = direct
            server.Stop()
        End Try
    End Sub
End Class
