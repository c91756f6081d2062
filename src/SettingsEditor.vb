Imports Microsoft.Win32

''' <summary>
''' Contains functionality to store application settings in the Registry for persistence
''' </summary>
Class SettingsEditor

    ' Path to main registry location of user Settings
    Private Const REG_SETTINGS_PATH_USER As String = "Software\Prinovan\GroupManager\Settings"
    ''' <summary>
    ''' Policy overrides are read from this path under the current user hive only; this class never
    ''' writes here, since every write goes to the user settings path.
    ''' </summary>
    Private Const REG_SETTINGS_PATH_GPO As String = "Software\Policies\Prinovan\GroupManager\Settings"

    'USER SETTINGS

    ''' <summary>
    ''' Gets or sets the CheckForUpdates setting
    ''' </summary>
    Public Shared Property UserCheckForUpdates As Boolean
        Get
            ' A missing key or a missing value comes back as an empty string, which means the
            ' default of True. The same read and write pattern repeats for each user setting
            ' below.
            Dim Value As String = ReadSingleValue("CheckForUpdates", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            ' Implicit String to Boolean conversion: a DWORD reads back as its decimal text, so
            ' "1" gives True and "0" gives False. "True" and "False" also parse, and any other
            ' text throws InvalidCastException.
            Return Value
        End Get
        Set(value As Boolean)
            ' Stored as a DWORD 1 or 0 so the getter's numeric conversion reads it back.
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("CheckForUpdates", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the confirmremoval setting
    ''' </summary>
    Public Shared Property UserConfirmRemoval As Boolean
        Get
            Dim Value As String = ReadSingleValue("ConfirmRemoval", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("ConfirmRemoval", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the AddUsers setting
    ''' </summary>
    Public Shared Property UserAddUsers As Boolean
        Get
            Dim Value As String = ReadSingleValue("AddUsers", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("AddUsers", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the AddContacts setting
    ''' </summary>
    Public Shared Property UserAddContacts As Boolean
        Get
            Dim Value As String = ReadSingleValue("AddContacts", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("AddContacts", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the AddGroups setting
    ''' </summary>
    Public Shared Property UserAddGroups As Boolean
        Get
            Dim Value As String = ReadSingleValue("AddGroups", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("AddGroups", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ViewUsers setting
    ''' </summary>
    Public Shared Property UserViewUsers As Boolean
        Get
            Dim Value As String = ReadSingleValue("ViewUsers", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("ViewUsers", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ViewContacts setting
    ''' </summary>
    Public Shared Property UserViewContacts As Boolean
        Get
            Dim Value As String = ReadSingleValue("ViewContacts", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("ViewContacts", IntValue)
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ViewGroups setting
    ''' </summary>
    Public Shared Property UserViewGroups As Boolean
        Get
            Dim Value As String = ReadSingleValue("ViewGroups", REG_SETTINGS_PATH_USER)
            If String.IsNullOrEmpty(Value) Then Return True
            Return Value
        End Get
        Set(value As Boolean)
            Dim IntValue As Integer = 0
            If value = True Then
                IntValue = 1
            End If
            SaveSingleValue("ViewGroups", IntValue)
        End Set
    End Property

    'GPO SETTINGS

    ''' <summary>
    ''' Gets the CheckForUpdates GPO setting
    ''' </summary>
    ''' <returns>GPO Setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoCheckForUpdates() As Boolean?
        Get
            ' Nothing means no policy is set, so the user setting applies. Any stored value fixes
            ' the feature on or off and follows the same conversion rules as the user getters.
            Dim Value As String = ReadSingleValue("CheckForUpdates", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the ConfirmRemoval GPO Setting
    ''' </summary>
    ''' <returns>GPO Setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoConfirmRemoval() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("ConfirmRemoval", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the allowaddusers GPO Setting
    ''' </summary>
    ''' <returns>GPO Setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoAddUsers() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("AddUsers", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the allowaddcontacts GPO Setting
    ''' </summary>
    ''' <returns>GPO Setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoAddContacts() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("AddContacts", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the allowaddgroups GPO Setting
    ''' </summary>
    ''' <returns>GPO Setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoAddGroups() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("AddGroups", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the ViewUsers GPO setting
    ''' </summary>
    ''' <returns>GPO setting if present, Nothing if not set</returns>
    Public Shared ReadOnly Property GpoViewUsers() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("ViewUsers", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the ViewContacts GPO setting
    ''' </summary>
    ''' <returns>GPO setting if present, nothing if not set</returns>
    Public Shared ReadOnly Property GpoViewContacts() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("ViewContacts", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the ViewGroups GPO setting
    ''' </summary>
    ''' <returns>GPO setting if present, nothing if not set</returns>
    Public Shared ReadOnly Property GpoViewGroups() As Boolean?
        Get
            Dim Value As String = ReadSingleValue("ViewGroups", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return Nothing
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the DenyAddMembers GPO Setting
    ''' </summary>
    ''' <returns>GPO Setting, defaults to false if not set</returns>
    Public Shared ReadOnly Property GpoDenyAddMembers() As Boolean
        Get
            ' Deny policies are not nullable: absent means False, so the action stays allowed
            ' unless a policy sets it.
            Dim Value As String = ReadSingleValue("DenyAddMembers", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return False
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the denyremovemembers value
    ''' </summary>
    ''' <returns>GPO setting, defaults to false if not set</returns>
    Public Shared ReadOnly Property GpoDenyRemoveMembers() As Boolean
        Get
            Dim Value As String = ReadSingleValue("DenyRemoveMembers", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return False
            Return Value
        End Get
    End Property

    ''' <summary>
    ''' Gets the denymanagerviagroup value
    ''' </summary>
    ''' <returns>GPO setting, defaults to false if not set</returns>
    Public Shared ReadOnly Property GpoDenyManagerViaGroup() As Boolean
        Get
            Dim Value As String = ReadSingleValue("DenyManagerViaGroup", REG_SETTINGS_PATH_GPO)
            If String.IsNullOrEmpty(Value) Then Return False
            Return Value
        End Get
    End Property

#Region " Registry Access Sub Routines"

    ''' <summary>
    ''' Saves a setting value to the registry 
    ''' </summary>
    ''' <param name="ValueName">Name of Value to write</param>
    ''' <param name="Value">Value to write</param>
    Private Shared Sub SaveSingleValue(ValueName As String, Value As String)
        ' This overload stores REG_SZ; the setters above only use the Integer overload.
        WriteSingleRegistryValue(ValueName, Value, RegistryValueKind.String)
    End Sub

    ''' <summary>
    ''' Writes a single integer setting value to the registry
    ''' </summary>
    ''' <param name="ValueName">Name of Value</param>
    ''' <param name="Value">Value to write</param>
    Private Shared Sub SaveSingleValue(ValueName As String, Value As Integer)
        WriteSingleRegistryValue(ValueName, Value, RegistryValueKind.DWord)
    End Sub

    ''' <summary>
    ''' Writes a single registry value, creating the path if it does not exist
    ''' </summary>
    ''' <param name="ValueName">Value Name</param>
    Private Shared Sub WriteSingleRegistryValue(ValueName As String, Value As Object, RegType As RegistryValueKind)
        Dim subkey As RegistryKey = Nothing
        Dim baseKey As RegistryKey = Nothing

        Try
            baseKey = Registry.CurrentUser
            ' CreateSubKey opens the key if present and otherwise creates every missing level of
            ' the path. The target is always the user settings path, whatever value is written.
            subkey = baseKey.CreateSubKey(REG_SETTINGS_PATH_USER)
            ' RegType must suit the type of Value; SetValue throws on a mismatch such as text with
            ' DWord, which surfaces as ApplicationException.
            subkey.SetValue(ValueName, Value, RegType)
        Catch ex As Exception
            ' Callers receive only ApplicationException carrying the original message; the
            ' original exception type and stack trace are not attached.
            Throw New ApplicationException("Error writing to registry: " & ex.Message)
        Finally
            If subkey IsNot Nothing Then
                subkey.Close()
            End If
            If baseKey IsNot Nothing Then
                baseKey.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Saves a List of Strings to a ValueList under RegistryPath
    ''' </summary>
    Private Shared Sub SaveMultiValue(RegistryPath As String, ValueList As List(Of String))
        Dim subkey As RegistryKey = Nothing
        Dim baseKey As RegistryKey = Nothing

        Try
            baseKey = Registry.CurrentUser
            subkey = baseKey.CreateSubKey(RegistryPath)
            ' Every existing value is removed first, so afterwards the key holds exactly the list,
            ' and an empty list leaves the key with no values. A failure part way through leaves
            ' the key cleared or partly written.
            For Each valuename As String In subkey.GetValueNames
                subkey.DeleteValue(valuename)
            Next
            ' Names are one-based: a three-item list writes Location1, Location2 and Location3.
            For i = 0 To ValueList.Count - 1
                'Save value with key being unique prefix of location text (Location1, Location2 etc).
                subkey.SetValue("Location" & i + 1, ValueList(i), RegistryValueKind.String)
            Next
        Catch ex As Exception
            Throw New ApplicationException("Error writing to registry: " & ex.Message)
        Finally
            If subkey IsNot Nothing Then
                subkey.Close()
            End If
            If baseKey IsNot Nothing Then
                baseKey.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads a single registry setting from the relevant location
    ''' </summary>
    ''' <param name="ValueName">Name of value to read</param>
    ''' <param name="RegistryPath">Registry Location</param>
    ''' <returns>Value from registry or empty string if not found</returns>
    Private Shared Function ReadSingleValue(ValueName As String, RegistryPath As String) As String
        Dim baseKey As RegistryKey = Nothing
        Dim subkey As RegistryKey = Nothing
        Try
            baseKey = Registry.CurrentUser
            subkey = baseKey.OpenSubKey(RegistryPath)
            ' A missing key or missing value yields an empty string. Contains compares names
            ' case-sensitively, so ValueName must match the stored name's case exactly.
            If subkey Is Nothing OrElse Not subkey.GetValueNames.Contains(ValueName) Then
                Return String.Empty
            Else
                ' The Object from GetValue is converted to String on return, so a DWORD 1 becomes
                ' "1".
                Return subkey.GetValue(ValueName, String.Empty)
            End If
        Catch ex As Exception
            Throw New ApplicationException("Error reading " & ValueName & " setting from registry: " & ex.Message)
        Finally
            If subkey IsNot Nothing Then
                subkey.Close()
            End If
            If baseKey IsNot Nothing Then
                baseKey.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads all values in a MultiValue Setting
    ''' </summary>
    ''' <param name="RegistryPath">Registry Location</param>
    ''' <returns>List of String containing values in setting (empty list if none defined)</returns>
    Private Shared Function ReadMultiValue(RegistryPath As String) As List(Of String)
        Dim subkey As RegistryKey = Nothing
        Dim baseKey As RegistryKey = Nothing

        Try
            baseKey = Registry.CurrentUser
            subkey = baseKey.OpenSubKey(RegistryPath)
            ' A missing key gives an empty list, not Nothing.
            Dim loclist As New List(Of String)
            If subkey IsNot Nothing Then
                ' Every value under the key is returned, whatever its name, in the order
                ' GetValueNames gives; nothing sorts by the Location number.
                For Each valuename As String In subkey.GetValueNames
                    loclist.Add(subkey.GetValue(valuename))
                Next
            End If
            Return loclist
        Catch ex As Exception
            Throw New ApplicationException("Error reading from " & RegistryPath & " : " & ex.Message)
        Finally
            If subkey IsNot Nothing Then
                subkey.Close()
            End If
            If baseKey IsNot Nothing Then
                baseKey.Close()
            End If
        End Try
    End Function

#End Region

End Class
