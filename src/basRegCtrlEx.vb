''' <summary>
''' Gives section-and-key access to settings under
''' HKEY_CURRENT_USER\SOFTWARE\BrateTro\PhotoManager\17.0\&lt;Section&gt;, built on
''' basRegCtrl2.GetKeyValue and SetKeyValue. GetRegValue returns the stored object or Def. The typed
''' getters turn that object into text and parse it, returning the type's zero value when parsing
''' fails. SetRegValue always writes text, which the getters parse back.
''' </summary>
Module basRegCtrlEx

    Private Function IsBoolString(ByVal s As String) As Boolean
        Dim ilen As Integer

        ilen = Len(s)
        ' Length is checked first, so only 4- or 5-character strings are uppercased and compared;
        ' a padded " true" fails.
        If ilen = 5 Then
            IsBoolString = (UCase(s) = "FALSE")
        ElseIf ilen = 4 Then
            IsBoolString = (UCase(s) = "TRUE")
        Else
            IsBoolString = False
        End If
    End Function
    Public Function GetRegValue(ByVal Section As String, ByVal Key As String, ByVal Def As Object) As Object
        Dim obj As Object
        On Error Resume Next
        obj = basRegCtrl2.GetKeyValue(basRegCtrl2.EnumRegKeyHandle.HKEY_CURRENT_USER, "SOFTWARE\BrateTro\PhotoManager\17.0\" & Section, Key)
        If IsNothing(obj) Then
            GetRegValue = Def
        Else
            GetRegValue = obj
        End If
        On Error GoTo 0
    End Function
    Public Function GetRegValueBool(ByVal Section As String, ByVal Key As String, ByVal Def As Object) As Boolean
        Dim b As Boolean
        Try
            'REM 使用 如果是0則自動轉成flase
            If Boolean.TryParse(GetRegValue(Section, Key, Def).ToString(), b) = True Then
                Return b
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function
    Public Function GetRegValueInteger(ByVal Section As String, ByVal Key As String, ByVal Def As Object) As Integer
        Dim outputInt As Integer
        Try
            ' On a parse failure the result is 0, not Def; e.g. stored "12.5" gives 0.
            If Integer.TryParse(GetRegValue(Section, Key, Def).ToString(), outputInt) = True Then
                Return outputInt
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function
    Public Function GetRegValueSingle(ByVal Section As String, ByVal Key As String, ByVal Def As Object) As Single
        Dim outputSng As Single
        Try
            If Single.TryParse(GetRegValue(Section, Key, Def).ToString(), outputSng) = True Then
                Return outputSng
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function
    Public Function GetRegValueDouble(ByVal Section As String, ByVal Key As String, ByVal Def As Object) As Double
        Dim outputdou As Double
        Try
            If Double.TryParse(GetRegValue(Section, Key, Def).ToString(), outputdou) = True Then
                Return outputdou
            Else
                Return Nothing
            End If
        Catch
            Return Nothing
        End Try
    End Function

    Public Function SetRegValue(ByVal Section As String, ByVal Key As String, ByVal Setting As Object) As Integer
        On Error Resume Next
        ' CStr turns True into "True", which GetRegValueBool parses back; the result is
        ' SetKeyValue's 1 on success or 0 on failure.
        SetRegValue = basRegCtrl2.SetKeyValue(basRegCtrl2.EnumRegKeyHandle.HKEY_CURRENT_USER, "SOFTWARE\BrateTro\PhotoManager\17.0\" & Section, Key, CStr(Setting), Microsoft.Win32.RegistryValueKind.String)
        On Error GoTo 0
    End Function
End Module
