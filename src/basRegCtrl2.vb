' Reads, writes, deletes and tests Windows registry values and keys through
' Microsoft.Win32.Registry. Each root-based method turns an EnumRegKeyHandle into a hive with its
' own Select Case. The short-form overloads take a key relative to
' SOFTWARE\BrateTro\PhotoManager\17.0\ under HKEY_CURRENT_USER, build the full path and hand off
' to the root-based method of the same name; fncSaveRegSetting and fncGetRegSetting build the path
' from AppName instead. Typed GetKeyValue overloads all go through the Object overload and fall
' back to the caller's default. Typed SetKeyValue overloads pick a value kind or text form that
' the matching getter can convert back. No state is shared between calls, and each root-based
' method opens its key only for that call.
Imports Microsoft.Win32

Module basRegCtrl2
    ''' <summary>
    ''' Ends with a backslash because callers append the next segment directly, e.g. DEFAULT_KEYNAME
    ''' &amp; "PhotoManager\17.0\" &amp; "View" gives SOFTWARE\BrateTro\PhotoManager\17.0\View; a
    ''' key_name passed to fncSaveRegSetting or fncGetRegSetting needs the same trailing backslash.
    ''' </summary>
    Public Const DEFAULT_KEYNAME = "SOFTWARE\BrateTro\"
    ''' <summary>
    ''' Hive used by every short-form overload, and by the fnc methods when key_root is omitted.
    ''' </summary>
    Public Const DEFAULT_KEYHANDLE As EnumRegKeyHandle = EnumRegKeyHandle.HKEY_CURRENT_USER

    ''' <summary>
    ''' Selector values local to this module, not native HKEY handle values; each root-based method
    ''' maps them to a Registry field in its Select Case. HKEY_PERFORMANCE_TEXT and
    ''' HKEY_PERFORMANCE_NLSTEXT have no Case in any of them, so passing either leaves the key as
    ''' Nothing.
    ''' </summary>
    Public Enum EnumRegKeyHandle As Integer
        HKEY_CLASSES_ROOT = 0
        HKEY_CURRENT_USER = 1
        HKEY_LOCAL_MACHINE = 2
        HKEY_USERS = 3
        HKEY_PERFORMANCE_DATA = 4
        HKEY_PERFORMANCE_TEXT = 5
        HKEY_PERFORMANCE_NLSTEXT = 6
        HKEY_CURRENT_CONFIG = 7
        HKEY_DYN_DATA = 8
    End Enum

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '		  <ValueName>-Value Name
    '  OUTPUT	: object-value as object (or NULL)
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Root As EnumRegKeyHandle, _
                                ByVal KeyPath As String, _
                                ByVal ValueName As String) As Object
        ' Resume Next turns any failure here, such as a Nothing path, missing rights or an
        ' unmatched root, into a Nothing result instead of an exception, so callers cannot tell an
        ' absent value from an unreadable one.
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey, val As Object
        key = Nothing
        val = Nothing
        Select Case Root
            Case EnumRegKeyHandle.HKEY_CLASSES_ROOT
                ' Opened read-only; OpenSubKey returns Nothing when the key does not exist, which
                ' skips the read below and leaves the result Nothing.
                key = Registry.ClassesRoot.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_USER
                key = Registry.CurrentUser.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_LOCAL_MACHINE
                key = Registry.LocalMachine.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_USERS
                key = Registry.Users.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_PERFORMANCE_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_CONFIG
                key = Registry.CurrentConfig.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_DYN_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
        End Select
        If Not key Is Nothing Then
            ' GetValue returns Nothing for a missing value name, and an empty ValueName reads the
            ' key's unnamed default value. The object comes back typed by its registry kind:
            ' REG_SZ as String, REG_DWORD as Integer, REG_QWORD as Long.
            val = key.GetValue(ValueName)
            key.Close()
        End If
        GetKeyValue = val
        On Error GoTo 0
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: object-String value as object
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As Object) As Object
        Try
            Dim value As Object
            ' Reads HKEY_CURRENT_USER\SOFTWARE\BrateTro\PhotoManager\17.0\<Key>. Key may hold
            ' several levels separated by backslashes.
            value = basRegCtrl2.GetKeyValue(DEFAULT_KEYHANDLE, DEFAULT_KEYNAME & "PhotoManager\17.0\" & Key, ValueName)
            ' The stored object is returned unchanged, so its type follows the registry kind and
            ' not DefaultValue's type; only a missing key, a missing value or a read failure gives
            ' DefaultValue.
            If value Is Nothing Then
                GetKeyValue = DefaultValue
            Else
                GetKeyValue = value
            End If
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: String-String Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                            ByVal ValueName As String, _
                            ByVal DefaultValue As String) As String
        Try
            ' DirectCast to Object makes overload resolution bind to the Object version; without
            ' it the call would bind to this String overload again and recurse without end. The
            ' object is then converted to String on assignment, so a REG_DWORD of 5 comes back as
            ' "5".
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: Integer-Integer Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As Integer) As Integer
        Try
            ' Same detour through the Object overload; the result is converted to Integer on
            ' assignment, so REG_SZ "42" yields 42, while text like "abc" or a Long beyond Integer
            ' range throws and returns DefaultValue below.
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: Long-Long Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As Long) As Long
        Try
            ' A REG_DWORD arrives as Integer and widens to Long; a REG_QWORD written by the Long
            ' SetKeyValue arrives as Long directly.
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: DateTime-DateTime Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As DateTime) As DateTime
        Try
            ' The DateTime SetKeyValue stores text, so this assignment parses that string with the
            ' current culture; text that does not parse as a date throws and returns DefaultValue.
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: Double-Double Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As Double) As Double
        Try
            ' Parses the REG_SZ text written by the Double SetKeyValue, e.g. "2.5" gives 2.5 where
            ' the decimal separator is a dot; text that does not parse returns DefaultValue.
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: GetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '             <DefaultValue>-Default Value
    '  OUTPUT	: Boolean-Boolean Value
    '  NOTE	:	
    '*******************************************************************
    Public Function GetKeyValue(ByVal Key As String, _
                                ByVal ValueName As String, _
                                ByVal DefaultValue As Boolean) As Boolean
        Try
            ' The Boolean SetKeyValue stores a REG_DWORD, so 1 converts to True and 0 to False;
            ' any nonzero number converts to True.
            GetKeyValue = GetKeyValue(Key, ValueName, DirectCast(DefaultValue, Object))
        Catch ex As Exception
            GetKeyValue = DefaultValue
        End Try
    End Function

    '*******************************************************************
    '  NAME	: DelKeyValue
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '		  <ValueName>-Value Name
    '  OUTPUT	: Boolean-function status (success or failure)
    '  NOTE	:	
    '*******************************************************************
    Public Function DelKeyValue(ByVal Root As EnumRegKeyHandle, ByVal KeyPath As String, ByVal ValueName As String) As Boolean
        ' Declared outside the Try so the Finally block can still see and close it.
        Dim key As Microsoft.Win32.RegistryKey
        Try
            key = Nothing
            Select Case Root
                Case EnumRegKeyHandle.HKEY_CLASSES_ROOT
                    ' The second argument True opens the key writable, which DeleteValue needs; a
                    ' missing key gives Nothing and a False result.
                    key = Registry.ClassesRoot.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_CURRENT_USER
                    key = Registry.CurrentUser.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_LOCAL_MACHINE
                    key = Registry.LocalMachine.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_USERS
                    key = Registry.Users.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_PERFORMANCE_DATA
                    key = Registry.PerformanceData.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_CURRENT_CONFIG
                    key = Registry.CurrentConfig.OpenSubKey(KeyPath, True)
                Case EnumRegKeyHandle.HKEY_DYN_DATA
                    key = Registry.PerformanceData.OpenSubKey(KeyPath, True)
            End Select
            If key Is Nothing Then
                DelKeyValue = False
            Else
                ' This DeleteValue overload raises ArgumentException when ValueName is absent, so
                ' deleting a value that is not there reports False through the catch below.
                key.DeleteValue(ValueName)
                key.Close()
                DelKeyValue = True
            End If

        Catch ex As ArgumentException
            DelKeyValue = False
        Catch ex As System.Security.SecurityException
            DelKeyValue = False
        Catch ex As ObjectDisposedException
            DelKeyValue = False
        Catch ex As System.UnauthorizedAccessException
            DelKeyValue = False
        Catch ex As Exception
            DelKeyValue = False
        Finally
            ' A failed delete skips the Close above.
            If Not key Is Nothing Then key.Close()
        End Try
    End Function

    '*******************************************************************
    '  NAME	: DelKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '  OUTPUT	: Boolean-function status (success or failure)
    '  NOTE	:	
    '*******************************************************************
    Public Function DelKeyValue(ByVal Key As String, _
                                ByVal ValueName As String) As Boolean
        Try
            ' Key is relative to SOFTWARE\BrateTro\PhotoManager\17.0\ under HKEY_CURRENT_USER, as
            ' in the other short-form wrappers.
            DelKeyValue = DelKeyValue(DEFAULT_KEYHANDLE, DEFAULT_KEYNAME & "PhotoManager\17.0\" & Key, ValueName)
        Catch ex As Exception
            DelKeyValue = False
        End Try
    End Function

    '*******************************************************************
    '  NAME	: IsExistKey
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '  OUTPUT	: Boolean-function status (sub key existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKey(ByVal Root As EnumRegKeyHandle, ByVal KeyPath As String) As Boolean
        ' An empty SubKeyName makes the three-argument overload report only whether KeyPath itself
        ' opens.
        IsExistKey = IsExistKey(Root, KeyPath, "")
    End Function
    '*******************************************************************
    '  NAME	: IsExistKey
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '             <SubKeyName>-Sub key name
    '  OUTPUT	: Boolean-function status (sub key existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKey(ByVal Root As EnumRegKeyHandle, _
                               ByVal KeyPath As String, _
                               ByVal SubKeyName As String) As Boolean
        ' With Resume Next, any failure leaves breturn False, so a key that cannot be read reports
        ' the same as a missing one.
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey
        Dim breturn As Boolean
        key = Nothing
        breturn = False
        Select Case Root
            Case EnumRegKeyHandle.HKEY_CLASSES_ROOT
                key = Registry.ClassesRoot.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_USER
                key = Registry.CurrentUser.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_LOCAL_MACHINE
                key = Registry.LocalMachine.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_USERS
                key = Registry.Users.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_PERFORMANCE_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_CONFIG
                key = Registry.CurrentConfig.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_DYN_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
        End Select
        If Not key Is Nothing Then
            ' The whole name must match, ignoring case as registry key names do.
            If SubKeyName.Length > 0 Then
                ' GetSubKeyNames lists only immediate children, so SubKeyName is matched one level
                ' below KeyPath; a name like "A\B" never matches, because a single key name cannot
                ' hold a backslash.
                Dim vSubKeyNames As String() = key.GetSubKeyNames()
                For Each vSubKeyName As String In vSubKeyNames
                    If String.Compare(vSubKeyName, SubKeyName, StringComparison.OrdinalIgnoreCase) = 0 Then
                        breturn = True
                        Exit For
                    End If
                Next
            Else
                breturn = True
            End If
            ' Closed whether or not a match was found, since Exit For only leaves the loop.
            key.Close()
        End If

        IsExistKey = breturn
        On Error GoTo 0
    End Function

    '*******************************************************************
    '  NAME	: IsExistKey
    '  INPUT	: <Key>-Key Name
    '  OUTPUT	: Boolean-function status (key existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKey(ByVal Key As String) As Boolean
        ' Key is relative to the default product path; the empty SubKeyName checks only that Key
        ' opens.
        IsExistKey = IsExistKey(Key, "")
    End Function

    '*******************************************************************
    '  NAME	: IsExistKey
    '  INPUT	: <Key>-Key Name
    '             <SubKeyName>-Sub key name
    '  OUTPUT	: Boolean-function status (key existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKey(ByVal Key As String, ByVal SubKeyName As String) As Boolean
        Try
            IsExistKey = IsExistKey(DEFAULT_KEYHANDLE, DEFAULT_KEYNAME & "PhotoManager\17.0\" & Key, SubKeyName)
        Catch ex As Exception
            IsExistKey = False
        End Try
    End Function

    '*******************************************************************
    '  NAME	: IsExistKeyValue
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '  OUTPUT	: Boolean-function status (value existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKeyValue(ByVal Root As EnumRegKeyHandle, _
                                    ByVal KeyPath As String) As Boolean

        ' With an empty ValueName the check is only that KeyPath opens; it does not test for an
        ' unnamed default value.
        IsExistKeyValue = IsExistKeyValue(Root, KeyPath, "")
    End Function

    '*******************************************************************
    '  NAME	: IsExistKeyValue
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '             <ValueName>-Value Name
    '  OUTPUT	: Boolean-function status (value existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKeyValue(ByVal Root As EnumRegKeyHandle, _
                                    ByVal KeyPath As String, _
                                    ByVal ValueName As String) As Boolean
        On Error Resume Next
        Dim key As Microsoft.Win32.RegistryKey
        Dim breturn As Boolean
        key = Nothing
        breturn = False
        Select Case Root
            Case EnumRegKeyHandle.HKEY_CLASSES_ROOT
                key = Registry.ClassesRoot.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_USER
                key = Registry.CurrentUser.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_LOCAL_MACHINE
                key = Registry.LocalMachine.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_USERS
                key = Registry.Users.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_PERFORMANCE_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_CONFIG
                key = Registry.CurrentConfig.OpenSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_DYN_DATA
                key = Registry.PerformanceData.OpenSubKey(KeyPath)
        End Select
        If Not key Is Nothing Then
            If ValueName.Length > 0 Then
                Dim vValueNames As String() = key.GetValueNames()
                For Each vValueName As String In vValueNames
                    ' String.Equals here is ordinal and case-sensitive, unlike the
                    ' OrdinalIgnoreCase match in IsExistKey, so asking for "width" when "Width" is
                    ' stored returns False.
                    If String.Equals(vValueName, ValueName) Then
                        breturn = True
                        Exit For
                    End If
                Next
            Else
                breturn = True
            End If
            key.Close()
        End If

        IsExistKeyValue = breturn
        On Error GoTo 0
    End Function

    '*******************************************************************
    '  NAME	: IsExistKeyValue
    '  INPUT	: <Key>-Key Name
    '  OUTPUT	: Boolean-function status (value existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKeyValue(ByVal Key As String) As Boolean
        ' The empty ValueName reduces this to a check that Key exists under the default product
        ' path.
        IsExistKeyValue = IsExistKeyValue(Key, "")
    End Function

    '*******************************************************************
    '  NAME	: IsExistKeyValue
    '  INPUT	: <Key>-Key Name
    '             <ValueName>-Value Name
    '  OUTPUT	: Boolean-function status (value existed)
    '  NOTE	:	
    '*******************************************************************
    Public Function IsExistKeyValue(ByVal Key As String, _
                                    ByVal ValueName As String) As Boolean
        Try
            IsExistKeyValue = IsExistKeyValue(DEFAULT_KEYHANDLE, DEFAULT_KEYNAME & "PhotoManager\17.0\" & Key, ValueName)
        Catch ex As Exception
            IsExistKeyValue = False
        End Try
    End Function

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Root>-Root Handle of the key
    '		  <KeyPath>-Key Path
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '		  <ValueType>-Type of Value
    '  OUTPUT	: Integer-function status (1 on success, 0 otherwise).
    '  NOTE	:	
    '*******************************************************************
    Public Function SetKeyValue(ByVal Root As EnumRegKeyHandle, _
                                ByVal KeyPath As String, _
                                ByVal ValueName As String, _
                                ByVal Value As Object, _
                                Optional ByVal ValueType As RegistryValueKind = RegistryValueKind.String) As Integer
        ' Resume Next keeps every step running after an error, so success is read from Err at the
        ' end rather than from a thrown exception.
        On Error Resume Next
        Dim iResult As Integer = 0
        Dim key As Microsoft.Win32.RegistryKey
        key = Nothing
        Select Case Root
            Case EnumRegKeyHandle.HKEY_CLASSES_ROOT
                ' CreateSubKey opens an existing key writable or creates it, including any missing
                ' intermediate keys, so the key need not exist before the write.
                key = Registry.ClassesRoot.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_USER
                key = Registry.CurrentUser.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_LOCAL_MACHINE
                key = Registry.LocalMachine.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_USERS
                key = Registry.Users.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_PERFORMANCE_DATA
                key = Registry.PerformanceData.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_CURRENT_CONFIG
                key = Registry.CurrentConfig.CreateSubKey(KeyPath)
            Case EnumRegKeyHandle.HKEY_DYN_DATA
                key = Registry.PerformanceData.CreateSubKey(KeyPath)
        End Select
        ' ValueType sets the stored kind, and Value must suit it: DWord needs an
        ' Integer-compatible value and QWord a Long-compatible one, or SetValue raises an error
        ' and the result is 0. With an unmatched Root, key is Nothing and this call errors too.
        key.SetValue(ValueName, Value, ValueType)
        ' Still runs after a failed SetValue because of Resume Next, so an opened key is closed
        ' either way.
        key.Close()
        ' Resume Next carries on past a failed write, so only an error-free run counts.
        If Err.Number = 0 Then iResult = 1
        SetKeyValue = iResult
        On Error GoTo 0
    End Function

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '		  <ValueType>-Type of Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Object, _
                           ByVal ValueType As RegistryValueKind)
        Try
            ' The 1 or 0 status from the root overload is discarded, so callers of the short-form
            ' setters never learn that a write failed.
            SetKeyValue(DEFAULT_KEYHANDLE, DEFAULT_KEYNAME & "PhotoManager\17.0\" & Key, ValueName, Value, ValueType)
        Catch ex As Exception
        End Try
    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As String)
        ' Stored as REG_SZ and read back unchanged by the String GetKeyValue.
        SetKeyValue(Key, ValueName, Value, RegistryValueKind.String)
    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Integer)
        ' Stored as REG_DWORD, which GetKeyValue returns as an Integer.
        SetKeyValue(Key, ValueName, Value, RegistryValueKind.DWord)
    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Long)
        ' REG_QWORD keeps the full 64-bit range that a DWord could not hold.
        SetKeyValue(Key, ValueName, Value, RegistryValueKind.QWord)
    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As DateTime)
        Dim sDate As String

        ' Only a value at exactly midnight is stored date-only; a nonzero part down to the
        ' millisecond switches to the full form, e.g. 00:00:00.001. ToString() omits milliseconds,
        ' so that millisecond is lost on the round trip.
        If Value.Hour = 0 AndAlso Value.Minute = 0 AndAlso Value.Second = 0 AndAlso Value.Millisecond = 0 Then
            ' In a custom format "/" stands for the current culture's date separator, so the
            ' stored text follows regional settings.
            sDate = Value.ToString("yyyy/MM/dd")
        Else
            ' Current-culture general format, which the DateTime GetKeyValue parses back with the
            ' current culture.
            sDate = Value.ToString()
        End If

        SetKeyValue(Key, ValueName, sDate, RegistryValueKind.String)

    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Double)
        ' Stored as current-culture text in a REG_SZ rather than as a numeric kind; the Double
        ' GetKeyValue converts that text back.
        SetKeyValue(Key, ValueName, Value.ToString(), RegistryValueKind.String)
    End Sub

    '*******************************************************************
    '  NAME	: SetKeyValue
    '  INPUT	: <Key>-Key Name
    '		  <ValueName>-Value Name
    '		  <Value>-Value
    '  OUTPUT	: none
    '  NOTE	:	
    '*******************************************************************
    Public Sub SetKeyValue(ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Boolean)
        Dim iValue As Integer

        ' Mapped to 1 or 0 in a REG_DWORD, matching the Boolean GetKeyValue, which treats any
        ' nonzero value as True.
        If Value Then
            iValue = 1
        Else
            iValue = 0
        End If
        SetKeyValue(Key, ValueName, iValue, RegistryValueKind.DWord)
    End Sub
    ''' <summary>
    ''' Writes Value as REG_SZ under key_name &amp; AppName &amp; "\" &amp; Key in key_root; both
    ''' the root and the base path default to the module constants. Errors are swallowed and no
    ''' status is returned.
    ''' </summary>
    Public Sub fncSaveRegSetting(ByVal AppName As String, _
                           ByVal Key As String, _
                           ByVal ValueName As String, _
                           ByVal Value As Object, _
                           Optional ByVal key_root As EnumRegKeyHandle = DEFAULT_KEYHANDLE, _
                           Optional ByVal key_name As String = DEFAULT_KEYNAME)
        Try
            ' Unlike the other wrappers, no "PhotoManager\17.0\" is inserted. AppName
            ' "PhotoManager" with Key "17.0\View" gives SOFTWARE\BrateTro\PhotoManager\17.0\View.
            Dim vKeyPath As String = key_name & AppName & "\" & Key
            SetKeyValue(key_root, vKeyPath, ValueName, Value, RegistryValueKind.String)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads from the same path fncSaveRegSetting builds, so the two pair up only with identical
    ''' AppName, Key, key_root and key_name. The stored object is returned as read, not converted to
    ''' DefaultValue's type.
    ''' </summary>
    Public Function fncGetRegSetting(ByVal AppName As String, _
                           ByVal Key As String, _
                           ByVal ValueName As String, _
                           Optional ByVal DefaultValue As Object = "", _
                           Optional ByVal key_root As EnumRegKeyHandle = DEFAULT_KEYHANDLE, _
                           Optional ByVal key_name As String = DEFAULT_KEYNAME) As Object
        Dim ReturnValue As Object = Nothing
        Try
            Dim vKeyPath As String = key_name & AppName & "\" & Key
            ReturnValue = GetKeyValue(key_root, vKeyPath, ValueName)
        Catch ex As Exception

        End Try
        ' A missing key, a missing value and any read failure all arrive here as Nothing and
        ' return DefaultValue, which is an empty string unless the caller supplies one.
        If ReturnValue Is Nothing Then
            Return DefaultValue
        Else
            Return ReturnValue
        End If
    End Function


End Module
