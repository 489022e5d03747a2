''' <summary>
''' Checks paths on disk and answers with Booleans, each check wrapped in On Error Resume Next so
''' that any exception leaves the function's default of False. An empty path skips the check and
''' also returns False. IsExist accepts either a file or a folder, because it joins File.Exists and
''' Directory.Exists with Or. GetFileExist turns that answer into an Integer through CInt, so a path
''' that exists gives -1, not 1, and a missing one gives 0. The attribute checks read
''' File.GetAttributes once and mask a single flag, so a path whose attributes cannot be read
''' reports False.
''' </summary>
Module basFileExist

    '2.ファイルの存在チェック処理
    Public Function GetFileExist(ByVal lpFileName As String) As Integer
        GetFileExist = CInt(IsExist(lpFileName))
    End Function

    '5.ファイルかフォルダかチェック（存在チェック）
    Public Function IsExist(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            IsExist = System.IO.File.Exists(lpFileName) Or System.IO.Directory.Exists(lpFileName)
        End If
        On Error GoTo 0
    End Function

    '5.ファイルかフォルダかチェック（ファイルの確認）
    Public Function IsFile(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            IsFile = System.IO.File.Exists(lpFileName)
        End If
        On Error GoTo 0
    End Function

    '5.ファイルかフォルダかチェック（フォルダかどうかの確認）
    Public Function IsFolder(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            IsFolder = System.IO.Directory.Exists(lpFileName)
        End If
        On Error GoTo 0
    End Function

    '7.ファイル属性取得（読み取り専用かチェック）
    Public Function IsReadOnly(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            ' GetAttributes raises an error for a missing path, which gives False here.
            Dim attr As System.IO.FileAttributes = System.IO.File.GetAttributes(lpFileName)
            IsReadOnly = CBool(attr And System.IO.FileAttributes.ReadOnly)
        End If
        On Error GoTo 0
    End Function

    '7.ファイル属性取得（隠しチェック）
    Public Function IsHidden(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            Dim attr As System.IO.FileAttributes = System.IO.File.GetAttributes(lpFileName)
            IsHidden = CBool(attr And System.IO.FileAttributes.Hidden)
        End If
        On Error GoTo 0
    End Function

    '7.ファイル属性取得（システムかどうかチェック）
    Public Function IsSystem(ByVal lpFileName As String) As Boolean
        On Error Resume Next
        If 0 < Len(lpFileName) Then
            Dim attr As System.IO.FileAttributes = System.IO.File.GetAttributes(lpFileName)
            IsSystem = CBool(attr And System.IO.FileAttributes.System)
        End If
        On Error GoTo 0
    End Function

End Module
