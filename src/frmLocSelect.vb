Public Class frmLocSelect

#Region "Variables"

    'a country has a name and a code
    Private Class country
        Private m_name As String
        Private m_code As String

        ''' <summary>
        ''' These properties have no declared type, so they hold Object, and callers compare them
        ''' with strings and call ToString on them.
        ''' </summary>
        Public Property name()
            Get
                Return m_name
            End Get
            Set(ByVal Value)
                m_name = Value
            End Set
        End Property

        Public Property code()
            Get
                Return m_code
            End Get
            Set(ByVal Value)
                m_code = Value
            End Set
        End Property

    End Class

    'a city has a name and a code
    Private Class city
        Private m_name As String
        Private m_code As String

        Public Property name()
            Get
                Return m_name
            End Get
            Set(ByVal Value)
                m_name = Value
            End Set
        End Property

        Public Property code()
            Get
                Return m_code
            End Get
            Set(ByVal Value)
                m_code = Value
            End Set
        End Property

    End Class

    'a region has a name and a code
    Private Class region
        Private m_name As String
        Private m_code As String

        Public Sub New(ByVal name As String, ByVal code As String)
            m_name = name
            m_code = code
        End Sub

        Public Property name()
            Get
                Return m_name
            End Get
            Set(ByVal Value)
                m_name = Value
            End Set
        End Property

        Public Property code()
            Get
                Return m_code
            End Get
            Set(ByVal Value)
                m_code = Value
            End Set
        End Property

    End Class

    'stores the main lists of regions
    Dim regions As New ArrayList()

    'stores the main lists of countries - replaced based on current region choice
    Dim countries As New ArrayList()

    'stores the main lists of cities - replaced based on current country choice
    Dim cities As New ArrayList()

    'distinct list of cities in user file
    Dim fileCities As New ArrayList()

    'xml reader handle (global)
    Dim xmlRead As xml.XmlTextReader

    'current region chosen by user
    Dim currentRegion As region

    'current country chosen by user
    Dim currentCountry As country

    'current city chosen by user
    Dim currentCity As city

    'did the screen get initialised
    Dim initialised As Boolean

#End Region

#Region "Public Functions"

    'initialise form
    Public Sub New()
        Dim r As region

        Me.InitializeComponent()

        'don't enable all handlers yet
        initialised = False

        'populate countries combo box with data from weather cities file
        populateCountriesFromFile()

        'populate regions combo listbox
        r = New region("Select a region", "XXX")
        Dim arc As New region("Arctic", "ARC")
        Dim ant As New region("Antarctic", "ANT")
        Dim caz As New region("Africa", "AFR")
        Dim eur As New region("Europe", "EUR")
        Dim asi As New region("Asia", "ASI")
        Dim cac As New region("Central America/Carribean", "CAC")
        Dim mea As New region("Middle East/Western Asia", "MEA")
        Dim nam As New region("North America", "NAM")
        Dim ocn As New region("Oceania", "OCN")
        Dim sam As New region("South America", "SAM")
        ' The first entry must stay the placeholder, because cmbRegion_SelectedIndexChanged
        ' ignores index 0 and its "XXX" code is never sent.
        regions.Add(r)
        regions.Add(caz)
        regions.Add(asi)
        regions.Add(arc)
        regions.Add(ant)
        regions.Add(cac)
        regions.Add(eur)
        regions.Add(mea)
        regions.Add(nam)
        regions.Add(ocn)
        regions.Add(sam)

        ' Combo items follow the order of regions, so cmbRegion.SelectedIndex can index regions
        ' directly.
        For Each r In regions
            cmbRegion.Items.Add(r.name)
        Next

        'select first option
        cmbRegion.SelectedIndex = 0

        'hide city/code controls
        chkCityCode.Checked = False

        'all done - enable all handlers
        initialised = True

        ' The first country was selected above while the handlers were off, so its cities are
        ' listed now.
        cmbCountriesFromFile_SelectedIndexChanged(Me, EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' When the box is unchecked, a city must have been chosen in one of the combos first, since
    ''' currentCity starts as Nothing; save refuses to close without one.
    ''' </summary>
    Public Function selectedCode() As String
        If chkCityCode.Checked Then
            Return txtCityCode.Text
        Else
            Return currentCity.code
        End If
    End Function

    ''' <summary>
    ''' Same rule as selectedCode: the manual fields are used only while the box is checked.
    ''' </summary>
    Public Function selectedCity() As String
        If chkCityCode.Checked Then
            Return txtCityName.Text
        Else
            Return currentCity.name
        End If
    End Function

#End Region

#Region "Private Functions"

    'populate the countries combo based on the distinctive country list in the weather cities file
    Private Sub populateCountriesFromFile()
        Dim s As String
        Dim al As ArrayList
        Dim e As xml.XmlTextReader

        Cursor.Current = Cursors.WaitCursor

        'clear combo box and associated data
        cmbCountriesFromFile.Items.Clear()
        cmbCitiesFromFile.Items.Clear()

        Try

            'new array of countries
            al = New ArrayList()

            'load xml data in arraylist
            e = New xml.XmlTextReader(main.GetAppPath() & "WeatherCities.xml")
            e.WhitespaceHandling = xml.WhitespaceHandling.None
            e.MoveToContent()

            'get countries
            While e.Read
                Select Case e.Name
                    Case "city"
                        s = e.GetAttribute("land")
                        ' GetAttribute gives Nothing for a missing attribute, and Nothing equals
                        ' "" here, so such entries are skipped. IndexOf keeps each country only
                        ' once.
                        If s <> "" AndAlso al.IndexOf(s) = -1 Then
                            al.Add(s)
                        End If
                End Select
            End While
            e.Close()

            'check we have something to add
            If al.Count > 0 Then
                ' Sorting puts the alphabetically first country at index 0, which is then
                ' selected.
                al.Sort()

                For Each s In al
                    'add to combo
                    cmbCountriesFromFile.Items.Add(s)
                Next

                'select first option
                cmbCountriesFromFile.SelectedIndex = 0

            End If

        Catch Ex As Exception
            MessageBox.Show("Couldn't read data from XML file \App_Path\WeatherCities.xml")
            Cursor.Current = Cursors.Default
            Exit Sub

        End Try

        Cursor.Current = Cursors.Default

    End Sub

    'repopulate the cities drop-down box from the weather cities file
    Private Sub cmbCountriesFromFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCountriesFromFile.SelectedIndexChanged
        Dim s As String
        Dim str As String
        Dim n As String
        Dim c As city
        Dim x As xml.XmlTextReader

        'check initialisation is complete
        If initialised = False Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        'check there are items in the combo to select from
        If cmbCountriesFromFile.Items.Count = 0 Then Exit Sub

        'get the current country
        s = cmbCountriesFromFile.Text

        'clear city data
        fileCities.Clear()
        cmbCitiesFromFile.Items.Clear()

        'load xml data in arraylist
        Try
            x = New xml.XmlTextReader(main.GetAppPath() & "WeatherCities.xml")
            x.WhitespaceHandling = xml.WhitespaceHandling.None
            x.MoveToContent()

            'get cities for selected country
            While x.Read
                Select Case x.Name
                    Case "city"
                        str = x.GetAttribute("land")
                        If str = s Then
                            c = New city
                            n = x.GetAttribute("name")
                            ' Drops the last four characters of the name attribute, so a
                            ' 10-character name keeps its first 6. A name shorter than four
                            ' characters throws here, and the Catch below then stops filling the
                            ' list and closes the file.
                            c.name = n.Substring(0, n.Length - 4)
                            c.code = x.GetAttribute("loca")
                            If c.name <> "" And c.code <> "" Then
                                'add to combo
                                cmbCitiesFromFile.Items.Add(Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(c.name.ToString.ToLower))

                                'add to city dictionary
                                fileCities.Add(c)
                            End If

                        End If
                End Select
            End While
            x.Close()

            'select first option
            cmbCitiesFromFile.SelectedIndex = 0

        Catch Ex As Exception
            If x IsNot Nothing Then x.Close()
            MessageBox.Show("Couldn't read data from XML file \App_Path\WeatherCities.xml")
            Cursor.Current = Cursors.Default
            Exit Sub

        End Try

        Cursor.Current = Cursors.Default

    End Sub

    'handle changes in city
    Private Sub cmbCitiesFromFile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCitiesFromFile.SelectedIndexChanged
        ' Combo items and fileCities are added together, so a combo index is also the index of the
        ' matching city object. An index of -1, once the list is cleared, has no entry in fileCities.
        If cmbCitiesFromFile.SelectedIndex < 0 Then Exit Sub
        currentCity = CType(fileCities.Item(cmbCitiesFromFile.SelectedIndex()), city)
    End Sub

    'retrieve list of countries (from ACCUWEATHER)
    Private Function getCountries(ByVal region As String) As Boolean
        Dim s As String
        Dim c As country
        Dim x As xml.XmlTextReader

        'show pocketweather
        pbPW.Visible = True

        'clear country data
        cmbCountry.Items.Clear()
        countries.Clear()

        'and city data
        cmbCity.Items.Clear()
        cities.Clear()

        ' DoEvents and Refresh let the picture box paint before the blocking download starts.
        Application.DoEvents()
        Me.Refresh()

        'load xml data in arraylist
        s = "http://www.accuweather.com" + "/includes/ajax-functions/favoriteCountries.asp?region=" & region
        Try
            x = New xml.XmlTextReader(s)
            ' With no resolver, the reader does not fetch external DTDs or entities named in the
            ' reply.
            x.XmlResolver = Nothing
            x.WhitespaceHandling = xml.WhitespaceHandling.None
            x.MoveToContent()

            'get countries
            While x.Read
                Select Case x.Name
                    Case "country"

                        'new country object
                        c = New country

                        'read name and code
                        c.name = x.GetAttribute("name")
                        c.code = x.GetAttribute("code")

                        ' Name and code are checked together so that cmbCountry and countries
                        ' always stay the same length and in step.
                        If c.name <> "" And c.code <> "" Then
                            'add to combo
                            cmbCountry.Items.Add(Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(c.name.ToString.ToLower))
                            'add to country dictionary
                            countries.Add(c)
                        End If

                End Select
            End While
            x.Close()
        Catch Ex As Exception
            ' A failure part way through keeps the countries read so far, and both lists stay
            ' aligned.
            MessageBox.Show("Couldn't read data - check Internet connection")
        End Try

        'select first option
        If cmbCountry.Items.Count > 0 Then cmbCountry.SelectedIndex = 0

        'hide pocketweather
        pbPW.Visible = False

    End Function

    'populate the city list from the accuweather.com
    Private Function getCities(ByVal region As String) As Boolean
        Dim s As String
        Dim c As city
        Dim x As xml.XmlTextReader

        'show pocketweather
        pbPW.Visible = True

        'clear city data
        cmbCity.Items.Clear()
        cities.Clear()

        Application.DoEvents()
        Me.Refresh()

        'load xml data in arraylist
        s = "http://www.accuweather.com" + "/includes/ajax-functions/favoriteCities.asp?region=" & currentRegion.code & "&country=" & currentCountry.code
        Try
            x = New xml.XmlTextReader(s)
            x.XmlResolver = Nothing
            x.WhitespaceHandling = xml.WhitespaceHandling.None
            x.MoveToContent()

            'get cities
            While x.Read
                Select Case x.Name
                    Case "city"

                        'new city object
                        c = New city

                        'read name and code
                        c.name = x.GetAttribute("display")
                        c.code = x.GetAttribute("code")

                        'add to combo
                        If c.name <> "" And c.code <> "" Then
                            cmbCity.Items.Add(Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(c.name.ToString.ToLower))
                            'add to city dicitonary
                            cities.Add(c)
                        End If

                End Select
            End While
            x.Close()
        Catch Ex As Exception
            MessageBox.Show("Couldn't read data - check Internet connection")
        End Try

        'select first option
        If cmbCity.Items.Count > 0 Then cmbCity.SelectedIndex = 0

        'hide pocketweather
        pbPW.Visible = False

    End Function

#End Region

#Region "Event Handlers"

    'handle selection of a region
    Private Sub cmbRegion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRegion.SelectedIndexChanged
        'ignore start option
        If cmbRegion.SelectedIndex = 0 Then Exit Sub

        'clear countries for this region
        cmbCountry.Items.Clear()

        'clear cities for this region
        cmbCity.Items.Clear()

        'set current region object
        currentRegion = CType(regions(cmbRegion.SelectedIndex), region)

        'get countries
        getCountries(currentRegion.code)

    End Sub

    Private Sub cmbCountry_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCountry.SelectedIndexChanged
        ' The list holds only countries, so index 0 is the first of them; -1 is the cleared list.
        If cmbCountry.SelectedIndex < 0 Then Exit Sub

        'set current country object
        currentCountry = CType(countries(cmbCountry.SelectedIndex), country)

        'get cities
        getCities(currentCountry.code)

    End Sub

    Private Sub cmbCity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCity.SelectedIndexChanged
        ' As with countries, only the cleared list (-1) is ignored.
        If cmbCity.SelectedIndex < 0 Then Exit Sub

        'set current city object
        currentCity = CType(cities(cmbCity.SelectedIndex), city)

    End Sub

    'save changes
    Private Sub mnuSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSave.Click
        If chkCityCode.Checked Then
            ' Trim rejects text made only of spaces. Both fields must be filled in, because
            ' selectedCode and selectedCity read them instead of currentCity.
            If Trim(txtCityCode.Text) = "" Or Trim(txtCityName.Text) = "" Then
                MessageBox.Show("You must enter a city name/code" & vbCrLf & _
                "or clear the checkbox.")
                Exit Sub
            End If
        ElseIf currentCity Is Nothing Then
            ' selectedCode and selectedCity read currentCity, so a city must have been chosen.
            MessageBox.Show("You must choose a city" & vbCrLf & _
            "or enter a city name/code.")
            Exit Sub
        End If
        ' The caller of ShowDialog reads this result to decide whether to use selectedCode and
        ' selectedCity.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    'cancel changes
    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub chkCityCode_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCityCode.CheckStateChanged
        'show relevant controls
        lblCityName.Visible = chkCityCode.Checked
        txtCityName.Visible = chkCityCode.Checked
        lblCityCode.Visible = chkCityCode.Checked
        txtCityCode.Visible = chkCityCode.Checked

        ' The manual fields are prefilled from the chosen city. With no city chosen, they keep
        ' whatever text they had.
        If chkCityCode.Checked AndAlso currentCity IsNot Nothing Then
            'set values in the controls
            txtCityCode.Text = currentCity.code
            txtCityName.Text = currentCity.name
        End If
    End Sub

#End Region

End Class
