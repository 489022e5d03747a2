' Supplies the install folder, the data folder paths and four display titles used across the
' application. The install path and each title are read lazily from per-user registry settings on
' first access and cached in module fields. Each read passes a built-in constant as the default.
' The data paths are not cached; they are rebuilt on every access, either from the cached install
' path or from the shared common application-data folder.
Option Strict On
Option Explicit On

Module mdlPMApp
#Region "定数"
    '//[ Const ]/////////////////////////////////////////////////////////////
    'アプリケーション設定
    Private Const APP_TITLE As String = "PhotoManager 17.0"
    Private Const APP_TITLE_NOVER As String = "PhotoManager"
    Private Const APP_FORMALTITLE As String = "QuickProject PhotoManager 17.0"
    Private Const APP_FORMALTITLE_NOVER As String = "QuickProject PhotoManager"

    'フォルダ名
    Private Const APP_APPLICATIONDATAPATH As String = "QuickProject\" _
                                                    & "PhotoManager17"
#End Region

#Region "変数定義"
    'パス
    Private mstrAppPath As String

    'アプリケーション設定
    Private mstrAppTitle As String
    Private mstrAppTitleNoVer As String
    Private mstrAppFormalTitle As String
    Private mstrAppFormalTitleNoVer As String

#End Region

#Region "定数"
    '//[ Const ]/////////////////////////////////////////////////////////////
    'レジストリ設定。
    Private Const REG_CATEGORY As String = "PhotoManager\17.0"
    ''' <summary>
    ''' Every key below is read from this section, and REG_CATEGORY is added in GetRegValue, so all
    ''' settings share one registry location.
    ''' </summary>
    Private Const SECTION_COMMON As String = "Common"
    Private Const KEY_APPPATH As String = "Path"
    Private Const KEY_APPTITLE As String = "Title"
    Private Const KEY_APPTITLE_NOVER As String = "TitleNoVer"
    Private Const KEY_APPFORMALTITLE As String = "FormalTitle"
    Private Const KEY_APPFORMALTITLE_NOVER As String = "FormalTitleNoVer"
#End Region

#Region "公開メソッド"
    '//[ Method ]////////////////////////////////////////////////////////////
    Private Sub SetAppPath()
        'レジストリを検索
        mstrAppPath = CStr(GetRegValue(SECTION_COMMON, KEY_APPPATH _
                                            , My.Application.Info.DirectoryPath))


        '末尾の「\」は取り除く
        If Right(mstrAppPath, 1) = "\" Then
            ' Strips one trailing backslash so callers can append "\Data" without doubling it,
            ' e.g. "C:\App\" becomes "C:\App"; a path ending in two backslashes keeps one of them.
            mstrAppPath = Left(mstrAppPath, Len(mstrAppPath) - 1)
        End If
    End Sub
#End Region

    '//[ Pro ]//////////////////////////////////////////////////////////////
    Public ReadOnly Property AppPath() As String
        Get
            ' Len treats Nothing as 0, so the first access loads the value; if the registry yields
            ' an empty string, the lookup repeats on every access.
            If Len(mstrAppPath) = 0 Then
                Call SetAppPath()
            End If
            Return mstrAppPath
        End Get
    End Property

    Public ReadOnly Property AppDataPath() As String
        Get
            Dim strPath As String
            ' Combines the all-users application-data folder with the fixed subfolder, e.g.
            ' <common>\QuickProject\PhotoManager17\Data; unlike AppDataPath_Temp, it does not
            ' depend on AppPath.
            strPath = basGetSpecialFolder.GetSpecialFolder _
                    (basGetSpecialFolder.CSIDL.CSIDL_COMMON_APPDATA) _
                    & "\" & APP_APPLICATIONDATAPATH & "\Data"
            Return strPath
        End Get
    End Property

    Public ReadOnly Property AppDataPath_Temp() As String
        Get
            Dim strPath As String
            ' Reading AppPath here triggers the registry lookup if it has not yet run, and relies
            ' on its trailing backslash having been removed.
            strPath = AppPath & "\Data"

            Return strPath
        End Get
    End Property

    Public ReadOnly Property AppDataPath_UserSrdsPM() As String
        Get
            Dim strPath As String
            ' Nests under AppDataPath, so it moves whenever that path does.
            strPath = AppDataPath & "\ユーザー定義構造物集"

            Return strPath
        End Get
    End Property


#Region "アプリケーション設定"
    Public ReadOnly Property AppTitle() As String
        Get
            ' Same lazy pattern as AppPath; the other three title properties follow it too, each
            ' with its own field and setter.
            If Len(mstrAppTitle) = 0 Then
                Call SetAppTitle()
            End If
            Return mstrAppTitle
        End Get
    End Property

    Public ReadOnly Property AppTitleNoVer() As String
        Get
            If Len(mstrAppTitleNoVer) = 0 Then
                Call SetAppTitleNoVer()
            End If
            Return mstrAppTitleNoVer
        End Get
    End Property

    Public ReadOnly Property AppFormalTitle() As String
        Get
            If Len(mstrAppFormalTitle) = 0 Then
                Call SetAppFormalTitle()
            End If
            Return mstrAppFormalTitle
        End Get
    End Property

    Public ReadOnly Property AppFormalTitleNoVer() As String
        Get
            If Len(mstrAppFormalTitleNoVer) = 0 Then
                Call SetAppFormalTitleNoVer()
            End If
            Return mstrAppFormalTitleNoVer
        End Get
    End Property
#End Region

#Region "アプリケーション設定"
    Private Sub SetAppTitle()
        ' CStr is required under Option Strict because GetRegValue returns Object.
        mstrAppTitle = CStr(GetRegValue(SECTION_COMMON, KEY_APPTITLE _
                                    , APP_TITLE))
    End Sub

    Private Sub SetAppTitleNoVer()
        mstrAppTitleNoVer = CStr(GetRegValue(SECTION_COMMON, KEY_APPTITLE_NOVER _
                                    , APP_TITLE_NOVER))
    End Sub

    Private Sub SetAppFormalTitle()
        mstrAppFormalTitle = CStr(GetRegValue(SECTION_COMMON, KEY_APPFORMALTITLE _
                                    , APP_FORMALTITLE))
    End Sub

    Private Sub SetAppFormalTitleNoVer()
        mstrAppFormalTitleNoVer = CStr(GetRegValue(SECTION_COMMON, KEY_APPFORMALTITLE_NOVER _
                                    , APP_FORMALTITLE_NOVER))
    End Sub

    Private Function GetRegValue(ByVal Section As String _
                            , ByVal Key As String _
                            , ByVal [Default] As Object) As Object

        ' Every setting is read under HKEY_CURRENT_USER, so values can differ per Windows user;
        ' REG_CATEGORY plus a fixed base path locate the key, and Default is handed to
        ' fncGetRegSetting unchanged.
        GetRegValue = fncGetRegSetting(REG_CATEGORY _
                                        , Section _
                                        , Key _
                                        , [Default] _
                                        , EnumRegKeyHandle.HKEY_CURRENT_USER _
                                        , "SOFTWARE\BrateTro\")

    End Function
#End Region

End Module
