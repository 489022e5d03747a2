' Starts the application. It enables visual styles, forces a Gregorian calendar on the current
' culture and sets the allowed TLS versions, then picks the window to run from the first
' command-line switch.
Imports System.Net
Module mdlMain
    Dim frm As Form

    <STAThread>
    Public Sub Main(ByVal args() As String)
        Try
            Application.EnableVisualStyles()
            Application.DoEvents()

            Dim cul As System.Globalization.CultureInfo
            ' Cloning gives a copy that can be changed and assigned back, so dates format with
            ' Gregorian years whatever calendar the user's locale uses.
            cul = DirectCast(Application.CurrentCulture.Clone, System.Globalization.CultureInfo)
            cul.DateTimeFormat.Calendar = New System.Globalization.GregorianCalendar
            Application.CurrentCulture = cul

            ' With no arguments frm stays Nothing, so no window runs and the TLS setting is left
            ' unchanged.
            If args.Length > 0 Then
                If GetOSDisplayString().StartsWith("Windows 11") Then
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or
                                                           SecurityProtocolType.Tls12 Or
                                                           SecurityProtocolType.Tls13
                Else
                    ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls11 Or
                                                           SecurityProtocolType.Tls12
                End If
                ' Matching ignores case, e.g. "/DL" opens frmImportPhoto_GD; an unknown switch
                ' exits without showing any window.
                Select Case args(0).ToLower()
                    Case "/ul"
                        frm = New frmUploadKojiInfo()
                    Case "/dl"
                        frm = New frmImportPhoto_GD()
                    Case "/autodl"
                        frm = New frmImportPhoto_GD_auto()
                    Case "/menu"
                        frm = New frmMain()
                    Case Else
                        Exit Sub
                End Select
            End If

            If Not frm Is Nothing Then
                Application.Run(frm)
            End If
        Catch ex As Exception
            MsgBox("エラーの内容：" _
                        & ex.Message, vbExclamation, "起動中エラー")
        End Try
    End Sub

End Module
