Imports Microsoft.Win32

''' <summary>
''' The registry functions that keep the program's settings (basRegCtrl2).
''' </summary>
Public Class RegistryTests

    Private Const KEY_PATH As String = "Software\PMCNTGD.Tests"

    <Fact>
    Public Sub SetKeyValue_ReportsAWriteThatFails()
        Try
            ' A return of 1 reports that 3 was written as a DWord.
            Assert.Equal(1, SetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, KEY_PATH, "Count", 3, RegistryValueKind.DWord))

            ' "three" cannot be stored as a DWord, so 0 reports the failure and the earlier 3
            ' stays.
            Assert.Equal(0, SetKeyValue(EnumRegKeyHandle.HKEY_CURRENT_USER, KEY_PATH, "Count", "three", RegistryValueKind.DWord))
            Assert.Equal(3, Registry.CurrentUser.OpenSubKey(KEY_PATH).GetValue("Count"))
        Finally
            ' Passing False means no exception is thrown if the key is already gone.
            Registry.CurrentUser.DeleteSubKeyTree(KEY_PATH, False)
        End Try
    End Sub

End Class
