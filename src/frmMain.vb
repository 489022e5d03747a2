''' <summary>
''' Main menu, where each button opens one Google Drive task form. Each form is shown as a modal
''' dialog, and Dispose is called once the dialog returns. The menu is blocked while a task runs,
''' and no task form is kept alive after it closes.
''' </summary>
Public Class frmMain

#Region "宣言セクション"
    ' モジュール内変数宣言:
    Private frmOAuth As frmAuthentication
    ''' <summary>
    ''' The form fields hold the most recent instance, which is already disposed after each click.
    ''' </summary>
    Private frmup As frmUploadKojiInfo
    Private frmimp As frmImportPhoto_GD
    Private frmimpauto As frmImportPhoto_GD_auto
    Private frmupfig As frmUploadFIGfiles
    Private frmproc As frmGetAllProcess

#End Region

#Region "フォーム関連イベントプロシージャ"
    Private Sub btnAuthentication_Click(sender As Object, e As EventArgs) Handles btnAuthentication.Click

        ' Every click creates a new form, so nothing from an earlier run is reused.
        frmOAuth = New frmAuthentication
        frmOAuth.ShowDialog()
        frmOAuth.Dispose()

    End Sub

    Private Sub btnUploadKojiInfo_Click(sender As Object, e As EventArgs) Handles btnUploadKojiInfo.Click

        frmup = New frmUploadKojiInfo
        frmup.ShowDialog()
        frmup.Dispose()

    End Sub

    Private Sub btnImportPhoto_Click(sender As Object, e As EventArgs) Handles btnImportPhoto.Click

        ' The import form does all its work while loading and then closes itself, so ShowDialog
        ' returns once the import has ended.
        frmimp = New frmImportPhoto_GD
        frmimp.ShowDialog()
        frmimp.Dispose()

    End Sub

    Private Sub btnImportPhotoAuto_Click(sender As Object, e As EventArgs) Handles btnImportPhotoAuto.Click

        frmimpauto = New frmImportPhoto_GD_auto
        frmimpauto.ShowDialog()
        frmimpauto.Dispose()

    End Sub

    Private Sub btnUploadFIGfiles_Click(sender As Object, e As EventArgs) Handles btnUploadFIGfiles.Click

        frmupfig = New frmUploadFIGfiles
        frmupfig.ShowDialog()
        frmupfig.Dispose()

    End Sub

    Private Sub btnGetAllProcess_Click(sender As Object, e As EventArgs) Handles btnGetAllProcess.Click

        frmproc = New frmGetAllProcess
        frmproc.ShowDialog()
        frmproc.Dispose()

    End Sub

#End Region

End Class
