''' <summary>
''' Runs a whole import from Google Drive while loading, on a hidden form, and then closes itself.
''' It finds the Drive folder 工事データ, then the project folder named after the registry's most recent
''' file, then its CLOUD folder, and makes a "downloaded" folder under CLOUD when there is none.
''' Each file in CLOUD is saved into a local CLOUD folder beside the recent file and then moved on
''' Drive into "downloaded". A progress window shows how far it has got and lets the user cancel
''' between files. The shared bDlflag becomes the registry value Cloud\CloudDLSuccess, and the
''' shared service object is cleared when the form closes.
''' </summary>
Public Class frmImportPhoto_GD

#Region "宣言セクション"
    ' モジュール内変数宣言:
    Private mProgress As frmProgress
    ''' <summary>
    ''' Set to True once at least one file has been downloaded and moved. At ExitLoad it decides
    ''' whether CloudDLSuccess is 1 or 0.
    ''' </summary>
    Private bDlflag As Boolean = False
    Private kojiFolderId As String = ""
    Private cloudFolderId As String = ""
    Private backupFolderId As String = ""
    Private dlgTitle As String = "クラウドから取り込み"
#End Region

#Region "フォーム関連イベントプロシージャ"
    Private Sub frmImportPhoto_GD_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The form is kept invisible and on top, so that only its message boxes and the progress
        ' window are seen.
        Me.TopMost = True
        Me.Opacity = 0

        ' service is shared beyond this form and is set to Nothing when the form closes, so each
        ' import opened from the menu sets it up again here.
        If IsNothing(service) = True Then
            '未ログオン時
            If CheckServiceCreate() <> 0 Then
                MessageBox.Show(Me, "クラウドから取り込みを行うために必要な処理が行えませんでした。", "エラー",
                              MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Close is called again at ExitLoad, after the registry flag has been written.
                Me.Hide()
                Me.Close()
                GoTo ExitLoad
            End If
        End If

        Dim folderName As String
        Dim driveFolders As Google.Apis.Drive.v3.Data.File() = Nothing
        Dim fList As Google.Apis.Drive.v3.Data.File = Nothing

        '「境界点データ管理システム体系」フォルダーを検索する
        driveFolders = GetAllFolders("")

        '対象のフォルダーが見つかった場合
        Dim folderId As String = ""
        ' The project folder name and the local download path both come from the registry entry
        ' Recent\File1. This keeps the Drive project folder and the local CLOUD folder tied to the
        ' same project.
        folderName = GetFileTitle(GetFilePath(CStr(GetRegValue("Recent", "File1", ""))))
        If IsNothing(driveFolders) = False Then
            If driveFolders.Count > 0 Then
                ' Each lookup searches under the id found in the step before. Once one lookup
                ' returns an empty id, the lookups after it cannot match, and the check below
                ' stops the import.
                folderId = SearchFile(driveFolders, "工事データ", "")
                kojiFolderId = SearchFile(driveFolders, folderName, folderId)
                cloudFolderId = SearchFile(driveFolders, "CLOUD", kojiFolderId)
                Try
                    If cloudFolderId.Length > 0 Then
                        backupFolderId = SearchFile(driveFolders, "downloaded", cloudFolderId)
                        If backupFolderId.Length = 0 Then
                            ' The "downloaded" folder is where each imported file is moved on
                            ' Drive, so it must exist before any download begins.
                            fList = CreateFolder("downloaded", cloudFolderId, "")
                            If IsNothing(fList) = True Then
                                '失敗した場合はそのまま終了
                                MessageBox.Show(Me, "「Googleドライブ」にバックアップ用のフォルダを作成できませんでした。", "エラー",
                                MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                GoTo ExitLoad
                            Else
                                backupFolderId = fList.Id
                            End If
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(Me, "バックアップフォルダの作成中に予期しないエラーが発生しました。" & vbNewLine &
                                    "ダウンロードを中止します。", "エラー",
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GoTo ExitLoad
                End Try
                fList = Nothing
                driveFolders = Nothing
            End If
        End If

        ' All four ids must be non-empty. They stay empty if Drive returned no folders at all.
        If (folderId.Length = 0 OrElse kojiFolderId.Length = 0) OrElse (cloudFolderId.Length = 0 OrElse backupFolderId.Length = 0) Then
            '該当フォルダが取得できない場合
            MessageBox.Show(Me, "「Googleドライブ」に連携する工事データが見つかりませんでした。", "エラー",
            MessageBoxButtons.OK, MessageBoxIcon.Warning)
            GoTo ExitLoad
        End If

        Dim ct_path As String = ""
        Dim ct_outfile As String = ""
        Dim files As Google.Apis.Drive.v3.Data.File() = Nothing
        Dim fID As String = ""
        Dim tmpcnt As Integer = 0
        Dim relook As Boolean = False
        Dim sw As New System.Diagnostics.Stopwatch
        Dim bMeasured As Boolean = False
        Dim request As Google.Apis.Drive.v3.FilesResource.GetRequest
        Dim file As Google.Apis.Drive.v3.Data.File
        Dim stream As System.IO.FileStream

        '「Googleドライブ」の連携する工事データデータの「CLOUD」フォルダー内に存在するファイルを取得する
        files = GetAllFiles(cloudFolderId, "mimeType!='application/vnd.google-apps.folder'")

        ' ダウンロードフォルダの取得
        ct_path = AddPathBackslash(GetFilePath(CStr(GetRegValue("Recent", "File1", "")))) & "CLOUD"
        Debug.WriteLine("〇ダウンロード先:" & ct_path)

        'ダウンロードフォルダの存在チェック
        If IsFolder(ct_path) = False Then
            'ダウンロードフォルダがない場合
            Debug.WriteLine("〇クラウドからのダウンロード先のディレクトリがありません。新規作成します。")
            CreateFolderReflexive(ct_path)
        End If
        Dim ct_files As String() = System.IO.Directory.GetFiles(ct_path, "*")

        'ダウンロード開始
        If IsNothing(files) = False AndAlso files.Length > 0 Then

            ' Cleared before the loop, so that only files imported in this run count as success.
            If bDlflag = True Then
                bDlflag = False
            End If
            ' The form is disabled while the loop runs. Application.DoEvents below keeps the
            ' progress window responsive during that time.
            Me.Enabled = False
            If IsNothing(mProgress) = True Then
                mProgress = New frmProgress
            End If
            mProgress.Cancel = False
            mProgress.Show(Me)
            mProgress.Percent = 0
            mProgress.Refresh()

            For i = 0 To UBound(files)
                'ステータスバー表示

                Try

                    ' Make a request and get a reference
                    request = service.Files.Get(files(i).Id)
                    ' parents is requested because the move into "downloaded" needs the file's
                    ' current parents.
                    request.Fields = "name,id,parents"
                    file = request.Execute()

                    mProgress.MessageTitle = "'" & file.Name & "' を取り込んでいます..."
                    mProgress.MessageTotal = (i + 1) & "/" & files.Count
                    If bMeasured Then
                        '残り時間計算
                        Dim elapsed As System.TimeSpan = sw.Elapsed
                        ' Projects the time of the i finished files over the total and subtracts
                        ' what has passed. Example: 10 files, i = 4, 2 minutes elapsed gives
                        ' 2 × 10 / 4 − 2 = 3 minutes.
                        Dim rest As System.TimeSpan = New System.TimeSpan(CLng(elapsed.Ticks * (files.Count / i))) - elapsed
                        ' When hours and minutes are both 00, the remaining time is under a
                        ' minute, for example 00:00:42.
                        Dim split_value As String() = Split(rest.ToString("hh\:mm\:ss"), ":")

                        If split_value(0) = "00" And split_value(1) = "00" Then
                            mProgress.MessageRemain = "残り1分未満..."
                        ElseIf split_value(0) = "00" Then
                            mProgress.MessageRemain = "残り" & split_value(1) & "分..."
                        Else
                            mProgress.MessageRemain = "残り" & split_value(0) & "時間" & split_value(1) & "分..."
                        End If
                    Else
                        mProgress.MessageRemain = "ダウンロード開始"
                    End If
                    ' The stopwatch runs only from here to Stop at the end of the iteration, so
                    ' Elapsed adds up the time spent on the files already finished.
                    sw.Start()
                    Application.DoEvents()

                    'ダウンロードするファイル名
                    ct_outfile = ""
                    ' GetFileName drops any directory part of the Drive name. The check below then
                    ' requires the full path to sit strictly inside the download folder.
                    ct_outfile = AddPathBackslash(ct_path) & System.IO.Path.GetFileName(file.Name)
                    Dim baseFull As String = System.IO.Path.GetFullPath(AddPathBackslash(ct_path))
                    Dim outFull As String = System.IO.Path.GetFullPath(ct_outfile)
                    If Not outFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) OrElse outFull.Length <= baseFull.Length Then
                        Throw New System.IO.IOException("ファイル名が不正です。")
                    End If

                    'ファイル名の重複チェック
                    tmpcnt = 0
                    ' If the name is taken, a counter is put before the extension until a free
                    ' name is found. For example, if photo.jpg and photo-1.jpg both exist, the
                    ' file is saved as photo-2.jpg.
                    relook = IsExist(ct_outfile)
                    Do While relook
                        tmpcnt = tmpcnt + 1
                        Dim tmp_file = AddPathBackslash(ct_path) & GetFileTitleNoExt(ct_outfile) & "-" & tmpcnt & "." & GetFileExt(ct_outfile)
                        relook = IsExist(tmp_file)
                        If relook = False Then
                            ct_outfile = tmp_file
                            Exit Do
                        End If
                    Loop

                    fID = file.Id

                    ' The name chosen above does not exist yet, so FileMode.Create makes a new
                    ' file.
                    stream = New System.IO.FileStream(ct_outfile, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                    Dim progress As Google.Apis.Download.IDownloadProgress = request.DownloadWithStatus(stream)
                    stream.Close()
                    ' A failed download is reported in its status, not raised. The incomplete copy
                    ' is removed and the source stays in CLOUD.
                    If progress.Status <> Google.Apis.Download.DownloadStatus.Completed Then
                        System.IO.File.Delete(ct_outfile)
                        Throw New System.IO.IOException("ファイルが正しくダウンロードできませんでした。", progress.Exception)
                    End If

                    ' The file is moved out of CLOUD only after its download has completed. A file
                    ' left in CLOUD has therefore not been imported.
                    If IsNothing(file.Parents) = False Then
                        ' The old parent list is captured before backupFolderId is added to the
                        ' local list, so RemoveParents never includes the target folder.
                        Dim fparent As String = String.Join(",", file.Parents)
                        file.Parents.Add(backupFolderId)

                        ' The metadata object is empty, so the update changes only the parents,
                        ' through AddParents and RemoveParents.
                        Dim fileMetadata As New Google.Apis.Drive.v3.Data.File

                        Dim updateRequest As Google.Apis.Drive.v3.FilesResource.UpdateRequest = service.Files.Update(fileMetadata, fID)
                        updateRequest.Fields = "id, parents"
                        updateRequest.AddParents = backupFolderId
                        updateRequest.RemoveParents = fparent
                        updateRequest.Execute()

                    End If

                    ' Set only after both the download and the move have succeeded.
                    If bDlflag = False Then
                        bDlflag = True
                    End If

                    With mProgress
                        ' Based on completed files. For example, 3 of 8 gives 37.5, which CShort
                        ' rounds to 38.
                        .Percent = CShort((i + 1) / files.Count * 100)
                    End With
                    Application.DoEvents()

                    ' Cancel is checked only after the current file has been fully imported, so
                    ' stopping never leaves a file half done.
                    If mProgress.Cancel = True Then
                        If MessageBox.Show(Me, "取り込みを中止しますか？",
                                        "取り込み", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                            '処理中止
                            With mProgress
                                .Visible = False
                                .Cancel = False
                                .Refresh()
                            End With
                            Exit For
                        Else
                            mProgress.Cancel = False
                            mProgress.Refresh()
                        End If
                    End If

                    ' From the second file on, the remaining-time estimate replaces the start
                    ' message, and by then i is at least 1.
                    If bMeasured = False Then
                        bMeasured = True
                    End If
                    sw.Stop()
                Catch ex As Exception
                    ' Any error ends the whole import. Files already moved stay in "downloaded",
                    ' and bDlflag keeps its value.
                    If IsNothing(stream) = False Then stream.Close()
                    MessageBox.Show(Me, "ファイルが正しくダウンロードできませんでした。", dlgTitle,
                                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit For
                End Try

            Next
            mProgress.Hide()
            ' Enabled again for the Close below: a disabled form does not close under Mono.
            Me.Enabled = True
        Else
            MessageBox.Show(Me, "「Googleドライブ」の連携する工事データに写真が見つかりませんでした。", dlgTitle,
                                MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If
        ' Cleared so that no Drive objects are held after the loop.
        request = Nothing
        file = Nothing
        files = Nothing
        stream = Nothing

' Every early exit through GoTo also arrives here, so the registry flag is always written before
' the form closes.
ExitLoad:
        ' Return
        If bDlflag = True Then
            ' データダウンロード成功
            Call SetRegValue("Cloud", "CloudDLSuccess", 1)
        Else
            Call SetRegValue("Cloud", "CloudDLSuccess", 0)
        End If

        'フォームを閉じる
        Me.Close()

    End Sub

    ''' <summary>
    ''' Clearing service here means the next import creates the Drive service again.
    ''' </summary>
    Private Sub frmImportPhoto_GD_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        If IsNothing(service) = False Then
            'service解放
            service = Nothing
        End If

    End Sub

    Private Sub frmImportPhoto_GD_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Runs before Closed. Whichever handler runs first clears service, and the second then
        ' finds Nothing.
        If IsNothing(service) = False Then
            'service解放
            service = Nothing
        End If

    End Sub

#End Region

End Class
