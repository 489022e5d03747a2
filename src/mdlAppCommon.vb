Imports System.Threading
Imports Google.Apis.Drive.v3

''' <summary>
''' State and helpers shared by the cloud forms: the signed-in Drive client, the state of the
''' pending sign-in, the Drive folder and file lookups, and the browser and Windows checks.
''' </summary>
Module mdlAppCommon

#Region "宣言セクション"
    Private Const MIME_FOLDER As String = "application/vnd.google-apps.folder"
    Private Const MIME_DEFAULT As String = "application/octet-stream"

    ''' <summary>
    ''' The signed-in Drive client. Nothing until a sign-in succeeds; the forms clear it on close.
    ''' </summary>
    Public service As DriveService = Nothing
    ''' <summary>
    ''' -1 while a sign-in is pending, above 0 once it succeeded and service is set, 0 when it
    ''' failed or was cancelled.
    ''' </summary>
    Public resultOAuth2 As Integer = 0
    Public OAuth2Task As Task = Nothing
    Public CancelToken As CancellationTokenSource = Nothing
#End Region

#Region "Googleドライブ"
    ''' <summary>
    ''' Starts a sign-in into OAuth2Task. Returns 0 when it was started and 1 when it could not be.
    ''' A stored sign-in completes before this returns.
    ''' </summary>
    Public Function CheckServiceCreate() As Integer
        Try
            resultOAuth2 = -1
            CancelToken = New CancellationTokenSource()
            OAuth2Task = OAuth2GoogleDrive("", CancelToken.Token)
            CheckServiceCreate = 0
        Catch ex As Exception
            resultOAuth2 = 0
            CheckServiceCreate = 1
        End Try
    End Function

    ''' <summary>
    ''' Every folder that is not trashed, only those under parentId when it is given. An empty
    ''' array when there are none; Nothing without a service or when the request fails.
    ''' </summary>
    Public Function GetAllFolders(ByVal parentId As String) As Data.File()
        GetAllFolders = ListDriveFiles(parentId, "mimeType='" & MIME_FOLDER & "'", "id, name, parents")
    End Function

    ''' <summary>
    ''' The files that match query and are not trashed, only those under parentId when it is
    ''' given. Empty array and Nothing as in GetAllFolders.
    ''' </summary>
    Public Function GetAllFiles(ByVal parentId As String, ByVal query As String) As Data.File()
        GetAllFiles = ListDriveFiles(parentId, query, "id, name, parents, mimeType")
    End Function

    ''' <summary>
    ''' Reads every result page of one files.list query.
    ''' </summary>
    Private Function ListDriveFiles(ByVal parentId As String, ByVal query As String, ByVal fields As String) As Data.File()
        If IsNothing(service) Then
            Return Nothing
        End If
        Try
            Dim list As New List(Of Data.File)
            Dim request As FilesResource.ListRequest = service.Files.List()
            request.Q = query & " and trashed=false"
            If parentId.Length > 0 Then
                request.Q = "'" & parentId & "' in parents and " & request.Q
            End If
            request.Fields = "nextPageToken, files(" & fields & ")"
            Do
                Dim result As Data.FileList = request.Execute()
                If Not IsNothing(result.Files) Then
                    list.AddRange(result.Files)
                End If
                request.PageToken = result.NextPageToken
            Loop While Not String.IsNullOrEmpty(request.PageToken)
            Return list.ToArray()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The id of the entry named exactly name whose parents hold parentId (any parent when
    ''' parentId is empty); "" when there is none.
    ''' </summary>
    Public Function SearchFile(ByVal files() As Data.File, ByVal name As String, ByVal parentId As String) As String
        For Each f As Data.File In files
            If f.Name = name Then
                If parentId.Length = 0 OrElse (Not IsNothing(f.Parents) AndAlso f.Parents.Contains(parentId)) Then
                    Return f.Id
                End If
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Creates a folder under parentId, at the root when it is empty. Nothing when that fails.
    ''' </summary>
    Public Function CreateFolder(ByVal name As String, ByVal parentId As String, ByVal description As String) As Data.File
        If IsNothing(service) Then
            Return Nothing
        End If
        Try
            Dim folder As New Data.File()
            folder.Name = name
            folder.Description = description
            folder.MimeType = MIME_FOLDER
            If parentId.Length > 0 Then
                folder.Parents = New List(Of String)() From {parentId}
            End If
            Dim request As FilesResource.CreateRequest = service.Files.Create(folder)
            request.Fields = "id, name, parents"
            Return request.Execute()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The content type registered for the file's extension (HKEY_CLASSES_ROOT\.ext, value
    ''' "Content Type"), else application/octet-stream.
    ''' </summary>
    Public Function GetMimeType(ByVal fileName As String) As String
        Dim mime As String = CStr(GetKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, IO.Path.GetExtension(fileName), "Content Type"))
        If String.IsNullOrEmpty(mime) Then
            mime = MIME_DEFAULT
        End If
        GetMimeType = mime
    End Function
#End Region

#Region "ブラウザ・OS"
    ''' <summary>
    ''' The process name of the user's default web browser, from the http UserChoice ProgId and
    ''' that ProgId's open command; "" when none is found.
    ''' </summary>
    Public Function GetDefaultBrowser() As String
        Dim progId As String = CStr(GetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, "Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice", "ProgId"))
        If String.IsNullOrEmpty(progId) Then
            Return ""
        End If
        Dim command As String = CStr(GetKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, progId & "\shell\open\command", ""))
        If String.IsNullOrEmpty(command) Then
            Return ""
        End If
        ' The program is the quoted first part of the command, or the text up to the first space.
        If command.StartsWith("""") Then
            command = command.Substring(1).Split(""""c)(0)
        Else
            command = command.Split(" "c)(0)
        End If
        GetDefaultBrowser = GetFileTitleNoExt(command)
    End Function

    ''' <summary>
    ''' True when a process named browser runs (the default browser when browser is ""). With
    ''' activate, its window is brought to the front; errors there are ignored.
    ''' </summary>
    Public Function CheckBrowser(ByVal browser As String, ByVal activate As Boolean) As Boolean
        If browser.Length = 0 Then
            browser = GetDefaultBrowser()
            If browser.Length = 0 Then
                Return False
            End If
        End If
        Dim procs() As Process = Process.GetProcessesByName(browser)
        If procs.Length = 0 Then
            Return False
        End If
        If activate Then
            Try
                AppActivate(procs(0).Id)
            Catch ex As Exception
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Windows' display name such as "Windows 11 Pro". Windows 11 still records "Windows 10" in
    ''' ProductName, so build 22000 and later is named Windows 11. Without those values,
    ''' Environment.OSVersion's text.
    ''' </summary>
    Public Function GetOSDisplayString() As String
        Const KEY_CURRENTVERSION As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"
        Dim product As String = CStr(GetKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, KEY_CURRENTVERSION, "ProductName"))
        If String.IsNullOrEmpty(product) Then
            Return Environment.OSVersion.ToString()
        End If
        Dim build As Integer
        If Integer.TryParse(CStr(GetKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, KEY_CURRENTVERSION, "CurrentBuildNumber")), build) AndAlso build >= 22000 Then
            product = product.Replace("Windows 10", "Windows 11")
        End If
        GetOSDisplayString = product
    End Function
#End Region

End Module
