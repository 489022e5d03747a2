' Uploads the PNG files in the user's Desktop\imagechange folder to Google Drive once sign-in has
' finished. Load keeps the form topmost and invisible, records the default browser, connects the
' shared service if it is not yet set, and then starts the timer. Each tick reads the shared
' resultOAuth2: a positive value runs the upload, -1 keeps waiting while the browser stays open,
' and any other value closes the form. The upload finds or creates the folder chain 工事データ, the
' ledger title, CLOUD and files, and puts every PNG into the last of these. Closing is refused
' while resultOAuth2 is still -1.
Imports Google.Apis.Drive.v3.Data

Public Class frmUploadFIGfiles

    ''' <summary>
    ''' Default browser found at load, passed to CheckBrowser on each tick to judge whether the
    ''' sign-in window may still be open.
    ''' </summary>
    Private defBrowser As String = ""
    ''' <summary>
    ''' Ticks since the last prompt; at 10 the user is asked whether to keep waiting, and OK resets
    ''' it to 0.
    ''' </summary>
    Private cntTimer As Integer = 0

    Private Sub frmUploadFIGfiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim intRet As Integer = 0

        'フォームを最前面へ
        Me.TopMost = True

        '最初はフォームを透明にしておく
        Me.Opacity = 0

        'デフォルトのブラウザを調べておく
        defBrowser = GetDefaultBrowser()
        'ブラウザの状態をチェックし、既に起動していれば前面に移動する
        CheckBrowser("", True)

        'Googleドライブへの接続
        If IsNothing(service) Then
            ' A positive result from CheckServiceCreate means failure, so the form closes before
            ' the timer starts and nothing is uploaded.
            intRet = CheckServiceCreate()
            If intRet > 0 Then
                Call MsgBox("クラウド連携を行うために必要な処理が行えませんでした。", vbExclamation + vbOKOnly, "エラー")
                Me.Hide()
                Me.Close()
                Exit Sub
            End If
        End If
        '認証処理が完了してから画面を表示する
        tmrOAuth2Check.Enabled = True

    End Sub

    Private Sub frmUploadFIGfiles_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        If Not IsNothing(service) Then
            ' Clearing the shared service makes the next Load create a new one through
            ' CheckServiceCreate.
            service = Nothing
        End If
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub frmUploadFIGfiles_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The window stays while sign-in is pending (-1), as the message asks. The cancel paths set
        ' 0 before calling Close, so they close without it.
        If resultOAuth2 = -1 Then
            Call MsgBox("認証処理が完了していません。" & vbCrLf & "認証処理を完了してから閉じてください。", vbInformation, "クラウド連携")
            e.Cancel = True
            Exit Sub
        End If
        If Not IsNothing(service) Then
            service = Nothing
        End If
        Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub DoUploadFigFile()
        Dim pic() As String = Nothing
        Try
            ' Only PNG files directly in the user's Desktop\imagechange folder are taken. An empty
            ' folder or a read error shows a message and closes without uploading.
            pic = System.IO.Directory.GetFiles(System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "imagechange"), "*.png")
            If pic.Length <= 0 Then
                Call MsgBox("Googleドライブにアップロードするファイルがありません。", vbExclamation + vbOKOnly, "エラー")
                GoTo CLOSEFORM_LABEL
            End If
        Catch ex As Exception
            Call MsgBox("Googleドライブにアップロードするファイルの取得中に予期しないエラーが起きました。", vbExclamation + vbOKOnly, "エラー")
            GoTo CLOSEFORM_LABEL
        End Try

        '工事台帳がGoogleドライブに保存されている情報を取得
        Dim FolderList() As Google.Apis.Drive.v3.Data.File = GetAllFolders("")
        Dim objFolder As Google.Apis.Drive.v3.Data.File = Nothing
        Dim KojiTitle As String = ""
        Dim KojiDataFolderID As String = ""
        Dim KojiFolderID As String = ""
        Dim CloudFolderID As String = ""
        Dim UploadFolderID As String = ""

        '選択中の工事台帳
        KojiTitle = GetFileTitle(GetFilePath(CStr(GetRegValue("Recent", "File1", ""))))

        'Googleドライブのフォルダ一覧が取得できた場合はここを通る
        If Not IsNothing(FolderList) Then
            ' Each level is searched under the ID found or created at the step before, so the
            ' chain is built from the top down.
            KojiDataFolderID = SearchFile(FolderList, "工事データ", "")
            '必要なフォルダがない場合は作る
            If KojiDataFolderID.Length = 0 Then
                'アップルードするファイルを保存するためのフォルダーを作成する
                objFolder = CreateFolder("工事データ", "", "")
                If IsNothing(objFolder) Then
                    Call MsgBox("Googleドライブに連係するフォルダを作成できませんでした。", vbExclamation + vbOKOnly, "エラー")
                    GoTo CLOSEFORM_LABEL
                End If
                KojiDataFolderID = objFolder.Id
            End If

            '必要なフォルダがない場合は作る
            KojiFolderID = SearchFile(FolderList, KojiTitle, KojiDataFolderID)
            If KojiFolderID.Length = 0 Then
                'アップルードするファイルを保存するためのフォルダーを作成する
                objFolder = CreateFolder(KojiTitle, KojiDataFolderID, "")
                If IsNothing(objFolder) Then
                    Call MsgBox("Googleドライブに選択中の工事フォルダを作成できませんでした。", vbExclamation + vbOKOnly, "エラー")
                    GoTo CLOSEFORM_LABEL
                End If
                KojiFolderID = objFolder.Id
            End If

            '必要なフォルダがない場合は作る
            CloudFolderID = SearchFile(FolderList, "CLOUD", KojiFolderID)
            If CloudFolderID.Length = 0 Then
                'アップルードするファイルを保存するためのフォルダーを作成する
                objFolder = CreateFolder("CLOUD", KojiFolderID, "")
                If IsNothing(objFolder) Then
                    Call MsgBox("Googleドライブに選択中の工事フォルダを作成できませんでした。", vbExclamation + vbOKOnly, "エラー")
                    GoTo CLOSEFORM_LABEL
                End If
                CloudFolderID = objFolder.Id
            End If

            '必要なフォルダがない場合は作る
            UploadFolderID = SearchFile(FolderList, "files", CloudFolderID)
            If UploadFolderID.Length = 0 Then
                'アップルードするファイルを保存するためのフォルダーを作成する
                objFolder = CreateFolder("files", CloudFolderID, "")
                If IsNothing(objFolder) Then
                    Call MsgBox("Googleドライブにアップロード用のフォルダを作成できませんでした。", vbExclamation + vbOKOnly, "エラー")
                    GoTo CLOSEFORM_LABEL
                End If
                UploadFolderID = objFolder.Id
            End If

            FolderList = Nothing
        End If

        ' A failed upload shows a message, and the loop goes on with the next file.
        For idx As Integer = 0 To UBound(pic)
            'Rev20160216 独自sub化
            If UploadGoogleDrive(pic(idx), UploadFolderID) = False Then
                Call MsgBox("Googleドライブにファイルが正しくアップロードできませんでした。", vbExclamation + vbOKOnly, "エラー")
            End If
        Next

' Every exit of the upload, whether it succeeds or fails, ends here and closes the form.
CLOSEFORM_LABEL:
        Me.Hide()
        Me.Close()
    End Sub

    Private Sub tmrOAuth2Check_Tick(sender As Object, e As EventArgs) Handles tmrOAuth2Check.Tick
        Dim lngRet As Long

        ' The timer is stopped at the start of each tick so that a message box or the upload
        ' cannot start another tick. It is turned back on at the end only while the wait goes on.
        tmrOAuth2Check.Enabled = False
        cntTimer += 1

        '(1)戻り値が1であればcloseまで処理を進める
        If resultOAuth2 > 0 Then
            Call DoUploadFigFile()
            Exit Sub
            '(2)-1がセットされている場合は待機
        ElseIf resultOAuth2 = -1 Then
            'ブラウザの状態をチェック
            If CheckBrowser(defBrowser, False) = False Then
                'ブラウザの閉じられたときの処理
                If Not OAuth2Task.IsCompleted Then
                    Try
                        ' Any exception from Cancel is ignored, so the form still closes.
                        Call CancelToken.Cancel()
                    Catch ex As Exception

                    End Try
                    ' Set before Close so the Closing handler does not keep the window as still
                    ' pending.
                    resultOAuth2 = 0
                End If
                Call MessageBox.Show(Me, "認証画面が表示されていない可能性があるため処理を中止します。", "クラウド連携", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Hide()
                Me.Close()

                Exit Sub

            Else
                '確認用ダイアログの表示
                If cntTimer = 10 Then
                    Dim strWork As String = ""
                    strWork = "一定期間が経過しましたが応答がありませんでした。" & vbCrLf &
                    "現在認証中の方・認証作業が終了した方は「OK」を押して下さい。この作業を中断する方は「キャンセル」を押して作業を終了してください。"
                    ' Cancel is the default button.
                    lngRet = MessageBox.Show(Me, strWork, "クラウド連携", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)

                    If lngRet = DialogResult.Cancel Then
                        If Not OAuth2Task.IsCompleted Then
                            Try
                                Call CancelToken.Cancel()
                            Catch ex As Exception

                            End Try
                        End If
                        ' Setting 0 before Close lets the Closing handler close the window.
                        resultOAuth2 = 0
                        Me.Hide()
                        Me.Close()
                        Exit Sub
                    End If
                    cntTimer = 0
                End If
            End If
            ' The timer is turned back on only on the waiting path; every other path has already
            ' closed the form.
            tmrOAuth2Check.Enabled = True
        Else
            '(2)エラーであればcloseまで処理を進める
            Me.Hide()
            Me.Close()
        End If
    End Sub

End Class
