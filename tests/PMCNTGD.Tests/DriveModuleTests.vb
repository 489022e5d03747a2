Imports Google.Apis.Drive.v3

''' <summary>
''' The Drive module and the sign-in, through the program's own functions.
''' </summary>
Public Class DriveModuleTests

    ''' <summary>
    ''' This is the MIME type Drive gives folders; the queries below use it to keep folders out of
    ''' file listings.
    ''' </summary>
    Private Const FOLDER_MIME As String = "application/vnd.google-apps.folder"

    Private Shared Function Names(ByVal files() As Data.File) As String()
        ' The names are sorted ordinally, so the asserts do not depend on the order in which the
        ' server lists them.
        Return files.Select(Function(f) f.Name).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub StoredSignIn_IsReusedAtOnce()
        Using drive As New DriveStandIn()
            ' CheckServiceCreate returns 0 both when signed in and when not (see the next test),
            ' so the outcome is read from resultOAuth2 and service.
            Assert.Equal(0, CheckServiceCreate())

            Assert.True(resultOAuth2 > 0)
            Assert.NotNull(service)
        End Using
    End Sub

    <Fact>
    Public Sub SignInThatCannotComplete_LeavesNoService()
        Using drive As New DriveStandIn(signedIn:=False)
            Assert.Equal(0, CheckServiceCreate())
            ' The forms cancel a sign-in whose browser has gone.
            If Not OAuth2Task.Wait(10000) Then
                CancelToken.Cancel()
                OAuth2Task.Wait(10000)
            End If

            Assert.Equal(0, resultOAuth2)
            Assert.Null(service)
        End Using
    End Sub

    <Fact>
    Public Sub Listings_ReadEveryPageAndApplyTheParentAndQuery()
        Using drive As New DriveStandIn()
            ' These 120 top-level folders, plus Sub1, Sub2 and Sub2/Deeper, make the 123 expected
            ' from GetAllFolders(""), which counts folders at every depth.
            For i As Integer = 1 To 120
                Directory.CreateDirectory(drive.PathOf("F" & i.ToString("D3")))
            Next
            Directory.CreateDirectory(drive.PathOf("F001/Sub1"))
            Directory.CreateDirectory(drive.PathOf("F001/Sub2/Deeper"))
            ' WriteText creates the missing folders, so a.jpg sits directly in F001 and b.jpg sits
            ' one level down in Sub1.
            WriteText(drive.Folder, "F001/a.jpg", "a")
            WriteText(drive.Folder, "F001/Sub1/b.jpg", "b")
            CheckServiceCreate()

            Dim folders() As Data.File = GetAllFolders("")
            Assert.Equal(123, folders.Length)
            Assert.All(folders, Sub(f) Assert.NotEmpty(f.Parents))
            Dim f001 As String = SearchFile(folders, "F001", "")

            ' With F001's id as the parent, only its direct children come back: Deeper belongs to
            ' Sub2, and b.jpg belongs to Sub1.
            Assert.Equal({"Sub1", "Sub2"}, Names(GetAllFolders(f001)))
            Dim files() As Data.File = GetAllFiles(f001, "mimeType!='" & FOLDER_MIME & "'")
            Assert.Equal({"a.jpg"}, Names(files))
            ' An empty parent with an "in parents" query gives the same direct children, with
            ' folders included, because this query does not exclude them.
            Assert.Equal({"Sub1", "Sub2", "a.jpg"}, Names(GetAllFiles("", "'" & f001 & "' in parents")))
        End Using
    End Sub

    <Fact>
    Public Sub CreateFolder_MakesItUnderItsParent()
        Using drive As New DriveStandIn()
            Directory.CreateDirectory(drive.PathOf("工事データ"))
            CheckServiceCreate()
            Dim parentId As String = SearchFile(GetAllFolders(""), "工事データ", "")

            Dim created As Data.File = CreateFolder("KojiB", parentId, "")
            ' An empty parent id creates the folder at the top of the served folder.
            Dim atRoot As Data.File = CreateFolder("AtRoot", "", "")

            Assert.True(Directory.Exists(drive.PathOf("工事データ/KojiB")))
            Assert.True(Directory.Exists(drive.PathOf("AtRoot")))
            Assert.Equal(created.Id, SearchFile(GetAllFolders(parentId), "KojiB", parentId))
            Assert.NotEqual(created.Id, atRoot.Id)
        End Using
    End Sub

    <Fact>
    Public Sub Listings_GiveAnEmptyArrayForNoneAndNothingWithoutAnswer()
        Using drive As New DriveStandIn()
            ' With no service yet, the listings and CreateFolder give Nothing. After
            ' CheckServiceCreate an empty Drive gives empty arrays, and once the server stops they
            ' give Nothing again. Callers must therefore tell "no answer" apart from "none found".
            Assert.Null(GetAllFolders(""))
            Assert.Null(GetAllFiles("", "trashed=false"))
            Assert.Null(CreateFolder("x", "", ""))
            CheckServiceCreate()

            Assert.Empty(GetAllFolders(""))
            Assert.Empty(GetAllFiles("", "mimeType!='" & FOLDER_MIME & "'"))

            drive.Server.Stop()
            Assert.Null(GetAllFolders(""))
            Assert.Null(CreateFolder("x", "", ""))
        End Using
    End Sub

    <Fact>
    Public Sub SearchFile_MatchesTheExactNameUnderTheParent()
        Dim files() As Data.File = {
            New Data.File() With {.Id = "1", .Name = "CLOUD", .Parents = New List(Of String) From {"p1"}},
            New Data.File() With {.Id = "2", .Name = "CLOUD", .Parents = New List(Of String) From {"p2", "p3"}},
            New Data.File() With {.Id = "3", .Name = "cloud", .Parents = New List(Of String) From {"p4"}},
            New Data.File() With {.Id = "4", .Name = "Shared"}}

        ' Id 2 matches because p3 is its second parent. With "" the first CLOUD (id 1) wins. p4
        ' belongs to lowercase "cloud", so the name match is case-sensitive and returns "". Id 4
        ' has no Parents, so it matches only with an empty parent.
        Assert.Equal("2", SearchFile(files, "CLOUD", "p3"))
        Assert.Equal("1", SearchFile(files, "CLOUD", ""))
        Assert.Equal("", SearchFile(files, "CLOUD", "p4"))
        Assert.Equal("", SearchFile(files, "Shared", "p1"))
        Assert.Equal("4", SearchFile(files, "Shared", ""))
    End Sub

    <Fact>
    Public Sub GetMimeType_ReadsTheRegisteredTypeElseOctetStream()
        ' A Content Type registered for .pmtest gives GetMimeType a known answer, and Finally
        ' removes it even if an assert fails.
        SetKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, ".pmtest", "Content Type", "image/x-pmtest")
        Try
            Assert.Equal("image/x-pmtest", GetMimeType(WinPath("/tmp/proj/a.pmtest")))
            Assert.Equal("application/octet-stream", GetMimeType(WinPath("/tmp/proj/a.unknownext")))
        Finally
            DelKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, ".pmtest", "Content Type")
        End Try
    End Sub

End Class
