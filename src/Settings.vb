Public Class Settings
    Public TSALIconPrefix As regKey
    Public TSMHMIconPrefix As regKey

    Public CubeHeight As regKey
    Public TSdebugMode As New regKey("Software\ValraVan\TouchSettings", "debugMode", False, False, "Debug Mode", "If this is set to true, the program outputs an error log to the installed application directory.", TypeCode.Boolean, TriState.UseDefault, "") 'Setting this to true causes the program to produce debugging output if an error occurs.
    ''' <summary>
    ''' Field initializers run in declaration order, so TSdebugMode must stay declared above this
    ''' line. The value is copied once, when the object is built.
    ''' </summary>
    Public TSlocalDebugMode As Boolean = TSdebugMode.currentValue 'This variable is used by the program.  Do not change this manually.
    Public TSenableCustomAnims As regKey

    Public Cubes As New ArrayList
    Public LeftRightFPS As regKey
    Public DownFPS As regKey
    Public UpFPS As regKey


    Public MHicons As New ArrayList

    Public MHMSettingsType As regKey '0 = HD2, 1 = Touch, 2 = Touch Dual
    Public MHMType As regKey '0 = 19 icons, 1 = 33 icons
    ''' <summary>
    ''' Indices run 0 to 34, but only 1 to 33 (extended) or 1 to 18 (short) are filled. Index 0 and
    ''' the unfilled entries stay Nothing.
    ''' </summary>
    Public BTAnimPath(34) As regKey
    Public BTextendedAnims As Boolean 'if this is true, we write all the animations
    Public WAutoDownload As regKey
    Public WRoamDownload As regKey
    Public WCelsius As regKey
    Public WLocation As regKey
    Public WLocationCode As regKey

    ''' <summary>
    ''' Nine entries, 0 to 8, one per quick-dial slot.
    ''' </summary>
    Public QD(8) As regKey

    Public ColorSkin As regKey
    Public ColorSkinPrefix As String

    Public verAL As regKey
    Public verMHM As regKey
    Public verBT As regKey


    Public ALStoresFullPath As Microsoft.VisualBasic.TriState
    Public ALNewAppFormat As Boolean
    Public MHMStoresFullPath As Microsoft.VisualBasic.TriState

    Public probableDevice As deviceType = deviceType.Unknown

    ''' <summary>
    ''' The MediaHubMini check only raises probableDevice, never lowers it. The numeric order of
    ''' these values therefore decides which detection wins.
    ''' </summary>
    Public Enum deviceType
        Unknown = -1
        Original = 0
        Original_Enhanced = 3
        Vogue = 5
        Okta = 10
        Dual = 15
    End Enum


    Public Sub verifyRegKeys()

        'I essentially create the registry keys (if necessary) every time the program runs.
        'This ensures they are in place if the user is installing the app for the fist time.
        verifyRegKey("Software\ValraVan")
        verifyRegKey("Software\ValraVan\TouchSettings")


    End Sub

    ''' <summary>
    ''' Creates the key under LocalMachine if needed, then opens it writable. Any exception,
    ''' including a failed open, returns False.
    ''' </summary>
    Public Function setRegistryValue(ByVal keyName As Object, ByVal valueName As Object, ByVal value As Object) As Boolean
        Try

            verifyRegKey(keyName)
            Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyName, True)
                rk.SetValue(valueName, value)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function


    ''' <summary>
    ''' The order matters. The APLauncher checks set ALStoresFullPath, which the MediaHubMini
    ''' fallback copies. The icon prefixes must exist before the icons and animation keys are built,
    ''' because they read them. It also fills frmMain's APLauncher combobox.
    ''' </summary>
    Public Sub configureRegKeysForDevice()
        'This connects the reg keys to the right values in the register
        Dim dummyKey As Boolean = True 'assume reg keyvalue not found
        Dim thisAppRegKey As String
        Dim i As Integer
        Dim valueMHM, valueAL As String
        Dim tsALPath As String = ""
        Dim tsMHMPath As String = ""
        Dim tempregkey As String
        i = 0

        verBT = New regKey("Software\HTC\Biotouch", "BioTouch Ver", "0", False, "", "", TypeCode.String, TriState.UseDefault, "")
        verMHM = New regKey("Software\HTC\Biotouch", "MediaHubMini", "0", False, "", "", TypeCode.String, TriState.UseDefault, "")
        verAL = New regKey("Software\HTC\Biotouch", "APLauncher", "0", False, "", "", TypeCode.String, TriState.UseDefault, "")


        ' "0" is the default each key gets when its value is missing. Only a missing version takes
        ' its fallback; the fallback AL and MHM versions match the Vogue cases below.
        If verBT.currentValue = "0" Or verMHM.currentValue = "0" Or verAL.currentValue = "0" Then
            errorHandler(True, "Couldn't find the version information needed to detect your device type.  Is TouchFLO correctly installed?  Are you using the original HTC software provided with your device?", "BT: " & verBT.currentValue & "  AL: " & verAL.currentValue & "  MHM: " & verMHM.currentValue, 5, Nothing)
            If verBT.currentValue = "0" Then verBT.currentValue = "2.0.28554"
            If verAL.currentValue = "0" Then verAL.currentValue = "2.0.28498"
            If verMHM.currentValue = "0" Then verMHM.currentValue = "2.0.28554"
        End If

        'Sort out the APLauncher versions
        'determine where the APLauncher and MediaHubMini icons are stored 
        '(this was once constant, but then HTC started storing our stuff in Windows directory instead of program files directory when we weren't looking)

        valueAL = verAL.currentValue

        Select Case valueAL
            Case Is = "05212007 V2.3 Final Release"
                ALStoresFullPath = TriState.True
                ALNewAppFormat = False
                probableDevice = deviceType.Original
            Case Is = "08092007 V2.3 Final Release"
                ALStoresFullPath = TriState.True
                ALNewAppFormat = False
                probableDevice = deviceType.Original_Enhanced
            Case Is = "2.0.28498"
                ALStoresFullPath = TriState.True
                ALNewAppFormat = True
                probableDevice = deviceType.Vogue
            Case Is = "2.0.28555" 'This is the app launcher version in touch dual. It saves its icons to the \windows directory of the device
                ALStoresFullPath = TriState.False
                tsALPath = "\Windows\"
                ALNewAppFormat = True
                probableDevice = deviceType.Dual
            Case Else
                ' Not on a Boolean gives -1 or 0, which map to TriState.True or TriState.False. If
                ' the colour skin value exists, this gives False and icons take the "\Windows\"
                ' prefix. If it is absent, this gives True.
                ALStoresFullPath = CType(CInt(Not RegKeyValueExists("Software\HTC\ColorSkin", "Color")), TriState)
                If ALStoresFullPath = TriState.False Then tsALPath = "\Windows\"
                ' Unknown versions count as the new format only when App5 is present under the old
                ' APLauncher key.
                ALNewAppFormat = RegKeyValueExists("Software\HTC\BioTouch\APLauncher\App5", "Name")
        End Select

        valueMHM = verMHM.currentValue
        Select Case valueMHM
            Case Is = "05212007 V2.4 Final Release"
                MHMStoresFullPath = TriState.True
                ' For example, if APLauncher already gave Vogue (5), this old MediaHubMini version
                ' (Original, 0) leaves it at Vogue. Only Unknown (-1) or lower values get raised.
                If probableDevice <= deviceType.Original Then probableDevice = deviceType.Original
            Case Is = "08062007 V2.5 Final"
                MHMStoresFullPath = TriState.True
                If probableDevice <= deviceType.Original_Enhanced Then probableDevice = deviceType.Original_Enhanced
            Case Is = "2.0.28554"
                MHMStoresFullPath = TriState.True
                If probableDevice <= deviceType.Vogue Then probableDevice = deviceType.Vogue
            Case Is = "2.0.28716"
                MHMStoresFullPath = TriState.True
                If probableDevice <= deviceType.Okta Then probableDevice = deviceType.Okta
            Case Is = "2.0.28927"
                MHMStoresFullPath = TriState.False
                tsMHMPath = "\Windows\"
                If probableDevice <= deviceType.Dual Then probableDevice = deviceType.Dual
            Case Else
                ' An unrecognised MediaHubMini version copies the APLauncher decision, so the
                ' APLauncher Select must run first.
                MHMStoresFullPath = ALStoresFullPath
                If MHMStoresFullPath = TriState.False Then tsMHMPath = "\Windows\"
        End Select

        ' The detected path is passed to the regKey. Later steps read currentValue, not tsALPath.
        TSALIconPrefix = New regKey("Software\ValraVan\TouchSettings", "ALIconPrefix", tsALPath, False, "APLauncher Icon Path", "The file path to the APLauncher icons, for Touch Dual users only. This should be left unset for older versions of TouchFLO.  Changing this could cause problems unless you really know what you are doing!", TypeCode.String, TriState.UseDefault, "")
        TSMHMIconPrefix = New regKey("Software\ValraVan\TouchSettings", "MHMIconPrefix", tsMHMPath, False, "MediaHubMini Icon Path", "The file path to the MediaHubMini icons, for Touch Dual users only. This should be left unset for older versions of TouchFLO.  Changing this could cause problems unless you really know what you are doing!", TypeCode.String, TriState.UseDefault, "")
        TSenableCustomAnims = New regKey("Software\ValraVan\TouchSettings", "EnableCustomAnims", False, False, "", "This is an unknown setting value.", TypeCode.Boolean, TriState.UseDefault, "")
        CubeHeight = New regKey("Software\ValraVan\TouchSettings", "CubeHeight", 315, False, "", "This is an unknown setting value.", TypeCode.Int32, TriState.UseDefault, "")
        LeftRightFPS = New regKey("Software\HTC\Biotouch\Biotouch", "LeftRightFPS", 12, False, "Cube Animation Speed (L/R)", "The speed, in frames per second, at which the cube rotates left and right", TypeCode.Int32, TriState.UseDefault, "")
        DownFPS = New regKey("Software\HTC\Biotouch\Biotouch", "DownFPS", 22, False, "Cube Animation Speed (Down)", "The speed, in frames per second, at which the cube moves down when deactivated.", TypeCode.Int32, TriState.UseDefault, "")
        UpFPS = New regKey("Software\HTC\Biotouch\Biotouch", "UpFPS", 22, False, "Cube Animation Speed (Up)", "The speed, in frames per second, at which the cube moves up when activated.", TypeCode.Int32, TriState.UseDefault, "")


        writeToLog("ALStoresFullPath: " & ALStoresFullPath.ToString)
        writeToLog("ALNewAppFormat: " & ALNewAppFormat.ToString)
        writeToLog("MHMStoresFullPath: " & MHMStoresFullPath.ToString)
        writeToLog("ALiconprefix: " & TSALIconPrefix.currentValue)
        writeToLog("MHMiconprefix: " & TSMHMIconPrefix.currentValue)
        writeToLog("Detected Software: " & probableDevice.ToString)

        'Color Skin - don't set up this reg key if it doesn't exist (i.e. we are on a previous or HD version that doesn't have the reg key)
        If RegKeyValueExists("Software\HTC\ColorSkin", "Color") Then
            ColorSkin = New regKey("Software\HTC\ColorSkin", "Color", "", False, "Color Skin", "The color scheme to use on the device, providing the necessary files are installed.  Possible values, for example, are:  Blue, Red, Green or BlueCSL", TypeCode.Object, TriState.UseDefault, "")
            ColorSkinPrefix = ColorSkin.currentValue
        Else
            ColorSkin = New regKey("Software\HTC\ColorSkin", "Color", "", True, "", "This is an unknown setting value.", TypeCode.String, TriState.UseDefault, "")
            ColorSkinPrefix = ""
        End If

        'MEDIA HUB MINI ICONS 
        tempregkey = "Software\HTC\BioTouch\MediaHubMini\"
        MHMSettingsType = New regKey(tempregkey & "MediaType", "SettingsType", 0, False, "", "This is an unknown setting value.", TypeCode.Int32, TriState.UseDefault, "")
        MHMType = New regKey(tempregkey & "MediaType", "Type", 0, False, "", "This is an unknown setting value.", TypeCode.Int32, TriState.UseDefault, "")
        'add the icons.  No apparent need to have a different reg sub key for the MHM icons as there is for the APLauncher stuff.
        MHicons.Add(New IconInfo(tempregkey & "App1_1", IconInfo.iconSubTypes.MediaHubMini, MHMStoresFullPath, TSMHMIconPrefix.currentValue))
        MHicons.Add(New IconInfo(tempregkey & "App1_2", IconInfo.iconSubTypes.MediaHubMini, MHMStoresFullPath, TSMHMIconPrefix.currentValue))
        MHicons.Add(New IconInfo(tempregkey & "App1_3", IconInfo.iconSubTypes.MediaHubMini, MHMStoresFullPath, TSMHMIconPrefix.currentValue))

        'ApplauncherStuff
        If ALNewAppFormat Then
            writeToLog("APLauncher Newer Version - Use Newer Reg Key Format (AppX)")
            tempregkey = "Software\HTC\Biotouch\Biotouch\"
            ' Cube numbering starts at Cube3, shown as "APLauncher 1" (i - 2). The scan stops at
            ' the first missing number, so a gap hides any later cubes. If Cube3 is absent, no
            ' cube is added.
            i = 3
            Do Until RegKeyValueExists(tempregkey, "Cube" & i.ToString.Trim) = False
                'Create a new cube to hold this group of icons. 
                Cubes.Add(New Cube(i, CubeTypes.APLauncher))
                'Add this to the combobox
                frmMain.cmbSelectedAPLauncher.Items.Add("APLauncher " & (i - 2).ToString)
                i += 1
            Loop
        Else
            ' The old format always adds a single cube with index 3, even when App1_1 is missing.
            ' In that case it only reports the error.
            tempregkey = "Software\HTC\Biotouch\APLauncher\"
            writeToLog("APLauncher Older Version - Use Older Reg Key Format (AppX_Y)")
            'verify that the section exists:
            If RegKeyValueExists(tempregkey & "App1_1", "Name") = False Then errorHandler(True, "Couldn't find your APLauncher settings.", "Couldn't find APLauncher settings in any known registry keys", 5, Nothing)
            'configure the cube
            Cubes.Add(New Cube(3, CubeTypes.APLauncherOldFormat))
            'Add this to the combobox
            frmMain.cmbSelectedAPLauncher.Items.Add("APLauncher")
        End If

        'WEATHER

        tempregkey = "Software\HTC\HTCHome\Weather\Settings"
        ' If Celsius is missing, the error is reported but the weather keys are still created,
        ' flagged with dummyKey = True.
        If RegKeyValueExists(tempregkey, "Celsius") = True Then
            writeToLog("WEATHER - Found reg values at " & tempregkey)
            dummyKey = False
        Else
            errorHandler(True, "Couldn't find your weather settings", "Looking in " & tempregkey, 5, Nothing)
            'assume it's there anyway.
            dummyKey = True
        End If
        WAutoDownload = New regKey(tempregkey, "AutoDownload", 1, dummyKey, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
        WRoamDownload = New regKey(tempregkey, "RoamDownload", 0, dummyKey, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
        WCelsius = New regKey(tempregkey, "Celsius", "1", dummyKey, "", "This is an unknown setting value.", TypeCode.Int32, TriState.UseDefault, "")
        WLocation = New regKey(tempregkey, "Location", "London, UK", dummyKey, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
        WLocationCode = New regKey(tempregkey, "LocationCode", "EUR|UK|UK001|LONDON", dummyKey, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")

        'QUICKDIAL Apps
        '3 Reg Key Formats:
        'In 888, it is \S\H\Q\C\0 - 8.  
        'Later this changed to \S\H\C\0\OID - 8
        'later than this, I'm not sure

        'default to using the S/H/Q/C/# format   
        If RegKeyValueExists("Software\HTC\Quickdial\Contacts", "0") Then
            writeToLog("QUICKDIAL - Chose Older Reg Key Format (\S\H\Q\C\)")
            For i = 0 To 8
                QD(i) = New regKey("Software\HTC\Quickdial\Contacts", i.ToString, 0, False, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
            Next
        Else
            '3rd format - one not covered before:
            writeToLog("QUICKDIAL - Chose Newer Reg Key Format (\S\H\C\X\OID)")
            'we verify it is present in any case        
            If RegKeyValueExists("Software\HTC\Contacts\0", "OID") Then
                dummyKey = False
            Else
                errorHandler(True, "Couldn't find your settings for the QuickDial screen.", "", 5, Nothing)
                dummyKey = True
            End If
            For i = 0 To 8
                QD(i) = New regKey("Software\HTC\Contacts\" & i.ToString.Trim, "OID", 0, dummyKey, "", "This is an unknown setting value.", TypeCode.Object, TriState.UseDefault, "")
            Next
        End If


        'BioTouch Animations.  Two reg key formats long or short.

        'Animations (Sensitive to Touch Dual)
        thisAppRegKey = "Software\HTC\Biotouch\Biotouch"
        ' The presence of Path33 selects 33 animation entries. Otherwise 18 are assumed, even when
        ' Path18 is missing too. BTextendedAnims records which count was used.
        If RegKeyValueExists("Software\HTC\BioTouch\BioTouch", "Path33") Then
            writeToLog("Biotouch - Chose Extended Animations")
            BTextendedAnims = True
            For i = 1 To 33
                ' Animation paths use the APLauncher storage mode and prefix, so they follow that
                ' detection.
                BTAnimPath(i) = New regKey(thisAppRegKey, "Path" & i.ToString.Trim, "", False, "Animation File Path Number " & i.ToString, "The full path and filename of the animation file, number " & i.ToString & " in the sequence.", TypeCode.String, ALStoresFullPath, TSALIconPrefix.currentValue)
            Next

        Else 'Look for the shorter version (I think this is touch640x200)
            BTextendedAnims = False
            If RegKeyValueExists("Software\HTC\BioTouch\BioTouch", "Path18") Then
                writeToLog("Biotouch - Chose Short Animations")
                dummyKey = False
            Else
                errorHandler(True, "Couldn't find your animation file settings in the registry - assuming short animations.", "", 5, Nothing)
                dummyKey = True
            End If
            For i = 1 To 18
                BTAnimPath(i) = New regKey(thisAppRegKey, "Path" & i.ToString.Trim, "", dummyKey, "Animation File Path Number " & i.ToString, "The full path and filename of the animation file, number " & i.ToString & " in the sequence.", TypeCode.String, ALStoresFullPath, TSALIconPrefix.currentValue)
            Next

        End If
    End Sub

End Class
