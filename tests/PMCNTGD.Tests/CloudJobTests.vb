Imports System.Text

''' <summary>
''' Each cloud job as Main or the menu starts it, against the Drive stand-in.
''' </summary>
Public Class CloudJobTests

    Private Const PROJECT As String = "KojiA"

    ''' <summary>
    ''' The test runs /ul twice against the same Drive folder, so it checks both that the files are
    ''' sent and that a second run updates the existing Drive files rather than adding new ones.
    ''' </summary>
    <Fact>
    Public Sub Upload_SendsTheProjectFilesThenUpdatesThemInPlace()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            Dim files As String = Path.Combine(local.Folder, "CLOUD", "files")
            ' Each file holds "1:" plus its own name, so the later asserts can tell the first
            ' run's copy from the second run's copy.
            For Each name As String In {"Kinfodata.csv", "Minfodata.csv", "fig.zip", "KokubanFile.xml", "KokubanDesign.zip"}
                WriteText(files, name, "1:" & name)
            Next

            Dim texts As List(Of String) = RunMain("/ul")

            Dim uploaded As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD/files")
            ' The expected names are in ordinal order because Listing sorts with
            ' StringComparer.Ordinal, which puts uppercase K and M before lowercase f.
            ' KokubanDesign.zip is not in this list because it is expected under 黒板レイアウト instead.
            Assert.Equal({"Kinfodata.csv", "KokubanFile.xml", "Minfodata.csv", "fig.zip"}, Listing(uploaded))
            Assert.Equal("1:Kinfodata.csv", File.ReadAllText(Path.Combine(uploaded, "Kinfodata.csv")))
            Assert.Equal({"KokubanDesign.zip"}, Listing(drive.PathOf("工事データ/黒板レイアウト")))
            ' Assert.Single returns the one message box text, and it fails if the run showed no
            ' message box or more than one.
            Assert.StartsWith("工事情報ファイルを「Googleドライブ」にアップロードしました。", Assert.Single(texts))
            ' The account's email and name are stored as bytes, and code page 932 (Shift_JIS)
            ' decodes them so they can be compared with the server's account values.
            Dim sjis As Encoding = Encoding.GetEncoding(932)
            Assert.Equal(DriveStandIn.EMAIL, sjis.GetString(CType(GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_USERINFO_E, Nothing), Byte())))
            Assert.Equal(DriveStandIn.NAME, sjis.GetString(CType(GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_USERINFO_N, Nothing), Byte())))

            ' A second run updates the same Drive files.
            For Each name As String In {"Kinfodata.csv", "KokubanDesign.zip"}
                ' Only two of the five files change, so after the second run the changed files
                ' must carry "2:" and the untouched files must still be present.
                WriteText(files, name, "2:" & name)
            Next
            RunMain("/ul")

            ' The listing still holds the same four names, which shows that the second upload
            ' replaced files instead of creating extra copies.
            Assert.Equal({"Kinfodata.csv", "KokubanFile.xml", "Minfodata.csv", "fig.zip"}, Listing(uploaded))
            Assert.Equal("2:Kinfodata.csv", File.ReadAllText(Path.Combine(uploaded, "Kinfodata.csv")))
            Assert.Equal("2:KokubanDesign.zip", File.ReadAllText(drive.PathOf("工事データ/黒板レイアウト/KokubanDesign.zip")))
        End Using
    End Sub

    <Fact>
    Public Sub Upload_ThatDriveCannotStore_SaysItFailed()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            WriteText(Path.Combine(local.Folder, "CLOUD", "files"), "Kinfodata.csv", "new")
            Dim onDrive As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD/files/Kinfodata.csv")
            WriteText(Path.GetDirectoryName(onDrive), "Kinfodata.csv", "old")

            ' Held open without sharing, the Drive copy cannot be rewritten: Drive answers an error.
            Dim texts As List(Of String)
            ' FileShare.None keeps the server from opening the Drive copy while the program runs.
            ' The stream closes before the outer Using ends, so the temporary folder can still be
            ' deleted.
            Using New FileStream(onDrive, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                texts = RunMain("/ul")
            End Using

            ' Comparing against a one-element array checks the error text and also that exactly
            ' one message box appeared.
            Assert.Equal({"「Googleドライブ」にファイルが正しくアップロードできませんでした。"}, texts)
        End Using
    End Sub

    <Fact>
    Public Sub Upload_WithoutKinfodata_SaysSoAndSendsNothing()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            WriteText(Path.Combine(local.Folder, "CLOUD", "files"), "Minfodata.csv", "m")

            Dim texts As List(Of String) = RunMain("/ul")

            Assert.Equal({"「Googleドライブ」にアップロードするファイルがありません。"}, texts)
            Assert.Empty(Listing(drive.Folder))
        End Using
    End Sub

    <Fact>
    Public Sub Download_BringsThePhotosHomeAndMovesThemAside()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            Dim cloud As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD")
            WriteText(cloud, "p1.jpg", "drive p1")
            WriteText(cloud, "p2.jpg", "drive p2")
            WriteText(Path.Combine(local.Folder, "CLOUD"), "p1.jpg", "local p1")
            ' DLSUCCESS starts at "0", so a "1" at the end can only come from this run.
            SetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, "0")

            Dim texts As List(Of String) = RunMain("/dl")

            Assert.Empty(texts)
            Dim home As String = Path.Combine(local.Folder, "CLOUD")
            ' "files/" is the subfolder that ProjectFolder creates; Listing marks directories with
            ' a trailing slash.
            Assert.Equal({"files/", "p1-1.jpg", "p1.jpg", "p2.jpg"}, Listing(home))
            Assert.Equal("local p1", File.ReadAllText(Path.Combine(home, "p1.jpg")))
            Assert.Equal("drive p1", File.ReadAllText(Path.Combine(home, "p1-1.jpg")))
            ' The imported photos are moved into a downloaded subfolder on Drive rather than
            ' deleted, which leaves nothing else in CLOUD.
            Assert.Equal({"downloaded/"}, Listing(cloud))
            Assert.Equal({"p1.jpg", "p2.jpg"}, Listing(Path.Combine(cloud, "downloaded")))
            Assert.Equal("1", GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, ""))
        End Using
    End Sub

    <Fact>
    Public Sub Download_ThatFails_KeepsThePhotoOnDriveAndNoPartialCopy()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            Dim cloud As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD")
            WriteText(cloud, "p1.jpg", "drive p1")
            ' DLSUCCESS is preset to "1", so a "0" after the run proves that the failure was
            ' recorded.
            SetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, "1")

            ' Held open without sharing, the photo cannot be read: Drive answers an error.
            Dim texts As List(Of String)
            Using New FileStream(Path.Combine(cloud, "p1.jpg"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                texts = RunMain("/dl")
            End Using

            Assert.Equal({"ファイルが正しくダウンロードできませんでした。"}, texts)
            ' The local CLOUD folder holds only the files folder, so no partial p1.jpg was left
            ' behind.
            Assert.Equal({"files/"}, Listing(Path.Combine(local.Folder, "CLOUD")))
            ' downloaded/ exists even though nothing moved into it, and p1.jpg stays where it was.
            Assert.Equal({"downloaded/", "p1.jpg"}, Listing(cloud))
            Assert.Equal("0", GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, ""))
        End Using
    End Sub

    <Fact>
    Public Sub Download_WithoutTheProjectOnDrive_SaysSoAndRecordsFailure()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT)
            ' Only another project's folder exists, so 工事データ is found on Drive but KojiA under it
            ' is not.
            Directory.CreateDirectory(drive.PathOf("工事データ/OtherKoji/CLOUD"))
            SetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, "1")

            Dim texts As List(Of String) = RunMain("/dl")

            Assert.Equal({"「Googleドライブ」に連携する工事データが見つかりませんでした。"}, texts)
            Assert.Equal("0", GetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DLSUCCESS, ""))
        End Using
    End Sub

    <Fact>
    Public Sub PictureUpload_SendsThePngFilesOfItsFolder()
        Using drive As New DriveStandIn(), local As New ProjectFolder(PROJECT), desktop As New DesktopFolder()
            Dim pictures As String = Path.Combine(desktop.Folder, "imagechange")
            WriteText(pictures, "a.png", "png a")
            WriteText(pictures, "b.png", "png b")
            WriteText(pictures, "note.txt", "not a picture")
            ' Only 工事データ is created beforehand, so the KojiA/CLOUD/files path asserted afterwards
            ' must be made by the form itself. Of the three files in imagechange, only the two
            ' .png files are expected to arrive.
            Directory.CreateDirectory(drive.PathOf("工事データ"))

            ' RunUi returns once ShowDialog returns, and an empty text list means no message box
            ' was shown.
            Dim texts As List(Of String) = RunUi(Sub(a) Call New frmUploadFIGfiles().ShowDialog())

            Assert.Empty(texts)
            Dim uploaded As String = drive.PathOf("工事データ/" & PROJECT & "/CLOUD/files")
            Assert.Equal({"a.png", "b.png"}, Listing(uploaded))
            Assert.Equal("png b", File.ReadAllText(Path.Combine(uploaded, "b.png")))
        End Using
    End Sub

    <Fact>
    Public Sub SignInForm_ReusesTheStoredSignInAndShowsItsResources()
        Using drive As New DriveStandIn()
            ' form is declared outside the lambda so that its Text and button can still be read
            ' after the UI thread has ended.
            Dim form As frmAuthentication = Nothing
            RunUi(Sub(a)
                      form = New frmAuthentication()
                      ' OnTick runs on every timer round and closes the form once the shared
                      ' service exists; closing the form is what ends ShowDialog.
                      a.OnTick = Sub() If service IsNot Nothing Then form.Close()
                      form.ShowDialog()
                  End Sub)

            Assert.NotNull(service)
            ' The stored token placed by DriveStandIn lets sign-in complete without a browser,
            ' which shows here as a resultOAuth2 above zero.
            Assert.True(resultOAuth2 > 0)
            Assert.Equal("認証", form.Text)
            Assert.Equal("ログイン", form.btnlogin.Text)
        End Using
    End Sub

End Class
