' Hides the window as soon as it starts closing and, on load, starts Google Drive OAuth sign-in
' unless the shared Drive service already exists.
Imports System.ComponentModel
Imports Google.Apis.Util.Store
Imports Google.Apis.Auth.OAuth2
Imports System.Threading
Public Class frmAuthentication
    Private Sub frmAuthentication_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Call Me.Hide()
        Application.DoEvents()
    End Sub

    Private Sub frmAuthentication_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Call Me.Hide()
        Application.DoEvents()
    End Sub
    Private Async Sub frmAuthentication_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Nothing check stops an already created service from authenticating again when the
        ' form is reopened.
        If IsNothing(mdlAppCommon.service) Then
            Await mdlOAuthentication.OAuth2GoogleDrive("", CancellationToken.None)
        End If
    End Sub
End Class
