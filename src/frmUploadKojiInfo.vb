' Uploads the data files of the project named by the first Recent entry in the registry to Google
' Drive, once OAuth2 sign-in has finished. Load makes the form invisible, records the default
' browser, creates the shared Drive service if it is missing, and starts a polling timer. Each
' tick reads the shared resultOAuth2 value. A positive value with a service stores the account's
' user info in the registry and runs DoUploadKojiInfo. A value of -1 means sign-in is still
' pending. Any other value closes the form. The values service, resultOAuth2, OAuth2Task and
' CancelToken are shared with code outside this class.
Imports System.ComponentModel
Imports Google.Apis.Drive.v3
Imports Google.Apis.Drive.v3.Data
Imports VB = Microsoft.VisualBasic

Public Class frmUploadKojiInfo
    ''' <summary>
    ''' Captured at Load and passed to CheckBrowser on each pending tick. A False result there is
    ''' treated as the sign-in screen no longer being shown.
    ''' </summary>
    Dim defBrowser As String = ""
    ''' <summary>
    ''' Incremented on every tick. It is reset to 0 only after the 60-tick prompt, so that prompt
    ''' repeats every 60 pending ticks.
    ''' </summary>
    Dim cntTimer As Integer = 0
    ''' <summary>
    ''' Opacity 0 keeps the form invisible while it hosts the timer and owns the message boxes. The
    ''' result of the first CheckBrowser call is ignored. A positive CheckServiceCreate result
    ''' aborts with an error. Zero or a negative result lets the timer start.
    ''' </summary>
    Private Sub frmUploadKojiInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim rtn As Integer = 0
        Me.TopMost = True
        Me.Opacity = 0

        defBrowser = GetDefaultBrowser()
        Call CheckBrowser("", True)

        If IsNothing(service) Then
            rtn = CheckServiceCreate()
            If rtn > 0 Then
                MessageBox.Show(Me, "クラウド連携を行うために必要な処理が行えませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            Else
            End If

        End If

        tmrOAuth2Check.Enabled = True

    End Sub

    ''' <summary>
    ''' Returns True and shows a notice while sign-in is pending (resultOAuth2 = -1), and returns
    ''' False otherwise.
    ''' </summary>
    Private Function CheckOAuth2Run() As Boolean
        CheckOAuth2Run = True

        If resultOAuth2 = -1 Then
            MessageBox.Show(Me, "認証処理が完了していません。" & vbCrLf & "認証処理を完了してから閉じてください。", "クラウド連携", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            CheckOAuth2Run = False
        End If

    End Function

    Private Sub frmUploadKojiInfo_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

    End Sub

    ''' <summary>
    ''' Dropping the shared service means the next Load finds it Nothing and builds a new one
    ''' through CheckServiceCreate.
    ''' </summary>
    Private Sub frmUploadKojiInfo_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing

        If Not IsNothing(service) Then
            service = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Sources are read from the CLOUD\files subfolder beside the recent file. Kinfodata.csv is
    ''' required. Each optional file left as an empty string is skipped later.
    ''' </summary>
    Private Sub DoUploadKojiInfo()
        Dim sPath As String = ""
        Dim sTitle As String = ""

        Dim sFileKin As String = ""
        Dim sFileMin As String = ""
        Dim sFileZip As String = ""

        Dim sFileXml As String = ""
        Dim sFileDesign As String = ""

        ' The project title taken from the recent file names the per-project folder on Drive.
        sPath = GetFilePath(CStr(GetRegValue("Recent", "File1", "")))
        sTitle = GetFileTitle(sPath)
        sPath = sPath & "\CLOUD\files"
        Try
            If sPath.Length > 0 AndAlso IsExist(sPath) Then

                ' Kinfodata.csv is the only required file. Without it nothing is uploaded.
                If IsExist(sPath & "\Kinfodata.csv") Then
                    sFileKin = sPath & "\Kinfodata.csv"
                    If IsExist(sPath & "\Minfodata.csv") Then
                        sFileMin = sPath & "\Minfodata.csv"
                    End If
                    If IsExist(sPath & "\fig.zip") Then
                        sFileZip = sPath & "\fig.zip"
                    End If

                    If IsExist(sPath & "\KokubanFile.xml") Then
                        sFileXml = sPath & "\KokubanFile.xml"
                    End If
                    If IsExist(sPath & "\KokubanDesign.zip") Then
                        sFileDesign = sPath & "\KokubanDesign.zip"
                    End If

                Else
                    MessageBox.Show(Me, "「Googleドライブ」にアップロードするファイルがありません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Else
                MessageBox.Show(Me, "「Googleドライブ」にアップロードするファイルの場所を取得できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(Me, "「Googleドライブ」にアップロードするファイルの取得中に予期しないエラーが起きました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try

        ' The folder list is fetched once and is never refreshed. A folder created below is
        ' therefore not in it, which is why each created folder's Id is taken from CreateFolder's
        ' return value rather than searched again.
        Dim sFiles() As Google.Apis.Drive.v3.Data.File = GetAllFolders("")
        Dim sFile As Google.Apis.Drive.v3.Data.File = Nothing

        Dim sKojiFolder As String = ""

        Dim sKojiInfoFolder As String = ""
        Dim sFigGrapFolder As String = ""
        Dim sCLOUDFolder As String = ""
        Dim sfilesFolder As String = ""

        Dim sKojiInfoKinFile As String = ""
        Dim sKojiInfoMinFile As String = ""
        Dim sKojiInfoXmlFile As String = ""
        Dim sfilesGrapFile As String = ""


        Try

            If Not IsNothing(sFiles) Then

                ' Drive layout: 工事データ at the root (empty parent), then the title folder, then
                ' CLOUD, then files. 黒板レイアウト also sits under 工事データ. At each level an existing
                ' folder is reused by name under its parent, and created only when the search
                ' returns an empty id.
                sKojiInfoFolder = SearchFile(sFiles, "工事データ", "")

                If sKojiInfoFolder.Length = 0 Then
                    sFile = CreateFolder("工事データ", "", "")
                    If IsNothing(sFile) Then
                        MessageBox.Show(Me, "「Googleドライブ」に連係するフォルダを作成できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        sKojiInfoFolder = sFile.Id
                    End If
                End If

                sKojiFolder = SearchFile(sFiles, sTitle, sKojiInfoFolder)
                If sKojiFolder.Length = 0 Then
                    sFile = CreateFolder(sTitle, sKojiInfoFolder, "")
                    If IsNothing(sFile) Then
                        MessageBox.Show(Me, "「Googleドライブ」に選択中の工事フォルダを作成できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        sKojiFolder = sFile.Id
                    End If
                End If

                sFigGrapFolder = SearchFile(sFiles, "黒板レイアウト", sKojiInfoFolder)

                If sFigGrapFolder.Length = 0 Then
                    sFile = CreateFolder("黒板レイアウト", sKojiInfoFolder, "")
                    If IsNothing(sFile) Then
                        MessageBox.Show(Me, "「Googleドライブ」に黒板レイアウトフォルダを作成できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        sFigGrapFolder = sFile.Id
                    End If
                End If

                sCLOUDFolder = SearchFile(sFiles, "CLOUD", sKojiFolder)

                If sCLOUDFolder.Length = 0 Then
                    sFile = CreateFolder("CLOUD", sKojiFolder, "")
                    If IsNothing(sFile) Then
                        MessageBox.Show(Me, "「Googleドライブ」に選択中の工事フォルダを作成できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        sCLOUDFolder = sFile.Id
                    End If
                End If

                sfilesFolder = SearchFile(sFiles, "files", sCLOUDFolder)

                If sfilesFolder.Length = 0 Then
                    sFile = CreateFolder("files", sCLOUDFolder, "")
                    If IsNothing(sFile) Then
                        MessageBox.Show(Me, "「Googleドライブ」にアップロード用のフォルダを作成できませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Else
                        sfilesFolder = sFile.Id
                    End If
                End If
                ' If GetAllFolders returned Nothing, the method exits without any message.
                sFiles = Nothing
            Else
                Exit Sub
            End If


            ' The Drive v3 query "'id' in parents" lists direct children of the files folder.
            ' Exact name matches give the ids of files to overwrite. If a name occurs twice, the
            ' last match wins.
            sFiles = GetAllFiles("", "'" & sfilesFolder & "' in parents")
            Dim blnNewFile As Boolean = False

            If Not IsNothing(sFiles) Then
                If sFiles.Length <> 0 Then
                    For cntf As Integer = 0 To UBound(sFiles)
                        If sFiles(cntf).Name = "Kinfodata.csv" Then
                            sKojiInfoKinFile = sFiles(cntf).Id

                        ElseIf sFiles(cntf).Name = "Minfodata.csv" Then
                            sKojiInfoMinFile = sFiles(cntf).Id

                        ElseIf sFiles(cntf).Name = "fig.zip" Then
                            sfilesGrapFile = sFiles(cntf).Id

                        ElseIf sFiles(cntf).Name = "KokubanFile.xml" Then
                            sKojiInfoXmlFile = sFiles(cntf).Id

                        End If
                    Next
                End If
            End If

            ' Only the Kinfodata.csv result is kept. The final success or failure message depends
            ' on it alone, not on the optional files.
            If sKojiInfoKinFile.Length > 0 Then
                blnNewFile = UpDateGoogleDrive(sFileKin, sKojiInfoKinFile)
            Else

                blnNewFile = UploadGoogleDrive(sFileKin, sfilesFolder)
            End If

            ' Each optional file is updated in place when Drive already has one with the same name
            ' in the files folder, and uploaded there otherwise.
            If sFileMin.Length > 0 Then
                If sKojiInfoMinFile.Length > 0 Then
                    UpDateGoogleDrive(sFileMin, sKojiInfoMinFile)
                Else
                    UploadGoogleDrive(sFileMin, sfilesFolder)
                End If
            End If


            If sFileZip.Length > 0 Then
                If sfilesGrapFile.Length > 0 Then
                    UpDateGoogleDrive(sFileZip, sfilesGrapFile)
                Else
                    UploadGoogleDrive(sFileZip, sfilesFolder)
                End If
            End If

            If sFileXml.Length > 0 Then
                If sKojiInfoXmlFile.Length > 0 Then
                    UpDateGoogleDrive(sFileXml, sKojiInfoXmlFile)
                Else
                    UploadGoogleDrive(sFileXml, sfilesFolder)
                End If
            End If

            ' The design zip goes to 黒板レイアウト, not to files. sKojiInfoKinFile is reused to hold its
            ' existing id. It is cleared first so that the Kinfodata.csv id cannot cause the wrong
            ' Drive file to be overwritten.
            If sFileDesign.Length > 0 Then
                sKojiInfoKinFile = ""
                ' Lists the layout folder's children to find an existing KokubanDesign.zip.
                sFiles = GetAllFiles("", "'" & sFigGrapFolder & "' in parents")
                If Not IsNothing(sFiles) Then
                    If sFiles.Length <> 0 Then

                        For cntf As Integer = 0 To UBound(sFiles)
                            If sFiles(cntf).Name = "KokubanDesign.zip" Then
                                sKojiInfoKinFile = sFiles(cntf).Id

                            End If
                        Next

                    End If
                End If

                If sKojiInfoKinFile.Length > 0 Then
                    UpDateGoogleDrive(sFileDesign, sKojiInfoKinFile)
                Else
                    UploadGoogleDrive(sFileDesign, sFigGrapFolder)
                End If
            End If


            If blnNewFile Then
                MessageBox.Show("工事情報ファイルを「Googleドライブ」にアップロードしました。" & vbCrLf & "「電子小黒板 PhotoManager」と連携できるようになります。", "クラウド連携", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("「Googleドライブ」にファイルが正しくアップロードできませんでした。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Catch ex As Exception
            MessageBox.Show(Me, "アップロード中に予期しないエラーが発生しました。" & vbCrLf & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try


    End Sub

    ''' <summary>
    ''' The timer is stopped first so that slow network calls or modal boxes cannot re-enter the
    ''' handler. Only the paths that keep waiting turn it back on.
    ''' </summary>
    Private Sub tmrOAuth2Check_Tick(sender As Object, e As EventArgs) Handles tmrOAuth2Check.Tick
        tmrOAuth2Check.Enabled = False

        cntTimer += 1

        Try
            If resultOAuth2 > 0 Then
                If Not IsNothing(service) Then

                    ' Google Drive API Service.
                    Try
                        ' Every Execute() sends a separate API request. The Fields mask limits the
                        ' response to the quota and the listed user properties.
                        Dim aboutRequest As Google.Apis.Drive.v3.AboutResource.GetRequest = service.About.Get()
                        aboutRequest.Fields = "storageQuota,user/displayName,user/emailAddress,user/permissionId,user/kind,user/me"
                        aboutRequest.Execute()
                        Console.WriteLine(aboutRequest.Execute().User.DisplayName)
                        Console.WriteLine(aboutRequest.Execute().User.EmailAddress)
                        Console.WriteLine(aboutRequest.Execute().User.PermissionId)
                        Console.WriteLine(aboutRequest.Execute().User.Kind)
                        Console.WriteLine(aboutRequest.Execute().User.Me)
                        ' The email address and display name are stored as code page 932 bytes in
                        ' binary registry values. A failure here is only written to the console
                        ' and does not stop the upload.
                        If aboutRequest.Execute().User.EmailAddress.Length > 0 Then
                            Dim wkArray() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(aboutRequest.Execute().User.EmailAddress)
                            Call SetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, "SOFTWARE\BrateTro\PhotoManager\17.0\Cloud", "PMUseE", wkArray, Microsoft.Win32.RegistryValueKind.Binary)
                        End If

                        If aboutRequest.Execute().User.DisplayName.Length > 0 Then
                            Dim wkArray() As Byte = System.Text.Encoding.GetEncoding(932).GetBytes(aboutRequest.Execute().User.DisplayName)
                            Call SetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, "SOFTWARE\BrateTro\PhotoManager\17.0\Cloud", "PMUseN", wkArray, Microsoft.Win32.RegistryValueKind.Binary)
                        End If

                    Catch ex As Exception
                        Console.WriteLine("ユーザー情報の取得がうまくいきませんでした" & ex.Message)
                    End Try

                    Call DoUploadKojiInfo()
                Else
                    tmrOAuth2Check.Enabled = True

                    Exit Sub
                End If
                Me.Close()
                Me.Dispose()
            ElseIf resultOAuth2 = -1 Then
                ' When CheckBrowser reports False, an unfinished sign-in task is cancelled and
                ' resultOAuth2 is set to 0. The timer is restarted, so the next tick reaches the
                ' final Else branch and closes the form.
                If CheckBrowser(defBrowser, False) = False Then
                    If OAuth2Task.IsCompleted = False Then
                        Try
                            CancelToken.Cancel()
                        Catch ex As Exception
                        End Try
                        resultOAuth2 = 0
                    End If
                    MessageBox.Show(Me, "認証画面が表示されていない可能性があるため処理を中止します。", "クラウド連携", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    tmrOAuth2Check.Enabled = True
                    Exit Sub
                Else
                    ' After 60 ticks the user chooses. Cancel, which is the default button, stops
                    ' sign-in and sets resultOAuth2 to 0, so the next tick closes the form. OK
                    ' keeps waiting and restarts the count for another 60 ticks.
                    If cntTimer = 60 Then
                        Dim str As String = "一定期間が経過しましたが応答がありませんでした。" & vbCrLf _
                            & "現在認証中の方・認証作業が終了した方は「OK」を押して下さい。" & _
                            "この作業を中断する方は「キャンセル」を押して作業を終了してください。"
                        If MessageBox.Show(Me, str, "クラウド連携", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then
                            If OAuth2Task.IsCompleted = False Then
                                Try
                                    CancelToken.Cancel()
                                Catch ex As Exception
                                End Try
                            End If
                            resultOAuth2 = 0
                        End If
                        cntTimer = 0
                    End If
                    tmrOAuth2Check.Enabled = True
                    Exit Sub
                End If

            Else
                ' Any other value, such as 0 after a cancel, ends without uploading.
                Me.Close()
                Me.Dispose()
            End If
        Catch ex As Exception
            ' Any exception in the tick closes and disposes the form. The timer stays stopped.
            MessageBox.Show(Me, "アップロード確認中にエラーが発生しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Close()
            Me.Dispose()
        End Try

    End Sub
End Class
