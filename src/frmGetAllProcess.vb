''' <summary>
''' Says whether the default web browser is running, then closes itself.
''' </summary>
Public Class frmGetAllProcess

    Private Sub frmGetAllProcess_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim browser As String = GetDefaultBrowser()

        If CheckBrowser(browser, False) Then
            MessageBox.Show(Me, "既定のブラウザ（" & browser & "）は起動しています。", "ブラウザの検知", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show(Me, "既定のブラウザ（" & browser & "）は起動していません。", "ブラウザの検知", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Me.Close()
    End Sub

End Class
