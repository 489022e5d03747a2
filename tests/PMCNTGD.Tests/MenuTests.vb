''' <summary>
''' The starts that Main offers besides /ul and /dl: /autodl and the menu.
''' </summary>
Public Class MenuTests

    ''' <summary>
    ''' This title names the local project folder and the folder expected under 工事データ on Drive.
    ''' </summary>
    Private Const PROJECT As String = "KojiA"

    <Fact>
    Public Sub AutoDownload_ImportsAsDownloadDoes()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            Dim cloud As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD")
            WriteText(cloud, "p1.jpg", "drive p1")

            ' /autodl is expected to act like /dl: p1.jpg is copied home, moved into downloaded on
            ' Drive, and no message box appears.
            Dim texts As List(Of String) = RunMain("/autodl")

            Assert.Empty(texts)
            Assert.Equal("drive p1", File.ReadAllText(Path.Combine(local.Folder, "CLOUD", "p1.jpg")))
            Assert.Equal({"p1.jpg"}, Listing(Path.Combine(cloud, "downloaded")))
        End Using
    End Sub

    <Fact>
    Public Sub Menu_OpensTheFormOfEachButton()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT), desktop As New DesktopFolder()
            WriteText(Path.Combine(local.Folder, "CLOUD", "files"), "Kinfodata.csv", "k")
            WriteText(drive.PathOf("工事データ/" & PROJECT & "/CLOUD"), "p1.jpg", "drive p1")
            Dim signInShown As Boolean = False

            Dim texts As List(Of String) = RunUi(
                Sub(a)
                    Dim menu As frmMain = Nothing
                    ' On its first sighting of the menu, the tick queues all six clicks through
                    ' BeginInvoke so they run after the tick returns; once menu is set, no second
                    ' batch is queued. The sign-in form is closed once service exists.
                    a.OnTick = Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If TypeOf f Is frmMain AndAlso menu Is Nothing Then
                                           menu = DirectCast(f, frmMain)
                                           menu.BeginInvoke(Sub()
                                                                ' The clicks run one after another in this order, so
                                                                ' the upload and the import finish before the
                                                                ' automatic import finds nothing left.
                                                                For Each b As Button In {menu.btnAuthentication, menu.btnUploadKojiInfo, menu.btnImportPhoto, menu.btnImportPhotoAuto, menu.btnUploadFIGfiles, menu.btnGetAllProcess}
                                                                    b.PerformClick()
                                                                Next
                                                                menu.Close()
                                                            End Sub)
                                       ElseIf TypeOf f Is frmAuthentication AndAlso service IsNot Nothing Then
                                           signInShown = True
                                           f.Close()
                                       End If
                                   Next
                               End Sub
                    mdlMain.Main({"/menu"})
                End Sub, 120)

            ' 1: the sign-in form, 2: the upload, 3: the import, 4: the automatic import, which finds
            ' nothing left, 5: the picture upload, which has no picture folder here, 6: the browser check.
            Assert.True(signInShown)
            Assert.Equal("k", File.ReadAllText(drive.PathOf("工事データ/" & PROJECT & "/CLOUD/files/Kinfodata.csv")))
            Assert.Equal("drive p1", File.ReadAllText(Path.Combine(local.Folder, "CLOUD", "p1.jpg")))
            ' There are four texts: the upload notice plus the three below. The sign-in and the
            ' first import show no message box.
            Assert.Equal(4, texts.Count)
            Assert.StartsWith("工事情報ファイルを「Googleドライブ」にアップロードしました。", texts(0))
            Assert.Equal({"「Googleドライブ」の連携する工事データに写真が見つかりませんでした。",
                          "Googleドライブにアップロードするファイルの取得中に予期しないエラーが起きました。",
                          "既定のブラウザ（）は起動していません。"}, texts.Skip(1))
        End Using
    End Sub

    <Fact>
    Public Sub UnknownSwitch_EndsWithoutAWindow()
        ' An unknown switch should show nothing and return; a window left open would make RunUi
        ' time out.
        Assert.Empty(RunMain("/nothing"))
    End Sub

End Class
