''' <summary>
''' Holds one cube's icons, loaded from the registry in New. They are only written back by commit.
''' </summary>
Public Class APLauncher
    'a class to handle APLauncher settings.
    Private m_keypath As String
    Public icons As ArrayList  'is the number of icons, generates them all.  Can't change number of icons without re-instantiating 
    Public executableName As regKey  'the exe name the cube launches, less all the other stuff

    Public Sub New(ByVal keyPath As String, ByVal cubeType As CubeTypes)
        Dim iconCount As Integer = 0
        m_keypath = keyPath

        'empty the array if it exists
        icons = New ArrayList

        'Depending on the  version of the software installed, APLauncher icons are stored in a different format in the registry.
        'Instantiate new icon classes and stick them in the array.

        Select Case cubeType
            ' Old-format names cover six icons, App1_1 to App2_3. Any later index maps to one
            ' placeholder key name.
            Case CubeTypes.APLauncherOldFormat
                'Older format is different.
                Do Until RegKeyValueExists(m_keypath & "\" & oldALKeyName(iconCount), "Name") = False
                    icons.Add(New IconInfo(m_keypath & "\" & oldALKeyName(iconCount), IconInfo.iconSubTypes.APLauncher, MySettings.ALStoresFullPath, MySettings.TSALIconPrefix.currentValue))
                    iconCount += 1
                Loop

            Case Else
                ' The new format counts from App0 upward and stops at the first App key without a
                ' Name.
                Do Until RegKeyValueExists(m_keypath & "\" & "App" & iconCount.ToString, "Name") = False
                    icons.Add(New IconInfo(m_keypath & "\" & "App" & iconCount.ToString.Trim, IconInfo.iconSubTypes.APLauncher, MySettings.ALStoresFullPath, MySettings.TSALIconPrefix.currentValue))
                    iconCount += 1
                Loop
        End Select

    End Sub

    'icons
    Public Sub createIconTemplate(ByVal t As Layout)
        ' A 0 x 0 layout empties the cube. If only one dimension is 0, no icons are created and
        ' layoutIcons returns early.
        If t.iconsX = 0 And t.iconsY = 0 Then
            clearIcons()
            Exit Sub
        End If
        createIconGrid(t.iconsX, t.iconsY)
    End Sub

    'Note that this can never rearrange icons, only add or remove.
    Public Sub createIconGrid(ByVal numberAcross As Integer, ByVal numberdown As Integer)
        ' createIcons clears the list first, so every existing icon is replaced with defaults.
        createIcons(numberAcross * numberdown)
        layoutIcons(numberAcross, numberdown)
    End Sub

    Public Sub layoutIcons(ByVal numberAcross As Integer, ByVal numberdown As Integer)
        If numberAcross = 0 Then Exit Sub  'avoid div by zero
        If numberdown = 0 Then Exit Sub
        Dim x As Integer = 1
        Dim y As Integer = 1
        Dim i As Integer = 0
        Dim thisicon As IconInfo
        Dim thisiconWidth As Single = 40
        Dim thisiconHeight As Single = 40

        ' The screen width is 240, and the height comes from CubeHeight (default 315). For
        ' example, 4 across by 5 down gives cells of 60 x 63, and column 2, row 1 sits at (120,
        ' 63).
        thisiconWidth = 240 / numberAcross
        thisiconHeight = MySettings.CubeHeight.currentValue / numberdown

        For y = 0 To numberdown - 1 Step 1
            For x = 0 To numberAcross - 1 Step 1
                ' The list must hold at least numberAcross * numberdown icons.
                thisicon = icons.Item(i)
                thisicon.xPos.currentValue = CInt(x * thisiconWidth)
                thisicon.yPos.currentValue = CInt(y * thisiconHeight)
                thisicon.Height.currentValue = CInt(thisiconHeight)
                thisicon.Width.currentValue = CInt(thisiconWidth)
                i += 1

            Next
        Next
    End Sub

    Public Sub createIcons(ByVal numberOfIcons)
        clearIcons() 'clear all the current icons from the ArrayList which stores them
        'create specified number of icons and add them to the ArrayList
        Dim i As Integer
        For i = 0 To (numberOfIcons - 1) Step 1
            addIcon()
        Next
    End Sub

    Public Sub removeLastIcon()
        If icons.Count = 0 Then Exit Sub
        icons.RemoveAt(icons.Count - 1)
    End Sub

    Public Sub addIcon()
        Dim i As Integer
        i = icons.Count
        Dim newIcon As IconInfo
        Dim x As Double
        Dim y As Double
        Dim extn As String

        ' New icons are always keyed App<n> under this cube's path, whatever format was loaded.
        newIcon = New IconInfo(m_keypath & "\" & "App" & i.ToString.Trim, IconInfo.iconSubTypes.APLauncher, MySettings.ALStoresFullPath, MySettings.TSALIconPrefix.currentValue)
        newIcon.Name.currentValue = "App " & (i + 1).ToString
        newIcon.Path.currentValue = "\Windows\explorer.exe"
        newIcon.Param.currentValue = ""
        newIcon.Type.currentValue = 0
        newIcon.Width.currentValue = 60
        newIcon.Height.currentValue = 60
        newIcon.xPos.currentValue = (i Mod 4) * 60
        ' "/" is floating division, so Floor is needed. For example, i = 5 gives 1.25, then 1, so
        ' yPos is 60.
        x = (i / 4)
        y = Math.Floor(x)
        newIcon.yPos.currentValue = Convert.ToInt32(y) * 60

        extn = "PNG"
        ' The new format uses BRN icon files; older versions use PNG.
        If MySettings.ALNewAppFormat Then extn = "BRN"

        newIcon.IconPath.currentValue = "\Windows\" & MySettings.ColorSkinPrefix & "smallicon." & extn
        newIcon.IconPressPath.currentValue = "\Windows\" & MySettings.ColorSkinPrefix & "smallicon_HL." & extn

        icons.Add(newIcon)

    End Sub

    Public Sub clearIcons()
        icons.Clear()
    End Sub

    Public Function commit() As Boolean
        Dim i As IconInfo
        Dim saved As Boolean = True


        For Each i In icons
            ' And keeps saving every icon after a failure. The result is False if any single save
            ' failed.
            saved = saved And i.saveToRegistry
        Next
        ' The keys of icons removed since loading are deleted, as New counts every App key it finds.
        Dim n As Integer = icons.Count
        Do While RegKeyValueExists(m_keypath & "\" & "App" & n.ToString, "Name")
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(m_keypath & "\" & "App" & n.ToString)
            n += 1
        Loop
        Return saved
    End Function

    ''' <summary>
    ''' Indices 0 to 2 map to App1_1 to App1_3, and 3 to 5 map to App2_1 to App2_3.
    ''' </summary>
    Private Function oldALKeyName(ByVal A As Integer) As String
        'used for non-new AL.  If we go past 5 icons, It gets weird!
        If A = 0 Then Return "App1_1"
        If A = 1 Then Return "App1_2"
        If A = 2 Then Return "App1_3"
        If A = 3 Then Return "App2_1"
        If A = 4 Then Return "App2_2"
        If A = 5 Then Return "App2_3"
        Return "OLD_APLAUNCHER_KEYNAME_NOT_FOUND"
    End Function
End Class
