Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports DriveStub
Imports Google.Apis.Auth.OAuth2.Responses
Imports Google.Apis.Util.Store

' The program keeps its state in shared modules, the registry and the token store.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's windows on a thread of their own and answers their message boxes.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Runs body on a new UI thread while a MessageAnswerer answers every message box; returns
    ''' the texts of the message boxes, in order.
    ''' </summary>
    Public Function RunUi(ByVal body As Action(Of MessageAnswerer), Optional ByVal seconds As Integer = 60) As List(Of String)
        Dim answerer As MessageAnswerer = Nothing
        Dim failure As Exception = Nothing
        Dim t As New Thread(Sub()
                                Try
                                    answerer = New MessageAnswerer()
                                    body(answerer)
                                    answerer.Dispose()
                                Catch ex As Exception
                                    failure = ex
                                End Try
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(seconds * 1000) Then
            t.Abort()
            Throw New TimeoutException("The window did not close; messages: " & String.Join(" | ", answerer.Texts))
        End If
        If failure IsNot Nothing Then Throw New Exception("UI thread failed", failure)
        Return answerer.Texts
    End Function

    ''' <summary>
    ''' Starts the program as the larger program does, with one switch.
    ''' </summary>
    Public Function RunMain(ByVal switch As String) As List(Of String)
        Return RunUi(Sub(a) mdlMain.Main({switch}))
    End Function
End Module

''' <summary>
''' Closes every message box of its thread with OK and records its text; OnTick runs on every
''' round as well.
''' </summary>
Public NotInheritable Class MessageAnswerer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public OnTick As Action = Nothing
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents tmr As New Windows.Forms.Timer() With {.Interval = 100}

    Public Sub New()
        tmr.Start()
    End Sub

    Private Sub tmr_Tick(sender As Object, e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso answered.Add(f) Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = DialogResult.OK
            End If
        Next
        If OnTick IsNot Nothing Then OnTick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class

''' <summary>
''' The Drive stand-in on a free local port, serving a new temporary folder, with the program
''' pointed at it through its Cloud setting. Signed in unless asked not to be. The user's own
''' Cloud settings and stored sign-in come back on Dispose.
''' </summary>
Public NotInheritable Class DriveStandIn
    Implements IDisposable

    Public Const EMAIL As String = "taro@example.com"
    Public Const NAME As String = "山田 太郎"
    Public ReadOnly Folder As String = NewTempFolder()
    Public ReadOnly Server As New DriveServer(Folder, EMAIL, NAME)
    Private ReadOnly restores As New List(Of Action)

    Public Sub New(Optional ByVal signedIn As Boolean = True)
        For Each key As String In {KEY_CLOUD_DRIVEBASEURI, KEY_CLOUD_DLSUCCESS, KEY_CLOUD_USERINFO_E, KEY_CLOUD_USERINFO_N}
            restores.Add(KeepSetting(SECTION_CLOUD_MAIN, key))
        Next
        Dim store As New FileDataStore(TOKEN_STORE_FOLDER)
        Dim token As TokenResponse = store.GetAsync(Of TokenResponse)(DEFAULT_USER).Result
        restores.Add(Sub()
                         If token Is Nothing Then
                             store.DeleteAsync(Of TokenResponse)(DEFAULT_USER).Wait()
                         Else
                             store.StoreAsync(DEFAULT_USER, token).Wait()
                         End If
                     End Sub)
        ' Each run of the program starts without a Drive client.
        service = Nothing
        resultOAuth2 = 0
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Server.Start(port)
        If signedIn Then
            Server.SignIn(TOKEN_STORE_FOLDER, DEFAULT_USER)
        Else
            store.DeleteAsync(Of TokenResponse)(DEFAULT_USER).Wait()
        End If
        SetRegValue(SECTION_CLOUD_MAIN, KEY_CLOUD_DRIVEBASEURI, Server.BaseUri)
    End Sub

    ''' <summary>
    ''' A path in the served folder.
    ''' </summary>
    Public Function PathOf(ByVal relative As String) As String
        Return Path.Combine(Folder, relative)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Stop()
        service = Nothing
        Directory.Delete(Folder, True)
        restores.ForEach(Sub(restore) restore())
    End Sub
End Class

''' <summary>
''' A local project folder, made the current project through Recent\File1 as the larger
''' program records it (a Windows path). The user's own Recent\File1 comes back on Dispose.
''' </summary>
Public NotInheritable Class ProjectFolder
    Implements IDisposable

    Private ReadOnly parent As String = NewTempFolder()
    Public ReadOnly Folder As String
    Private ReadOnly restore As Action = KeepSetting(SECTION_RECENT, KEYHEADER_RECENTFILE & "1")

    Public Sub New(ByVal title As String)
        Folder = Path.Combine(parent, title)
        Directory.CreateDirectory(Path.Combine(Folder, "CLOUD", "files"))
        SetRegValue(SECTION_RECENT, KEYHEADER_RECENTFILE & "1", WinPath(Path.Combine(Folder, "koji.pmd")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(parent, True)
        restore()
    End Sub
End Class

''' <summary>
''' A new, empty temporary folder made the user's Desktop folder (Mono reads XDG_DESKTOP_DIR);
''' the user's own comes back on Dispose.
''' </summary>
Public NotInheritable Class DesktopFolder
    Implements IDisposable

    Public ReadOnly Folder As String = NewTempFolder()
    Private ReadOnly previous As String = Environment.GetEnvironmentVariable("XDG_DESKTOP_DIR")

    Public Sub New()
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("XDG_DESKTOP_DIR", previous)
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Module Files
    ''' <summary>
    ''' Reads one of the program's settings now; the returned action puts it back as it was.
    ''' </summary>
    Public Function KeepSetting(ByVal section As String, ByVal name As String) As Action
        Dim value As Object = GetKeyValue(section, name, DirectCast(Nothing, Object))
        Return Sub()
                   If value Is Nothing Then
                       DelKeyValue(section, name)
                   Else
                       SetKeyValue(section, name, value, If(TypeOf value Is Byte(), Microsoft.Win32.RegistryValueKind.Binary, Microsoft.Win32.RegistryValueKind.String))
                   End If
               End Sub
    End Function

    Public Function NewTempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "pmcntgd-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' The Windows spelling of an absolute path, as the program joins it (MONO_IOMAP maps it).
    ''' </summary>
    Public Function WinPath(ByVal unixPath As String) As String
        Return unixPath.Replace("/", "\")
    End Function

    Public Sub WriteText(ByVal folder As String, ByVal relative As String, ByVal text As String)
        Dim target As String = Path.Combine(folder, relative)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.WriteAllText(target, text)
    End Sub

    ''' <summary>
    ''' The names in a folder, sorted; directories end in "/".
    ''' </summary>
    Public Function Listing(ByVal folder As String) As String()
        Return Directory.GetFileSystemEntries(folder).Select(Function(p) Path.GetFileName(p) & If(Directory.Exists(p), "/", "")).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' Runs a shell command, for what the tests must make outside MONO_IOMAP's path mapping.
    ''' </summary>
    Public Sub Shell(ByVal command As String)
        Dim info As New ProcessStartInfo("sh", "-c """ & command.Replace("""", "\""") & """")
        info.UseShellExecute = False
        info.EnvironmentVariables.Remove("MONO_IOMAP")
        Using p As Process = Process.Start(info)
            p.WaitForExit()
            Assert.Equal(0, p.ExitCode)
        End Using
    End Sub
End Module
