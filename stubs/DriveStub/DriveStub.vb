' STAND-IN, not Google's code: a small local replacement for Google Drive (the part of the Drive
' v3 REST API that PMCNTGD calls through Google.Apis.Drive.v3) and for Google's sign-in, so that
' the program's own code runs on a machine that cannot reach Google. Drive is a local folder:
' its sub-folders are Drive folders, its files are Drive files and the folder itself is the
' root. Signing in writes a token that this stand-in accepts into the program's token store.
' It listens on 127.0.0.1 only.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Google.Apis.Auth.OAuth2.Responses
Imports Google.Apis.Util.Store
Imports Newtonsoft.Json.Linq

Module Program
    ''' <summary>
    ''' DriveStub port folder email name [token-store [user-id]]
    ''' </summary>
    Sub Main(ByVal args() As String)
        If args.Length < 4 Then
            Console.WriteLine("usage: DriveStub port folder email name [token-store [user-id]]")
            Environment.Exit(2)
        End If
        Dim server As New DriveServer(args(1), args(2), args(3))
        If args.Length > 4 Then
            server.SignIn(args(4), If(args.Length > 5, args(5), "user"))
            Console.WriteLine("signed in: " & args(4))
        End If
        server.Start(CInt(args(0)))
        Console.WriteLine("Drive stand-in on " & server.BaseUri & " serving " & server.Root)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

Public Class DriveServer
    Public Const FOLDER_MIME As String = "application/vnd.google-apps.folder"
    Private Const ROOT_ID As String = "root"

    Public ReadOnly Root As String
    Private ReadOnly email As String
    Private ReadOnly displayName As String
    Private ReadOnly token As String = Guid.NewGuid().ToString("N")
    Private ReadOnly idToPath As New Dictionary(Of String, String)
    Private ReadOnly pathToId As New Dictionary(Of String, String)
    Private ReadOnly mimeTypes As New Dictionary(Of String, String)
    Private ReadOnly uploads As New Dictionary(Of String, UploadSession)
    Private listener As HttpListener
    Private nextId As Integer = 0

    Private Class UploadSession
        Public FileId As String
        Public Metadata As JObject
        Public Content As New MemoryStream()
    End Class

    Public Sub New(ByVal folder As String, ByVal email As String, ByVal displayName As String)
        Root = Path.GetFullPath(folder).TrimEnd(Path.DirectorySeparatorChar)
        Directory.CreateDirectory(Root)
        Me.email = email
        Me.displayName = displayName
        idToPath(ROOT_ID) = Root
        pathToId(Root) = ROOT_ID
    End Sub

    ''' <summary>
    ''' The address for the program's Drive client (BaseClientService.Initializer.BaseUri).
    ''' </summary>
    Public ReadOnly Property BaseUri As String
        Get
            Return listener.Prefixes.First() & "drive/v3/"
        End Get
    End Property

    ''' <summary>
    ''' What Google's sign-in leaves once the user agreed: a token for user in the token store,
    ''' named as the program names its FileDataStore.
    ''' </summary>
    Public Sub SignIn(ByVal tokenStore As String, ByVal user As String)
        Dim response As New TokenResponse()
        response.AccessToken = token
        response.RefreshToken = token
        response.TokenType = "Bearer"
        response.ExpiresInSeconds = 10L * 365 * 24 * 3600
        response.IssuedUtc = DateTime.UtcNow
        response.Scope = "https://www.googleapis.com/auth/drive"
        Call New FileDataStore(tokenStore).StoreAsync(user, response).Wait()
    End Sub

    Public Sub Start(ByVal port As Integer)
        listener = New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim worker As New Thread(AddressOf Serve)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        listener.Close()
    End Sub

    Private Sub Serve()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Handle(ctx)
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
                SendError(ctx, 500, ex.Message)
            End Try
            Console.WriteLine(ctx.Request.HttpMethod & " " & Uri.UnescapeDataString(ctx.Request.Url.PathAndQuery) & " -> " & ctx.Response.StatusCode)
            ctx.Response.Close()
        Loop
    End Sub

    Private Sub Handle(ByVal ctx As HttpListenerContext)
        Dim req As HttpListenerRequest = ctx.Request
        If req.Headers("Authorization") <> "Bearer " & token Then
            SendError(ctx, 401, "Request had invalid authentication credentials.")
            Return
        End If
        Dim route As String = req.Url.AbsolutePath
        Dim method As String = req.HttpMethod
        Dim fileId As String = Nothing
        Dim m As Match = Regex.Match(route, "^/(upload/)?drive/v3/files/([^/]+)$")
        If m.Success Then
            fileId = Uri.UnescapeDataString(m.Groups(2).Value)
        End If

        ' Drive rejects about.get when no fields parameter is given. This stub ignores fields and
        ' always returns the whole user object.
        If route = "/drive/v3/about" AndAlso method = "GET" Then
            SendJson(ctx, 200, New JObject(New JProperty("kind", "drive#about"),
                New JProperty("user", New JObject(New JProperty("kind", "drive#user"), New JProperty("displayName", displayName),
                                                  New JProperty("emailAddress", email), New JProperty("me", True)))))
        ElseIf route = "/drive/v3/files" AndAlso method = "GET" Then
            ListFiles(ctx)
        ElseIf route = "/drive/v3/files" AndAlso method = "POST" Then
            Dim meta As JObject = ReadJson(req)
            ' Drive can create a metadata-only file of any type. This stub creates only folders
            ' without content.
            If CStr(meta("mimeType")) <> FOLDER_MIME Then
                SendError(ctx, 400, "Only folders are created without content.")
                Return
            End If
            Dim target As String = NewEntryPath(ctx, meta)
            If target Is Nothing Then Return
            Directory.CreateDirectory(target)
            SendJson(ctx, 200, Describe(target))
        ElseIf route.StartsWith("/upload/drive/v3/files") AndAlso method = "PUT" Then
            ReceiveContent(ctx)
        ElseIf route.StartsWith("/upload/drive/v3/files") AndAlso (method = "POST" OrElse method = "PATCH") AndAlso req.QueryString("uploadType") = "resumable" Then
            If method = "PATCH" AndAlso PathOf(fileId) Is Nothing Then
                SendError(ctx, 404, "File not found: " & fileId)
                Return
            End If
            Dim session As New UploadSession()
            session.FileId = fileId
            session.Metadata = ReadJson(req)
            Dim uploadId As String = Guid.NewGuid().ToString("N")
            uploads(uploadId) = session
            ctx.Response.StatusCode = 200
            ctx.Response.AddHeader("Location", req.Url.GetLeftPart(UriPartial.Authority) & "/upload/drive/v3/files?uploadType=resumable&upload_id=" & uploadId)
        ElseIf fileId IsNot Nothing AndAlso method = "GET" Then
            Dim source As String = PathOf(fileId)
            If source Is Nothing Then
                SendError(ctx, 404, "File not found: " & fileId)
            ElseIf req.QueryString("alt") = "media" Then
                Dim bytes() As Byte = File.ReadAllBytes(source)
                ctx.Response.StatusCode = 200
                ctx.Response.ContentType = MimeOf(source)
                ctx.Response.ContentLength64 = bytes.Length
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            Else
                SendJson(ctx, 200, Describe(source))
            End If
        ElseIf fileId IsNot Nothing AndAlso method = "PATCH" Then
            Dim source As String = PathOf(fileId)
            If source Is Nothing Then
                SendError(ctx, 404, "File not found: " & fileId)
                Return
            End If
            Dim target As String = MoveTarget(ctx, source, ReadJson(req))
            If target Is Nothing Then Return
            MoveEntry(source, target)
            SendJson(ctx, 200, Describe(target))
        Else
            ' files.delete, files.copy and the other Drive calls that are not routed above get 404
            ' here, though Drive serves them.
            SendError(ctx, 404, "Not served by this stand-in: " & method & " " & route)
        End If
    End Sub

    ''' <summary>
    ''' files.list: the q clauses joined by "and", then one page of pageSize entries.
    ''' </summary>
    Private Sub ListFiles(ByVal ctx As HttpListenerContext)
        Dim entries As IEnumerable(Of String) = Directory.EnumerateFileSystemEntries(Root, "*", SearchOption.AllDirectories).OrderBy(Function(p) p, StringComparer.Ordinal)
        Dim q As String = ctx.Request.QueryString("q")
        If Not String.IsNullOrEmpty(q) Then
            For Each clause As String In Regex.Split(q.Trim(), "\s+and\s+", RegexOptions.IgnoreCase)
                Dim m As Match = Regex.Match(clause.Trim(), "^'([^']*)'\s+in\s+parents$")
                If m.Success Then
                    Dim parent As String = PathOf(m.Groups(1).Value)
                    entries = entries.Where(Function(p) Path.GetDirectoryName(p) = parent)
                    Continue For
                End If
                m = Regex.Match(clause.Trim(), "^mimeType\s*(!?=)\s*'([^']*)'$")
                If m.Success Then
                    Dim mime As String = m.Groups(2).Value
                    Dim equal As Boolean = (m.Groups(1).Value = "=")
                    entries = entries.Where(Function(p) (MimeOf(p) = mime) = equal)
                    Continue For
                End If
                m = Regex.Match(clause.Trim(), "^trashed\s*=\s*(true|false)$")
                If m.Success Then
                    ' Nothing on disk is in the trash.
                    If m.Groups(1).Value = "true" Then entries = Enumerable.Empty(Of String)()
                    Continue For
                End If
                ' Drive also accepts clauses such as name = '…', contains, or and not. This stub
                ' answers 400 to anything other than the three forms matched above.
                SendError(ctx, 400, "Invalid Value: " & clause)
                Return
            Next
        End If

        Dim all As List(Of String) = entries.ToList()
        Dim pageSize As Integer = 100
        If Not String.IsNullOrEmpty(ctx.Request.QueryString("pageSize")) Then
            pageSize = Math.Min(1000, CInt(ctx.Request.QueryString("pageSize")))
        End If
        Dim start As Integer = 0
        If Not String.IsNullOrEmpty(ctx.Request.QueryString("pageToken")) Then
            start = CInt(ctx.Request.QueryString("pageToken"))
        End If
        Dim page As New JArray(all.Skip(start).Take(pageSize).Select(Function(p) Describe(p)))
        Dim result As New JObject(New JProperty("kind", "drive#fileList"), New JProperty("files", page))
        If start + pageSize < all.Count Then
            result("nextPageToken") = CStr(start + pageSize)
        End If
        SendJson(ctx, 200, result)
    End Sub

    ''' <summary>
    ''' A PUT to an upload session: the bytes of its Content-Range; the file is written once all
    ''' bytes are there.
    ''' </summary>
    Private Sub ReceiveContent(ByVal ctx As HttpListenerContext)
        Dim session As UploadSession = Nothing
        If Not uploads.TryGetValue(ctx.Request.QueryString("upload_id"), session) Then
            SendError(ctx, 404, "No such upload session.")
            Return
        End If
        Dim total As Long = -1
        Dim m As Match = Regex.Match(If(ctx.Request.Headers("Content-Range"), ""), "^bytes (\*|(\d+)-\d+)/(\d+|\*)$")
        If m.Success AndAlso m.Groups(2).Success Then
            session.Content.Position = CLng(m.Groups(2).Value)
        End If
        If m.Success AndAlso m.Groups(3).Value <> "*" Then
            total = CLng(m.Groups(3).Value)
        End If
        Body(ctx.Request).CopyTo(session.Content)
        If total < 0 OrElse session.Content.Length < total Then
            ctx.Response.StatusCode = 308
            If session.Content.Length > 0 Then
                ctx.Response.AddHeader("Range", "bytes=0-" & (session.Content.Length - 1))
            End If
            Return
        End If

        Dim target As String
        If session.FileId Is Nothing Then
            target = NewEntryPath(ctx, session.Metadata)
        Else
            Dim source As String = PathOf(session.FileId)
            target = MoveTarget(ctx, source, session.Metadata)
            If target IsNot Nothing Then MoveEntry(source, target)
        End If
        If target Is Nothing Then Return
        File.WriteAllBytes(target, session.Content.ToArray())
        If session.Metadata("mimeType") IsNot Nothing Then
            mimeTypes(IdOf(target)) = CStr(session.Metadata("mimeType"))
        End If
        uploads.Remove(ctx.Request.QueryString("upload_id"))
        SendJson(ctx, 200, Describe(target))
    End Sub

    ''' <summary>
    ''' Where a new entry of the metadata goes: its name under its first parent (the root when
    ''' none is given). Nothing, with the error sent, when that cannot be.
    ''' </summary>
    Private Function NewEntryPath(ByVal ctx As HttpListenerContext, ByVal meta As JObject) As String
        Dim parent As String = Root
        If meta("parents") IsNot Nothing AndAlso meta("parents").Any() Then
            parent = PathOf(CStr(meta("parents")(0)))
        End If
        Return CheckedTarget(ctx, parent, CStr(meta("name")))
    End Function

    ''' <summary>
    ''' Where an entry goes after an update: into addParents, under the metadata's new name.
    ''' </summary>
    Private Function MoveTarget(ByVal ctx As HttpListenerContext, ByVal source As String, ByVal meta As JObject) As String
        Dim parent As String = Path.GetDirectoryName(source)
        Dim name As String = Path.GetFileName(source)
        Dim addParents As String = ctx.Request.QueryString("addParents")
        If Not String.IsNullOrEmpty(addParents) Then
            parent = PathOf(addParents.Split(","c)(0))
        End If
        If meta("name") IsNot Nothing Then
            name = CStr(meta("name"))
        End If
        If parent = Path.GetDirectoryName(source) AndAlso name = Path.GetFileName(source) Then
            Return source
        End If
        Return CheckedTarget(ctx, parent, name)
    End Function

    Private Function CheckedTarget(ByVal ctx As HttpListenerContext, ByVal parent As String, ByVal name As String) As String
        If parent Is Nothing OrElse Not Directory.Exists(parent) Then
            SendError(ctx, 404, "Parent folder not found.")
            Return Nothing
        End If
        If String.IsNullOrEmpty(name) OrElse name <> Path.GetFileName(name) OrElse name = "." OrElse name = ".." Then
            SendError(ctx, 400, "Invalid name.")
            Return Nothing
        End If
        Dim target As String = Path.Combine(parent, name)
        If File.Exists(target) OrElse Directory.Exists(target) Then
            ' A folder on disk cannot hold two entries of one name, as Drive can.
            SendError(ctx, 409, "This stand-in keeps one entry of a name in a folder: " & name)
            Return Nothing
        End If
        Return target
    End Function

    ''' <summary>
    ''' Moves or renames an entry on disk; it and everything below it keep their ids.
    ''' </summary>
    Private Sub MoveEntry(ByVal source As String, ByVal target As String)
        If source = target Then Return
        If Directory.Exists(source) Then
            Directory.Move(source, target)
        Else
            File.Move(source, target)
        End If
        For Each oldPath As String In pathToId.Keys.ToList()
            If oldPath = source OrElse oldPath.StartsWith(source & Path.DirectorySeparatorChar) Then
                Dim id As String = pathToId(oldPath)
                Dim newPath As String = target & oldPath.Substring(source.Length)
                pathToId.Remove(oldPath)
                pathToId(newPath) = id
                idToPath(id) = newPath
            End If
        Next
    End Sub

    Private Function IdOf(ByVal entry As String) As String
        Dim id As String = Nothing
        If Not pathToId.TryGetValue(entry, id) Then
            nextId += 1
            id = "id" & nextId.ToString("D6")
            pathToId(entry) = id
            idToPath(id) = entry
        End If
        Return id
    End Function

    ''' <summary>
    ''' The entry of an id, Nothing when it is unknown or gone from disk.
    ''' </summary>
    Private Function PathOf(ByVal id As String) As String
        Dim entry As String = Nothing
        If id IsNot Nothing AndAlso idToPath.TryGetValue(id, entry) AndAlso (File.Exists(entry) OrElse Directory.Exists(entry)) Then
            Return entry
        End If
        Return Nothing
    End Function

    Private Function MimeOf(ByVal entry As String) As String
        If Directory.Exists(entry) Then
            Return FOLDER_MIME
        End If
        Dim mime As String = Nothing
        If mimeTypes.TryGetValue(IdOf(entry), mime) Then
            Return mime
        End If
        ' When an upload gives no mimeType, Drive detects one from the name or content. This stub
        ' reports application/octet-stream.
        Return "application/octet-stream"
    End Function

    ''' <summary>
    ''' Drive returns only the fields named in the request's fields parameter. This stub ignores
    ''' that parameter and always returns these five properties.
    ''' </summary>
    Private Function Describe(ByVal entry As String) As JObject
        Return New JObject(New JProperty("kind", "drive#file"), New JProperty("id", IdOf(entry)),
                           New JProperty("name", Path.GetFileName(entry)), New JProperty("mimeType", MimeOf(entry)),
                           New JProperty("parents", New JArray(IdOf(Path.GetDirectoryName(entry)))))
    End Function

    ''' <summary>
    ''' The request's body; the Google client gzips what it sends.
    ''' </summary>
    Private Shared Function Body(ByVal req As HttpListenerRequest) As Stream
        If req.Headers("Content-Encoding") = "gzip" Then
            Return New GZipStream(req.InputStream, CompressionMode.Decompress)
        End If
        Return req.InputStream
    End Function

    Private Shared Function ReadJson(ByVal req As HttpListenerRequest) As JObject
        Using reader As New StreamReader(Body(req), Encoding.UTF8)
            Dim text As String = reader.ReadToEnd()
            Return If(text.Trim().Length = 0, New JObject(), JObject.Parse(text))
        End Using
    End Function

    Private Shared Sub SendJson(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal body As JObject)
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(body.ToString())
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "application/json; charset=UTF-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Shared Sub SendError(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal message As String)
        SendJson(ctx, status, New JObject(New JProperty("error", New JObject(New JProperty("code", status), New JProperty("message", message)))))
    End Sub
End Class
