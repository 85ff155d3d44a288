' Wraps single registry values under HKEY_LOCAL_MACHINE as regKey objects and groups several of
' them into an IconInfo. A regKey reads its value once when constructed (unless it is a dummy),
' holds edits in memory and marks itself dirty, and writes only dirty, non-dummy values back in
' writeToDisk; Revert reloads the value and clears the dirty flag. IconInfo builds one regKey per
' named value under a single key path, choosing the extra keys by subtype: APLauncher adds type
' and geometry keys, MediaHubMini adds playing-state icon paths. Its revert and saveToRegistry
' follow the same subtype split, so they only touch keys the constructor created. Path-storing
' keys split a full path into a directory part and a file part and rebuild it on read or write.
Imports Microsoft.Win32
Imports System.IO
Public Class IconInfo
    ''' <summary>
    ''' No member has the value 0, so an instance built with an uninitialised subtype gets only the
    ''' five common keys and none of the subtype-specific ones.
    ''' </summary>
    Enum iconSubTypes
        APLauncher = 1
        MediaHubMini = 2
    End Enum
    ''' <summary>
    ''' Name, Param and Path are always created; Type, Height, Width, xPos and yPos exist only for
    ''' APLauncher, and the two playing-icon paths only for MediaHubMini, otherwise they stay
    ''' Nothing.
    ''' </summary>
    Public Name, Param, Path As regKey
    Public IconPath, IconPressPath, IconPlayingPath, IconPlayingPressPath As regKey
    Public [Type], Height, Width, xPos, yPos As regKey
    Dim m_isDirty As Boolean
    Dim iconSubtype As iconSubTypes
    ''' <summary>
    ''' Set in the constructor from Random.Next, whose upper bound is exclusive, so it falls in
    ''' 10000 to 89999; it is not read from or saved to the registry.
    ''' </summary>
    Public ID As Integer
    ''' <summary>
    ''' Counts only icon image paths, so edits to name, parameter or geometry do not make this True;
    ''' a non-Nothing IconPlayingPath is taken to mean the MediaHubMini key set is present.
    ''' </summary>
    Public ReadOnly Property IconChanged() As Boolean
        Get
            If Not IconPlayingPath Is Nothing Then
                Return _
                 IconPath.isDirty Or IconPressPath.isDirty Or IconPlayingPath.isDirty Or IconPlayingPressPath.isDirty
            Else
                Return IconPath.isDirty Or IconPressPath.isDirty
            End If
        End Get
    End Property

    ''' <summary>
    ''' Needs the four geometry keys, which only the APLauncher subtype creates; on any other
    ''' subtype, or a slot path matching none of app1_1 to app2_3, xPos and yPos are Nothing and
    ''' reading them fails.
    ''' </summary>
    Public ReadOnly Property iconRectangle() As Rectangle
        Get
            Dim iconRect As New Rectangle(xPos.currentValue, yPos.currentValue, Width.currentValue, Height.currentValue)
            Return iconRect
        End Get
    End Property

    ''' <summary>
    ''' storesFullPath and defaultPrefix are passed only to the path-valued keys; Name, Param and
    ''' the numeric keys always use plain typed storage.
    ''' </summary>
    Public Sub New(ByVal keyPath As String, ByVal theIconSubType As iconSubTypes, _
    Optional ByVal storesFullPath As TriState = TriState.UseDefault, _
    Optional ByVal defaultPrefix As String = "")
        Name = New regKey(keyPath, "Name", , False, "", , TypeCode.String)
        Param = New regKey(keyPath, "Param", , False, "", , TypeCode.String)
        [Path] = New regKey(keyPath, "Path", , False, "", , TypeCode.String, storesFullPath, defaultPrefix)
        IconPath = New regKey(keyPath, "IconPath", , False, "", , TypeCode.String, storesFullPath, defaultPrefix)
        IconPressPath = New regKey(keyPath, "IconPressPath", , False, "", , TypeCode.String, storesFullPath, defaultPrefix)
        Dim rand As New Random
        ID = rand.Next(10000, 90000)
        iconSubtype = theIconSubType
        If iconSubtype = iconSubTypes.APLauncher Then
            [Type] = New regKey(keyPath, "Type", 0, False, "", , TypeCode.Int32)
            ' Without an underscore the geometry is read from the registry with defaults 105 by
            ' 119 at (100, 100); with one, the path is treated as a grid slot.
            If keyPath.LastIndexOf("_") = -1 Then
                Height = New regKey(keyPath, "Height", 105, False, "", , TypeCode.Int32)
                Width = New regKey(keyPath, "Width", 119, False, "", , TypeCode.Int32)
                xPos = New regKey(keyPath, "xPos", 100, False, "", , TypeCode.Int32)
                yPos = New regKey(keyPath, "yPos", 100, False, "", , TypeCode.Int32)
            Else
                ' Height and Width become dummy keys here, so they keep 105 and 119, are never
                ' read from the registry and are skipped by writeToDisk.
                Height = New regKey(keyPath, "Height", 105, True, "", , TypeCode.Int32)
                Width = New regKey(keyPath, "Width", 119, True, "", , TypeCode.Int32)
                ' Slot defaults form a two-column, three-row grid: x is 0 or 119 (one width) and y
                ' is 0, 105 or 210 (multiples of the height); for example a path ending app2_3
                ' defaults to (119, 210). The match ignores case, and because the checks are
                ' separate Ifs a later match overwrites an earlier one.
                If keyPath.ToLower.LastIndexOf("app1_1") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 0, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 0, False, "", , TypeCode.Int32)
                End If
                If keyPath.ToLower.LastIndexOf("app1_2") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 0, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 105, False, "", , TypeCode.Int32)
                End If
                If keyPath.ToLower.LastIndexOf("app1_3") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 0, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 210, False, "", , TypeCode.Int32)
                End If
                If keyPath.ToLower.LastIndexOf("app2_1") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 119, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 0, False, "", , TypeCode.Int32)
                End If
                If keyPath.ToLower.LastIndexOf("app2_2") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 119, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 105, False, "", , TypeCode.Int32)
                End If
                If keyPath.ToLower.LastIndexOf("app2_3") > -1 Then
                    xPos = New regKey(keyPath, "xPos", 119, False, "", , TypeCode.Int32)
                    yPos = New regKey(keyPath, "yPos", 210, False, "", , TypeCode.Int32)
                End If
            End If
        End If
        ' Playing-state icons get an empty-string default, so an absent value reads back as an
        ' empty path rather than Nothing.
        If iconSubtype = iconSubTypes.MediaHubMini Then
            IconPlayingPath = New regKey(keyPath, "IconPlayingPath", "", False, "", , TypeCode.String, storesFullPath, defaultPrefix)
            IconPlayingPressPath = New regKey(keyPath, "IconPlayingPressPath", "", False, "", , TypeCode.String, storesFullPath, defaultPrefix)
        End If
    End Sub

    ''' <summary>
    ''' Discards unsaved edits by having each key reload its stored value, following the same
    ''' subtype branches as the constructor.
    ''' </summary>
    Public Sub revert()
        Name.Revert()
        [Path].Revert()
        Param.Revert()
        IconPath.Revert()
        IconPressPath.Revert()
        If iconSubtype = iconSubTypes.APLauncher Then
            [Type].Revert()
            Height.Revert()
            Width.Revert()
            xPos.Revert()
            yPos.Revert()
        End If
        If iconSubtype = iconSubTypes.MediaHubMini Then
            IconPlayingPath.Revert()
            IconPlayingPressPath.Revert()
        End If
    End Sub

    ''' <summary>
    ''' Writes in a fixed order and stops at the first False; since writeToDisk either returns True
    ''' or throws, a failed write normally surfaces as an exception, with the keys before it already
    ''' saved.
    ''' </summary>
    Public Function saveToRegistry() As Boolean
        If Name.writeToDisk = False Then Return False
        If [Path].writeToDisk = False Then Return False
        If Param.writeToDisk = False Then Return False
        If IconPath.writeToDisk = False Then Return False
        If IconPressPath.writeToDisk = False Then Return False
        If iconSubtype = iconSubTypes.APLauncher Then
            If [Type].writeToDisk = False Then Return False
            If Height.writeToDisk = False Then Return False
            If Width.writeToDisk = False Then Return False
            If xPos.writeToDisk = False Then Return False
            If yPos.writeToDisk = False Then Return False
        End If
        If iconSubtype = iconSubTypes.MediaHubMini Then
            If IconPlayingPath.writeToDisk = False Then Return False
            If IconPlayingPressPath.writeToDisk = False Then Return False
        End If
        Return True
    End Function
End Class

''' <summary>
''' Holds one named value under an HKEY_LOCAL_MACHINE subkey, with typed conversion, a dirty flag
''' and optional path splitting.
''' </summary>
Public Class regKey


    Dim m_keyName As String
    Dim m_valueName As String
    ''' <summary>
    ''' The staged value; for path-storing keys it holds only the file part, with the directory in
    ''' m_pathValue.
    ''' </summary>
    Dim m_holdingValue As Object
    Dim m_LastError As String
    ''' <summary>
    ''' A dummy key never reads or writes the registry and just keeps its given value.
    ''' </summary>
    Dim m_dummyKey As Boolean
    Dim m_defaultValue As Object
    Dim m_longdescription As String
    Dim m_shortdescription As String
    Dim m_valuetype As System.TypeCode
    ''' <summary>
    ''' UseDefault stores a plain typed value; True stores a full path, split into directory and
    ''' file; False is split on read too, but the getter rebuilds it from m_defaultPrefix and the
    ''' color skin prefix instead of the stored directory.
    ''' </summary>
    Dim m_storesFullPath As TriState
    Dim m_pathValue As String
    Dim m_defaultPrefix As String
    Dim m_isDirty As Boolean
    Public Overrides Function ToString() As String
        Return m_shortdescription
    End Function
    ''' <summary>
    ''' Opens read-only and creates nothing, unlike getStoredValue and writeToDisk, which use
    ''' CreateSubKey and create the key if it is missing.
    ''' </summary>
    Public Function KeyExists() As Boolean
        Dim theKey As RegistryKey
        theKey = Registry.LocalMachine.OpenSubKey(m_keyName, False)
        If theKey Is Nothing Then Return False
        theKey.Close()
        Return True
    End Function
    Public Property LongDescription() As String
        Get
            Return m_longdescription
        End Get
        Set(ByVal Value As String)
            m_longdescription = Value
        End Set
    End Property
    Public Property ShortDescription() As String
        Get
            Return m_shortdescription
        End Get
        Set(ByVal Value As String)
            m_shortdescription = Value
        End Set
    End Property
    Public Property currentValue() As Object
        Get
            ' An absent value yields a type-shaped placeholder: False for Boolean, Nothing for
            ' Byte, and an empty string for everything else, Int32 included.
            If m_holdingValue Is Nothing Then

                Dim defValue As Object
                Select Case m_valuetype
                    Case TypeCode.Boolean
                        defValue = False
                    Case TypeCode.Byte
                        defValue = Nothing
                    Case Else
                        defValue = ""
                End Select
                Return defValue

            Else
                Select Case m_storesFullPath
                    Case TriState.True
                        Return combinePath(m_pathValue.ToString, m_holdingValue.ToString)
                    Case TriState.False
                        ' The stored directory is ignored here; the path is rebuilt from the
                        ' default prefix with the color skin prefix put in front of the file name.
                        Return combinePath(m_defaultPrefix.ToString, MySettings.ColorSkinPrefix & m_holdingValue.ToString)
                    Case Else
                        Select Case m_valuetype
                            Case TypeCode.Boolean
                                ' Booleans are compared as text, so a stored "true" or "True"
                                ' reads as True and "1" reads as False.
                                Return m_holdingValue.ToString.ToUpper = "TRUE"
                            Case TypeCode.String
                                Return m_holdingValue.ToString
                            Case Else
                                Return m_holdingValue
                        End Select

                End Select
            End If

        End Get
        Set(ByVal Value As Object)
            ' Nothing is ignored and does not mark the key dirty; any other value does, even if it
            ' equals the current one.
            If Value Is Nothing Then Exit Property
            m_isDirty = True
            If m_storesFullPath = TriState.UseDefault Then
                Select Case m_valuetype
                    Case TypeCode.Boolean
                        m_holdingValue = Value.ToString.ToUpper = "TRUE"
                    Case TypeCode.String
                        m_holdingValue = Value.ToString
                    Case TypeCode.Int32
                        ' Convert.ToInt32 throws on text that is not a number, an empty string
                        ' included, and rounds fractions to the nearest even integer, so 2.5
                        ' becomes 2.
                        m_holdingValue = Convert.ToInt32(Value)
                    Case TypeCode.Single
                        m_holdingValue = Convert.ToSingle(Value)
                    Case TypeCode.Double
                        m_holdingValue = Convert.ToDouble(Value)
                    Case Else
                        m_holdingValue = Value
                End Select

            Else
                ' Removes the color skin prefix where it directly follows a backslash, so the
                ' stored file name is prefix-free; the False branch of the getter puts it back.
                ' Path modes skip type conversion.
                Value = Replace(Value.ToString, "\" & MySettings.ColorSkinPrefix, "\")
                m_pathValue = splitPath(Value.ToString, pathOrFile.path)
                m_holdingValue = splitPath(Value.ToString, pathOrFile.file)
            End If
        End Set
    End Property
    Public Property valueName() As String
        Get
            Return m_valueName
        End Get
        Set(ByVal Value As String)
            m_valueName = Value
        End Set
    End Property
    Public Property KeyName() As String
        Get
            Return m_keyName
        End Get
        Set(ByVal Value As String)
            m_keyName = Value
        End Set
    End Property
    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property
    Public ReadOnly Property isDirty() As Boolean
        Get
            Return m_isDirty
        End Get
    End Property
    Public Sub New(ByVal keyName As String, _
                ByVal valueName As String, _
                Optional ByVal defaultValue As Object = Nothing, _
                Optional ByVal dummyKey As Boolean = False, _
                Optional ByVal Shortdescription As String = "", _
                Optional ByVal Longdescription As String = "This is an unknown setting value.", _
                Optional ByVal valueType As System.TypeCode = TypeCode.Object, _
                Optional ByVal storesFullPath As TriState = TriState.UseDefault, _
                Optional ByVal defaultPrefix As String = "")


        m_keyName = keyName
        m_valueName = valueName
        m_LastError = ""
        m_dummyKey = dummyKey
        m_isDirty = False
        m_defaultValue = defaultValue
        m_longdescription = Longdescription
        m_valuetype = valueType
        ' An empty short description falls back to the value name, which ToString then returns.
        If Shortdescription = "" Then Shortdescription = m_valueName
        m_shortdescription = Shortdescription
        m_storesFullPath = storesFullPath
        m_pathValue = ""
        m_defaultPrefix = defaultPrefix
        ' Non-dummy keys read the registry right away, creating the subkey if needed; dummy keys
        ' take defaultValue as their current value.
        If dummyKey = False Then
            m_holdingValue = getStoredValue()
        Else 'if this is a dummy key, do not read from the disk, just use the default value specified
            m_holdingValue = defaultValue
            writeToLog("RK_REGREAD: SET DUMMY VALUE FOR " & m_keyName & "," & m_valueName & " = " & m_holdingValue)
        End If
        If Not m_holdingValue Is Nothing Then writeToLog("NEW_REGKEY: keyName=" & keyName.ToString & " | valueName=" & _
                valueName.ToString & " | dummyKey=" & dummyKey.ToString & " | storesFullPath = " & storesFullPath & _
                " | defaultPrefix = " & defaultPrefix & "] = " & m_holdingValue.ToString)
    End Sub
    ''' <summary>
    ''' A non-dummy key reloads from the registry; a dummy key gets its own current value back from
    ''' getStoredValue, so it only loses its dirty flag.
    ''' </summary>
    Public Sub Revert()
        m_holdingValue = getStoredValue()
        m_isDirty = False
    End Sub
    Private Function getStoredValue() As Object
        Try
            Dim theKey As RegistryKey
            Dim resultValue As Object
            If Not m_dummyKey Then
                theKey = Registry.LocalMachine.CreateSubKey(m_keyName)
                ' GetValue returns m_defaultValue when the value name is absent, so defaults flow
                ' through the same checks as stored data.
                resultValue = theKey.GetValue(m_valueName, m_defaultValue)
                theKey.Close()
            Else
                resultValue = m_holdingValue
            End If

            ' With Object operands this also matches an empty string and 0, so a stored empty
            ' string or 0 comes back as Nothing, or as 0 for Int32.
            If resultValue = Nothing Then

                ' Int32 keys map an absent or zero value to 0; every other type gets Nothing,
                ' which the currentValue getter turns into its placeholder.
                Select Case m_valuetype
                    Case TypeCode.Byte
                        Return Nothing
                    Case TypeCode.Int32
                        Return 0
                    Case Else
                        Return Nothing
                End Select
            Else
                ' Path-storing keys split what was read, setting m_pathValue as a side effect and
                ' returning only the file part.
                If Not m_storesFullPath = TriState.UseDefault Then
                    m_pathValue = splitPath(resultValue, pathOrFile.path)
                    writeToLog(".......PathValue: " & m_pathValue)
                    resultValue = splitPath(resultValue, pathOrFile.file)
                    writeToLog(".......File Only : " & resultValue)
                End If
                Return resultValue
            End If

        Catch ex As Exception
            ' On failure the error is logged and the raw default is returned without path
            ' splitting, so m_pathValue keeps its earlier value.
            errorHandler(True, "Error getting stored registry value " & m_keyName & "\" & m_valueName & " : " & ex.Message, ex.StackTrace, 5, ex)
            Return m_defaultValue
        End Try


    End Function

    Public Function writeToDisk() As Boolean

        ' A clean key counts as saved without touching the registry, so a freshly loaded value is
        ' never written back.
        If Not m_isDirty Then
            writeToLog("RK_REGWRITE: NOT WRITING (NOT DIRTY) KEY " & m_keyName & "," & m_valueName & " AS " & m_holdingValue)
            Return True
        End If
        If m_dummyKey = True Then
            writeToLog("RK_REGWRITE: NOT WRITING (DUMMY) KEY " & m_keyName & "," & m_valueName & " AS " & m_holdingValue)
            Return True
        End If
        Dim toWrite As Object
        ' A cleared value is written as an empty string.
        If m_holdingValue Is Nothing Then
            toWrite = ""
        Else
            toWrite = m_holdingValue
        End If

        Dim theKey As RegistryKey = Nothing
        Try
            verifyRegKey(m_keyName)
            theKey = Registry.LocalMachine.CreateSubKey(m_keyName)
            Dim newValue As Object = Nothing
            ' Only TriState.True joins directory and file again; TriState.False writes just the
            ' prefix-free file name, and UseDefault writes the typed value. SetValue stores Int32
            ' as a DWORD and strings, Booleans and floating-point values as string values.
            Select Case m_storesFullPath
                Case TriState.True
                    newValue = combinePath(m_pathValue.ToString, toWrite.ToString)
                Case Else
                    newValue = toWrite
            End Select

            writeToLog("RK_REGWRITE: WRITING KEY " & m_keyName & "," & m_valueName & " AS " & newValue)

            theKey.SetValue(m_valueName, newValue)
            writeToLog("RK_REGWRITE: WROTE KEY OK")
            ' The dirty flag is cleared only after SetValue succeeds, so a failed write can be
            ' retried.
            m_isDirty = False
            Return True
        Catch ex As Exception
            ' Every failure is rethrown with the key and value name, so this method never returns
            ' False.
            Throw New Exception("Cannot save registry key " & m_keyName & "\" & m_valueName & vbNewLine & ex.Message)
        Finally
            If theKey IsNot Nothing Then theKey.Close()
        End Try

    End Function

    ''' <summary>
    ''' Goes through the currentValue setter, so a Nothing argument changes nothing and the write
    ''' then happens only if the key was already dirty.
    ''' </summary>
    Public Function writeToDisk(ByVal newValue As Object) As Boolean
        currentValue = newValue
        Return Me.writeToDisk
    End Function


End Class
