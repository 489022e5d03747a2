Imports System.Diagnostics

''' <summary>
''' The default browser and Windows name as the registry records them, and the browser-check form.
''' </summary>
Public Class BrowserTests

    Private Const USER_CHOICE As String = "Software\Microsoft\Windows\Shell\Associations\UrlAssociations\http\UserChoice"
    Private Const PROG_ID As String = "PMTestURL"
    Private Const CURRENT_VERSION As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' Registers a default browser whose open command is command, runs body, then removes it.
    ''' </summary>
    Private Shared Sub WithDefaultBrowser(ByVal command As String, ByVal body As Action)
        ' GetDefaultBrowser reads this ProgId and then that ProgId's open command, so both values
        ' must be written. The Finally removes both again, leaving no default browser for the next
        ' check.
        SetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, USER_CHOICE, "ProgId", PROG_ID)
        SetKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, PROG_ID & "\shell\open\command", "", command)
        Try
            body()
        Finally
            DelKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, USER_CHOICE, "ProgId")
            DelKeyValue(EnumRegKeyHandle.HKEY_CLASSES_ROOT, PROG_ID & "\shell\open\command", "")
        End Try
    End Sub

    ''' <summary>
    ''' A running process of a name of its own (a copy of sleep), standing for a browser.
    ''' </summary>
    Private Shared Function StartBrowser(ByRef name As String) As Process
        ' The four random hex digits give the process a name that no other process is likely to
        ' have, so GetProcessesByName matches only this one.
        name = "pmbrowser" & Guid.NewGuid().ToString("N").Substring(0, 4)
        Dim program As String = Path.Combine(NewTempFolder(), name)
        ' A copy of sleep run with argument 60 stays alive for a minute under the new name. chmod
        ' makes the copy executable.
        File.Copy("/bin/sleep", program)
        Shell("chmod +x '" & program & "'")
        Dim info As New ProcessStartInfo(program, "60")
        info.UseShellExecute = False
        Return Process.Start(info)
    End Function

    Private Shared Sub EndBrowser(ByVal browser As Process)
        browser.Kill()
        browser.WaitForExit()
        ' WaitForExit comes before the delete, so the program file is no longer in use when its
        ' folder is removed.
        Directory.Delete(Path.GetDirectoryName(browser.StartInfo.FileName), True)
    End Sub

    <Fact>
    Public Sub GetDefaultBrowser_ReadsTheProgramOfTheHttpChoice()
        ' The quoted branch takes C:\Program Files\Mozilla Firefox\firefox.exe, giving firefox.
        ' The unquoted command below splits at the first space to C:\Browsers\chrome.exe, giving
        ' chrome.
        WithDefaultBrowser("""C:\Program Files\Mozilla Firefox\firefox.exe"" -osint -url ""%1""",
                           Sub() Assert.Equal("firefox", GetDefaultBrowser()))
        WithDefaultBrowser("C:\Browsers\chrome.exe --single-argument %1",
                           Sub() Assert.Equal("chrome", GetDefaultBrowser()))

        ' With the ProgId already removed by WithDefaultBrowser, GetDefaultBrowser returns "" at
        ' its first check.
        Assert.Equal("", GetDefaultBrowser())
    End Sub

    <Fact>
    Public Sub CheckBrowser_IsTrueWhileItsProcessRuns()
        Dim name As String = Nothing
        Dim browser As Process = StartBrowser(name)
        Try
            ' sleep has no window, so AppActivate fails. CheckBrowser swallows that error and
            ' still returns True.
            Assert.True(CheckBrowser(name, True))
        Finally
            EndBrowser(browser)
        End Try
        Assert.False(CheckBrowser(name, False))
        ' An empty name falls back to the default browser, none is registered here, so the result
        ' is False.
        Assert.False(CheckBrowser("", False))
    End Sub

    <Fact>
    Public Sub GetOSDisplayString_NamesBuild22000AndLaterWindows11()
        Try
            SetKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, CURRENT_VERSION, "ProductName", "Windows 10 Pro")
            ' 22631 is at least 22000, so "Windows 10" in the product name becomes "Windows 11".
            ' 19045 below keeps "Windows 10 Pro".
            SetKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, CURRENT_VERSION, "CurrentBuildNumber", "22631")
            Assert.Equal("Windows 11 Pro", GetOSDisplayString())

            SetKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, CURRENT_VERSION, "CurrentBuildNumber", "19045")
            Assert.Equal("Windows 10 Pro", GetOSDisplayString())
        Finally
            DelKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, CURRENT_VERSION, "ProductName")
            DelKeyValue(EnumRegKeyHandle.HKEY_LOCAL_MACHINE, CURRENT_VERSION, "CurrentBuildNumber")
        End Try
        ' With ProductName deleted, GetOSDisplayString falls back to Environment.OSVersion's text.
        Assert.Equal(Environment.OSVersion.ToString(), GetOSDisplayString())
    End Sub

    <Fact>
    Public Sub BrowserCheckForm_SaysWhetherTheDefaultBrowserRuns()
        Dim name As String = Nothing
        Dim browser As Process = StartBrowser(name)
        ' The quoted program ends in name.exe, so GetDefaultBrowser yields name, the running
        ' process.
        WithDefaultBrowser("""C:\Program Files\Test\" & name & ".exe"" %1",
            Sub()
                Dim running As List(Of String)
                Try
                    running = RunUi(Sub(a) Call New frmGetAllProcess().ShowDialog())
                Finally
                    ' The Finally kills the process even if the first run throws. The second run
                    ' therefore sees no such process.
                    EndBrowser(browser)
                End Try
                Dim gone As List(Of String) = RunUi(Sub(a) Call New frmGetAllProcess().ShowDialog())

                Assert.Equal({"既定のブラウザ（" & name & "）は起動しています。"}, running)
                Assert.Equal({"既定のブラウザ（" & name & "）は起動していません。"}, gone)
            End Sub)
    End Sub

End Class
