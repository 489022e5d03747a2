''' <summary>
''' Menu form. Each button opens a fresh instance of its form as a modal dialog.
''' </summary>
Public Class frmMain

#Region "宣言セクション"
    ' モジュール内変数宣言:
    Private frmOAuth As frmAuthentication
    Private frmup As frmUploadKojiInfo
    Private frmimp As frmImportPhoto_GD
    Private frmimpauto As frmImportPhoto_GD_auto
    Private frmupfig As frmUploadFIGfiles
    Private frmproc As frmGetAllProcess

#End Region

#Region "フォーム関連イベントプロシージャ"
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        frmOAuth = New frmAuthentication
        frmOAuth.ShowDialog()
        frmOAuth.Dispose()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        frmup = New frmUploadKojiInfo
        frmup.ShowDialog()
        frmup.Dispose()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        ' A new instance is created on every click, so the import in Load runs again each time.
        ' ShowDialog returns once that import has finished.
        frmimp = New frmImportPhoto_GD
        frmimp.ShowDialog()
        frmimp.Dispose()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        frmimpauto = New frmImportPhoto_GD_auto
        frmimpauto.ShowDialog()
        frmimpauto.Dispose()

    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        frmupfig = New frmUploadFIGfiles
        frmupfig.ShowDialog()
        frmupfig.Dispose()

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        frmproc = New frmGetAllProcess
        frmproc.ShowDialog()
        frmproc.Dispose()

    End Sub

#End Region

End Class
