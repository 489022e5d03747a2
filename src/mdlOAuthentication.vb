Imports System.IO
Imports System.Threading
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Drive.v3
Imports Google.Apis.Services
Imports Google.Apis.Util.Store

''' <summary>
''' Google sign-in for the Drive client. The token store keeps the sign-in, so a stored one is
''' reused without opening the browser.
''' </summary>
Module mdlOAuthentication

#Region "定数"
    ''' <summary>
    ''' The FileDataStore folder under the user's application data folder.
    ''' </summary>
    Public Const TOKEN_STORE_FOLDER As String = "PMCNTGD.GoogleDrive"
    ''' <summary>
    ''' The user id of the token store entry when the caller gives none.
    ''' </summary>
    Public Const DEFAULT_USER As String = "user"
    ''' <summary>
    ''' The OAuth client id and secret, beside the program.
    ''' </summary>
    Private Const CLIENT_SECRET_FILE As String = "client_secret.json"
#End Region

    ''' <summary>
    ''' Signs user in with the Drive scope and creates service. Sets resultOAuth2 above 0 on
    ''' success; on failure or cancellation service stays Nothing and resultOAuth2 becomes 0.
    ''' </summary>
    Public Async Function OAuth2GoogleDrive(ByVal user As String, ByVal cancellationToken As CancellationToken) As Task
        Try
            If user.Length = 0 Then
                user = DEFAULT_USER
            End If
            Dim credential As UserCredential
            Using stream As New FileStream(Path.Combine(My.Application.Info.DirectoryPath, CLIENT_SECRET_FILE), FileMode.Open, FileAccess.Read)
                credential = Await GoogleWebAuthorizationBroker.AuthorizeAsync(GoogleClientSecrets.FromStream(stream).Secrets,
                                                                               {DriveService.Scope.Drive}, user, cancellationToken,
                                                                               New FileDataStore(TOKEN_STORE_FOLDER))
            End Using

            Dim initializer As New BaseClientService.Initializer()
            initializer.HttpClientInitializer = credential
            initializer.ApplicationName = AppTitle
            ' Unset, the client talks to Google's own address.
            Dim baseUri As String = CStr(GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DRIVEBASEURI, ""))
            If baseUri.Length > 0 Then
                initializer.BaseUri = baseUri
            End If
            service = New DriveService(initializer)
            resultOAuth2 = 1
        Catch ex As Exception
            Console.WriteLine("認証できませんでした" & ex.Message)
            service = Nothing
            resultOAuth2 = 0
        End Try
    End Function

End Module
