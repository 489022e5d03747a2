' Sends local files to Google Drive through the shared Drive service, either as a new file or as
' new content for an existing file id. Both functions build the same metadata, stream the file
' from disk, upload synchronously and report success only when the upload completes. Any
' exception, a missing service or an empty file name yields False.
Imports System.IO
Imports Google.Apis.Drive.v3
Imports Google.Apis.Drive.v3.Data
Module mdlUploadKojiInfo

    ''' <summary>
    ''' ファイルアップロード
    ''' </summary>
    ''' <returns>成否(True:成功 False:失敗)</returns>
    ''' <remarks>Google Driveにファイルをアップロードする</remarks>
    Public Function UploadGoogleDrive(sltFileName As String, Optional ParentId As String = "") As Boolean

        Dim MimeType As String = ""
        ' No request is attempted until the shared service exists.
        If IsNothing(service) Then
            Return False
        End If
        If sltFileName.Length > 0 Then
            MimeType = GetMimeType(sltFileName)
            Dim Uploadfile As Data.File = Nothing
            Dim fs As FileStream = Nothing

            Try
                'ファイル情報
                Uploadfile = New Data.File()
                ' Only the file name, not its local folder, becomes the Drive name, e.g.
                ' C:\work\a.xml uploads as a.xml.
                Uploadfile.Name = Path.GetFileName(sltFileName)
                Uploadfile.Description = "PhotoManager アップロード"
                Uploadfile.MimeType = MimeType
                'アップロード先のフォルダーのGoogleドライブ上のIDを指定
                If ParentId.Length > 0 Then
                    ' An empty ParentId leaves Parents unset, so Drive places the file in its
                    ' default location.
                    Uploadfile.Parents = New List(Of String)() From {ParentId}
                End If

                'アップロードするファイルの読み込み
                fs = New FileStream(sltFileName, FileMode.Open, FileAccess.Read)

                'アップロード処理
                Dim request = service.Files.Create(Uploadfile, fs, MimeType)
                ' A failed upload is reported in the returned status, not raised.
                Dim progress = request.Upload()
                ' The stream is closed before the status check, so the local file is released on
                ' every path that does not throw.
                fs.Close()
                Return progress.Status = Google.Apis.Upload.UploadStatus.Completed
            Catch ex As Exception
                ' Exceptions are swallowed here; control falls through to Return False after
                ' closing any stream that was opened.
                Uploadfile = Nothing
                If Not IsNothing(fs) Then fs.Close()
                fs = Nothing
            End Try
        End If
        Return False

    End Function

    ''' <summary>
    ''' Replaces the content and metadata of the Drive file with the given id instead of creating
    ''' one; no parent folder is sent with the request.
    ''' </summary>
    Public Function UpDateGoogleDrive(sltFileName As String, id As String) As Boolean

        Dim MimeType As String = ""
        If IsNothing(service) Then
            Return False
        End If
        If sltFileName.Length > 0 Then
            MimeType = GetMimeType(sltFileName)
            Dim Uploadfile As Data.File = Nothing
            Dim fs As FileStream = Nothing

            Try
                'ファイル情報
                Uploadfile = New Data.File()
                Uploadfile.Name = Path.GetFileName(sltFileName)
                Uploadfile.Description = "PhotoManager アップロード"
                Uploadfile.MimeType = MimeType

                'アップロードするファイルの読み込み
                fs = New FileStream(sltFileName, FileMode.Open, FileAccess.Read)

                'アップロード処理
                Dim request = service.Files.Update(Uploadfile, id, fs, MimeType)
                ' A failed upload is reported in the returned status, not raised.
                Dim progress = request.Upload()
                fs.Close()
                Return progress.Status = Google.Apis.Upload.UploadStatus.Completed
            Catch ex As Exception
                Uploadfile = Nothing
                If Not IsNothing(fs) Then fs.Close()
                fs = Nothing
            End Try
        End If
        Return False

    End Function

End Module
