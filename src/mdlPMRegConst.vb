''' <summary>
''' Holds the registry locations, section names, value names and fallback defaults that the rest of
''' the program uses to save and restore its settings, all as compile-time constants. Most settings
''' come as a KEY_ value name paired with a DEF_ default of the type the caller reads, so a key and
''' its default can be changed together here. A value name identifies a setting only together with
''' its section: "Left", "Top", "Width" and "Height" each sit under several constant names, and
''' "DataCheck" is both a section name and a value name. Changing the text of a section or value
''' name makes callers read a different stored value, so settings already saved under the old name
''' are no longer found. Visual Basic substitutes each Const at its point of use, and the module is
''' Friend, so nothing here runs, holds state or is seen outside this assembly.
''' </summary>
Friend Module mdlPMRegConst

    ' レジストリの主要分類
    Public Const REG_CATEGORY As String = "PhotoManager\17.0"

    ' アプリケーションのカテゴリー
    Public Const APP_CATEGORY As String = "PhotoManager\17.0"

    ' レジストリのセクション
    ' 共通情報関連
    Public Const SECTION_COMMON As String = "Common"
    ' 各種設定
    Public Const SECTION_OPTIONS As String = "Options"
    ' 履歴関連
    Public Const SECTION_RECENT As String = "Recent"
    ' 印刷関連
    Public Const SECTION_PRINT As String = "Print"
    ' アルバム関連
    Public Const SECTION_ALBUM As String = "Album"
    ' サムネール印刷関連
    Public Const SECTION_THUMBNAIL As String = "Thumbnail"
    ' ファイル選択関連
    Public Const SECTION_FILESELECT As String = "FileSelect"
    ' 写真情報関連
    Public Const SECTION_PICINFO As String = "PicInfo"
    ''' <summary>
    ''' Each of the picture-information sections is a separate registry section, so a value saved
    ''' under one is not seen when the same value name is read from another.
    ''' </summary>
    Public Const SECTION_PICINFODETAILS As String = "PicInfoDetails"
    Public Const SECTION_PICINFOEXIFINFO As String = "PicInfoExifInfo"
    ' 写真画面関連
    Public Const SECTION_PICIMAGEVIEW As String = "PicImageView"
    ' 測点編集画面関連
    Public Const SECTION_SOKUTEN As String = "Sokuten"
    ' XMLチェック関連
    Public Const SECTION_XMLCHECK As String = "xmlchk"
    ' ｱﾙﾊﾞﾑ編集関連
    Public Const SECTION_ALBUMEDIT As String = "AlbumEdit"
    ' マスター管理関連
    Public Const SECTION_MASTER As String = "Master"
    ' データチェック関連
    Public Const SECTION_DATACHECK_MAIN As String = "DataCheck"
    ' クラウド関連
    Public Const SECTION_CLOUD_MAIN As String = "Cloud"

    ' 電子小黒板２以降 オプション設定関連
    Public Const SECTION_OPTIONSDK As String = "OptionsDK"
    '【小黒板SS】
    Public Const SECTION_DKMANAGEKOMOKUVIEW As String = "DKManageKomokuView"
    ''' <summary>
    ''' Windows registry key names are case-insensitive, so a new section name must differ from
    ''' every existing one by more than letter case; the lower-case "xmlchk" is still distinct from
    ''' the other names.
    ''' </summary>
    Public Const SECTION_DKSRDPICSELECT As String = "DKSrdPicSelect"
    ' 実測一覧 測点行項目
    Public Const SECTION_COLSJISSOKU As String = "ColsJissoku"
    ' 実測一覧 工種行項目
    Public Const SECTION_COLSKOMOKU As String = "ColsKomoku"
    ''' <summary>
    ''' Although it sits among section names, this constant is a value name, not a section.
    ''' </summary>
    Public Const KEY_COLSJISSOKU_USERSETSHOOTDATE As String = "UserSetShootDate"


    ' 実測一覧 共通情報 測点行項目
    Public Const SECTION_COLSJISSOKUMAIN As String = "ColsJissokuMain"

    ' フォルダのカテゴリー
    Public Const HKEY_PM As String = "Software\BrateTro\QuickProject PhotoManager"
    ''' <summary>
    ''' Equals HKEY_PM with "\17.0" appended, but it is written as its own literal rather than built
    ''' from HKEY_PM, so a change to the base path must be made in both. The same "17.0" segment
    ''' also ends REG_CATEGORY and APP_CATEGORY.
    ''' </summary>
    Public Const HKEY_PM17 As String = "Software\BrateTro\QuickProject PhotoManager\17.0"

    '-------------------------------------------------------------------
    ' レジストリのキー名
    '-------------------------------------------------------------------
    ' 共通情報関連
    Public Const KEY_USER_NAME As String = "Name"
    ''' <summary>
    ''' Several stored names differ from their constant names: KEY_USER_ID is stored as "Serial",
    ''' KEY_LICENSE_PC as "ID" and KEY_LASTDATE as "LWD". Trace a setting through the program by its
    ''' constant rather than by the stored text.
    ''' </summary>
    Public Const KEY_USER_COMPANY As String = "Company"             ' 所名
    Public Const KEY_USER_ID As String = "Serial"                   ' ライセンスシリアル番号
    Public Const KEY_LICENSE_PC As String = "ID"                    ' パソコン識別子
    ''' <summary>
    ''' The _HDD variants use the base stored names with "_ORG" appended, so each identifier and key
    ''' is kept under two separate value names side by side.
    ''' </summary>
    Public Const KEY_LICENSE_PC_HDD As String = "ID_ORG"            ' パソコン識別子(実HDD識別)
    Public Const KEY_LICENSE_KEY As String = "Product"              ' ライセンスキー(プロダクトID)
    Public Const KEY_LICENSE_KEY_HDD As String = "Product_ORG"      ' ライセンスキー(プロダクトID)(実HDD識別)
    Public Const KEY_LOGONDATE As String = "LogonDate"              ' ユーザー・ライセンス登録日
    Public Const KEY_NOREGLOGON As String = "NoRegLogon"            ' (プロダクトID)未登録状態で起動する回数
    ''' <summary>
    ''' These names are kept exactly as "CordNo", "CordKeyWord" and "CordCount". Any change of
    ''' spelling makes callers read a different stored value.
    ''' </summary>
    Public Const KEY_LICENSE_CORDNO As String = "CordNo"                ' リモートのコード番号
    Public Const KEY_LICENSE_CORDKEYWORD As String = "CordKeyWord"      ' リモートのコード用キーワード
    Public Const KEY_LICENSE_CORDCOUNT As String = "CordCount"          ' リモートのライセンス数
    Public Const KEY_LICENSE_INDEX As String = "License_Index"          ' ＤＢのインデックス
    Public Const KEY_LICENSE_MEMO As String = "License_Memo"
    Public Const KEY_LICENSE_MAIL As String = "License_Mail"
    Public Const KEY_LICENSE_ONLINE As String = "LogonOnline"
    Public Const KEY_TOLERANCE As String = "Tolerance"              ' 許容期間
    Public Const KEY_LASTDATE As String = "LWD"                     ' 最終登録日
    Public Const KEY_LOGONRESULT As String = "LogonResult"          ' 起動結果

    ' データパス
    Public Const KEY_DATAPATH As String = "DataPath"
    ''' <summary>
    ''' This is a second path value stored alongside KEY_DATAPATH. Neither has a default here, and
    ''' the section it is read from is chosen by the caller.
    ''' </summary>
    Public Const KEY_FOLDERDATA_PATH As String = "FolderDataPath"

    ' ウインドウポジション関連
    Public Const KEY_WINDOW_LEFT As String = "Left"
    Public Const KEY_WINDOW_TOP As String = "Top"
    Public Const KEY_WINDOW_WIDTH As String = "Width"
    Public Const KEY_WINDOW_HEIGHT As String = "Height"
    Public Const KEY_WINDOW_STATE As String = "State"

    ' ウインドウポジション
    Public Const DEF_WINDOW_LEFT As Integer = 0
    ''' <summary>
    ''' These main-window defaults give an 800 by 600 window at 0, 0. They are separate from the
    ''' DEF_WINDOW_PI_ set further down, which has its own position and both a small and a large
    ''' size.
    ''' </summary>
    Public Const DEF_WINDOW_TOP As Integer = 0
    Public Const DEF_WINDOW_WIDTH As Integer = 800
    Public Const DEF_WINDOW_HEIGHT As Integer = 600
    Public Const DEF_WINDOW_STATE As Integer = 2

    ' スプリッター
    Public Const KEY_SPLITTER_LISTWIDTH As String = "ListWidth"
    Public Const KEY_SPLITTER_SEARCHWIDTH As String = "SearchWidth"

    ''' <summary>
    ''' If both panes sit across the default 800-wide window, their defaults of 280 and 240 use 520
    ''' of it and leave 280.
    ''' </summary>
    Public Const DEF_SPLITTER_LISTWIDTH As Integer = 280
    Public Const DEF_SPLITTER_SEARCHWIDTH As Integer = 240

    ' アルバム編集 ページリスト領域
    Public Const KEY_ALBUMEDIT_LISTWIDTH As String = "PageListWidth"
    ''' <summary>
    ''' The page-list width, visibility and message keys have no defaults here. The print target,
    ''' initial range and reset type below do, at 1, 0 and 0.
    ''' </summary>
    Public Const KEY_ALBUMEDIT_LISTVISIBLE As String = "PageListVisible"
    Public Const KEY_ALBUMEDIT_LISTMESSAGE As String = "PageListMessage"
    Public Const KEY_ALBUMEDIT_SETTARGET As String = "ImagePrintTarget"
    Public Const DEF_ALBUMEDIT_SETTARGET As Integer = 1
    Public Const KEY_ALBUMEDIT_INITRANGE As String = "ImagePrintInitRange"
    Public Const DEF_ALBUMEDIT_INITRANGE As Integer = 0
    Public Const KEY_ALBUMEDIT_RESETTYPE As String = "ImagePrintResetType"
    Public Const DEF_ALBUMEDIT_RESETTYPE As Integer = 0

    ' ラベルの選択定数バックアップ
    Public Const KEY_LABEL_SELECTEDCONST As String = "SelectedConst"
    Public Const DEF_LABEL_SELECTEDCONST As String = ""

    ' 履歴一覧関連
    Public Const KEYHEADER_RECENTFILE As String = "File"
    Public Const KEYHEADER_RECENTFOLDER As String = "Folder"

    ' 履歴数の設定
    Public Const KEY_RECENTTASK As String = "RecentTask"
    Public Const DEF_RECENTTASK As Integer = 2

    ' アルバム配置
    Public Const KEY_ALBUMVIEWTYPE As String = "AlbumViewType"
    Public Const DEF_ALBUMVIEWTYPE As Integer = 1

    ' LayoutPainメニューバーの高さ
    Public Const KEY_LAYOUTPAIN_MENU1_HEIGHT As String = "LayoutPainMenu1Height"
    ' LayoutPainメニューバーの表示・非表示
    Public Const KEY_LAYOUTPAIN_MENU1_VISIBLE As String = "LayoutPainMenu1Visible"
    ''' <summary>
    ''' Only the first menu bar has a height key, while both have visibility keys; none of the three
    ''' has a default in this module.
    ''' </summary>
    Public Const KEY_LAYOUTPAIN_MENU2_VISIBLE As String = "LayoutPainMenu2Visible"

    '==============================================================================
    ' [オプション設定 (SECTION_OPTIONS)]
    '==============================================================================
    ' オートコンバート
    Public Const KEY_AUTOCONVERT As String = "AutoConvert"
    ''' <summary>
    ''' Most DEF_ values in this section are 0 or 1 typed as Integer rather than Boolean, so callers
    ''' compare numbers. The exceptions further on (defaults of 2, negative defaults, and some
    ''' Boolean defaults) must not be coerced into a yes/no reading.
    ''' </summary>
    Public Const DEF_AUTOCONVERT As Integer = 1
    Public Const KEY_AUTOCONVERTNOMESSAGE As String = "AutoConvertNoMessage"
    Public Const DEF_AUTOCONVERTNOMESSAGE As Integer = 0
    ' オートタイトル入力
    Public Const KEY_AUTOTITLEINPUT As String = "AutoTitleInput"
    Public Const DEF_AUTOTITLEINPUT As Integer = 1
    ' オート日付入力
    Public Const KEY_AUTODATEINPUT As String = "AutoDateInput"
    Public Const DEF_AUTODATEINPUT As Integer = 1
    ' オート日付入力タイプ
    Public Const KEY_AUTODATEINPUTTYPE As String = "AutoDateInputType"
    Public Const DEF_AUTODATEINPUTTYPE As Integer = 1
    ' ファイル作成日付と対応
    Public Const KEY_CORRESPONDFILEDATE As String = "CorrespondFileDate"
    Public Const DEF_CORRESPONDFILEDATE As Integer = 1
    ' Exif取得日付と対応
    Public Const KEY_CORRESPONDEXIFDATE As String = "CorrespondExifDate"
    Public Const DEF_CORRESPONDEXIFDATE As Integer = 0
    ' マスター選択
    Public Const KEY_SELECTMASTER As String = "SelectMaster"
    Public Const DEF_SELECTMASTER As Integer = 0
    ' 場所入力タイプ
    Public Const KEY_PLACEINPUTTYPE As String = "PlaceInputType"
    Public Const DEF_PLACEINPUTTYPE As Integer = 0
    ' 写真情報文字設定時の移動方法
    Public Const KEY_PICINFOMOVEKEYBOARD As String = "PicInfoMoveKeyboard"
    Public Const DEF_PICINFOMOVEKEYBOARD As Integer = 0

    Public Const KEY_SHOWFIRSTOPEN As String = "ShowFirstOpen"
    Public Const DEF_SHOWFIRSTOPEN As Integer = 1
    Public Const KEY_SHOWFIRSTKOJI As String = "ShowFirstKoji"
    Public Const DEF_SHOWFIRSTKOJI As Integer = 0
    Public Const KEY_NODEOPEN As String = "NodeOpen"
    Public Const DEF_NODEOPEN As Integer = 1
    Public Const KEY_NODEOPENLEVEL As String = "NodeOpenLevel"
    Public Const DEF_NODEOPENLEVEL As Integer = 3
    ' フォルダの色
    Public Const KEY_COLORCHECK As String = "ColorCheck"
    Public Const DEF_COLORCHECK As Integer = 1
    Public Const KEY_FOLDERCOLOR As String = "FolderColor"
    Public Const DEF_FOLDERCOLOR As Integer = 1

    ''' <summary>
    ''' The three thumbnail info slots default to 10, 11 and 0, and the first two match tooltip
    ''' slots 1 and 2. The slot number is part of each stored name, so adding a slot means adding a
    ''' new KEY_/DEF_ pair here.
    ''' </summary>
    Public Const KEY_THUMBNAILINFO1 As String = "ThumbnailInfo1"
    Public Const DEF_THUMBNAILINFO1 As Integer = 10
    Public Const KEY_THUMBNAILINFO2 As String = "ThumbnailInfo2"
    Public Const DEF_THUMBNAILINFO2 As Integer = 11
    Public Const KEY_THUMBNAILINFO3 As String = "ThumbnailInfo3"
    Public Const DEF_THUMBNAILINFO3 As Integer = 0

    ''' <summary>
    ''' There are ten tooltip slots: slots 1 to 3 default to 10, 11 and 12, and slots 4 to 10
    ''' default to 0. TooltipInfoMark is a separate setting with a default of 1.
    ''' </summary>
    Public Const KEY_TOOLTIPINFO1 As String = "TooltipInfo1"
    Public Const DEF_TOOLTIPINFO1 As Integer = 10
    Public Const KEY_TOOLTIPINFO2 As String = "TooltipInfo2"
    Public Const DEF_TOOLTIPINFO2 As Integer = 11
    Public Const KEY_TOOLTIPINFO3 As String = "TooltipInfo3"
    Public Const DEF_TOOLTIPINFO3 As Integer = 12
    Public Const KEY_TOOLTIPINFO4 As String = "TooltipInfo4"
    Public Const DEF_TOOLTIPINFO4 As Integer = 0
    Public Const KEY_TOOLTIPINFO5 As String = "TooltipInfo5"
    Public Const DEF_TOOLTIPINFO5 As Integer = 0
    Public Const KEY_TOOLTIPINFO6 As String = "TooltipInfo6"
    Public Const DEF_TOOLTIPINFO6 As Integer = 0
    Public Const KEY_TOOLTIPINFO7 As String = "TooltipInfo7"
    Public Const DEF_TOOLTIPINFO7 As Integer = 0
    Public Const KEY_TOOLTIPINFO8 As String = "TooltipInfo8"
    Public Const DEF_TOOLTIPINFO8 As Integer = 0
    Public Const KEY_TOOLTIPINFO9 As String = "TooltipInfo9"
    Public Const DEF_TOOLTIPINFO9 As Integer = 0
    Public Const KEY_TOOLTIPINFO10 As String = "TooltipInfo10"
    Public Const DEF_TOOLTIPINFO10 As Integer = 0
    Public Const KEY_TOOLTIPINFOMARK As String = "TooltipInfoMark"
    Public Const DEF_TOOLTIPINFOMARK As Integer = 1

    ''' <summary>
    ''' These constants use the prefix THUMBNAILMARKO, while the stored names run from
    ''' "ThumbnailMark1" to "ThumbnailMark6". Every mark defaults to 1 except the fourth, which
    ''' defaults to 0.
    ''' </summary>
    Public Const KEY_THUMBNAILMARKO1 As String = "ThumbnailMark1"
    Public Const DEF_THUMBNAILMARKO1 As Integer = 1
    Public Const KEY_THUMBNAILMARKO2 As String = "ThumbnailMark2"
    Public Const DEF_THUMBNAILMARKO2 As Integer = 1
    Public Const KEY_THUMBNAILMARKO3 As String = "ThumbnailMark3"
    Public Const DEF_THUMBNAILMARKO3 As Integer = 1
    Public Const KEY_THUMBNAILMARKO4 As String = "ThumbnailMark4"
    Public Const DEF_THUMBNAILMARKO4 As Integer = 0
    Public Const KEY_THUMBNAILMARKO5 As String = "ThumbnailMark5"
    Public Const DEF_THUMBNAILMARKO5 As Integer = 1
    Public Const KEY_THUMBNAILMARKO6 As String = "ThumbnailMark6"
    Public Const DEF_THUMBNAILMARKO6 As Integer = 1

    Public Const KEY_THUMBNAILDRAWTYPE As String = "ThumbnailDrawType"
    Public Const DEF_THUMBNAILDRAWTYPE As Integer = 0

    Public Const KEY_PICTOOLBARSHOW As String = "PicToolBarShow"
    Public Const DEF_PICTOOLBARSHOW As Integer = 1


    ''' <summary>
    ''' DEF_DETAILSHOWSHOOTTIME is declared further down, after the version-information keys, not
    ''' next to this key; change the pair together.
    ''' </summary>
    Public Const KEY_DETAILSHOWSHOOTTIME As String = "DetailShowShootTime"

    Public Const KEY_SHOWVERSIONINF As String = "ShowVersionInfomation"
    Public Const DEF_SHOWVERSIONINF As Integer = 1
    ''' <summary>
    ''' The two date keys have no DEF_ value. Each is stored beside one of the two
    ''' version-information flags, the plain one and the _CM one, and both flags default to 1.
    ''' </summary>
    Public Const KEY_SHOWVERSIONINFDATE As String = "ShowVersionInfomationDate"

    Public Const KEY_SHOWVERSIONINF_CM As String = "ShowCMVersionInfomation"
    Public Const DEF_SHOWVERSIONINF_CM As Integer = 1
    Public Const KEY_SHOWVERSIONINFDATE_CM As String = "ShowCMVersionInfomationDate"

    Public Const DEF_DETAILSHOWSHOOTTIME As Integer = 0

    ' カレンダー表示
    Public Const KEY_CALENDARSHOW As String = "CalendarShow"
    Public Const DEF_CALENDARSHOW As Integer = 1

    Public Const KEY_SELECTFILETYPE As String = "SelectFileType"
    Public Const DEF_SELECTFILETYPE As Integer = 0
    Public Const KEY_SELECTFILEPATH As String = "SelectFilePath"
    Public Const KEY_SELECTFILEOVERLAP As String = "SelectFileOverlap"
    Public Const DEF_SELECTFILEOVERLAP As Integer = 0
    Public Const KEY_SELECTFILEOVERLAPDUSTBIN As String = "SelectFileOverlapDustbin"
    Public Const DEF_SELECTFILEOVERLAPDUSTBIN As Integer = 1
    Public Const KEY_SELECTFILEJHPICATTENTION As String = "SelectFileJhPicAttention"
    Public Const DEF_SELECTFILEJHPICATTENTION As Integer = 1

    ' 写真以外一覧設定関連
    Public Const KEYHEADER_DETAILCOLUMN As String = "ListView"

    ' 写真情報設定関連
    Public Const KEYHEADER_PICINFOVIEW As String = "PicInfoView"

    ' 管理用
    Public Const KEY_KANRI_VALUESTYLE As String = "KanriValueStyle"
    ''' <summary>
    ''' The defaults of 2 and -3 in this group mark these as multi-valued settings, not flags.
    ''' Because -3 also appears as DEF_ALBUMPIC_RULEDSTYLE, a negative number read back cannot serve
    ''' as a marker for a missing value.
    ''' </summary>
    Public Const DEF_KANRI_VALUESTYLE As Integer = 2
    Public Const KEY_KANRI_VALUEPLACE As String = "KanriValuePlace"
    Public Const DEF_KANRI_VALUEPLACE As Integer = -3
    Public Const KEY_KANRI_COLTITLE As String = "KanriColTitle"
    Public Const DEF_KANRI_COLTITLE As Integer = 0
    Public Const KEY_KANRI_NOPARENTHESES As String = "KanriNoParentheses"
    Public Const DEF_KANRI_NOPARENTHESES As Integer = 0
    ''' <summary>
    ''' GridToRtf and RtfToGrid both default to 2, and their stored names drop the SM_ part of the
    ''' constant names.
    ''' </summary>
    Public Const KEY_SM_GRID2RTF As String = "GridToRtf"
    Public Const DEF_SM_GRID2RTF As Integer = 2
    Public Const KEY_SM_RTF2GRID As String = "RtfToGrid"
    Public Const DEF_SM_RTF2GRID As Integer = 2

    ' [管理用表]の使用
    Public Const KEY_KANRI_TABLEUSE As String = "KanriTableUse"
    Public Const DEF_KANRI_TABLEUSE As Integer = 1
    Public Const KEY_KANRI_TABLEUSEXML As String = "KanriTableUseXML"
    Public Const DEF_KANRI_TABLEUSEXML As Integer = 1

    ' ドラッグしたファイル・フォーダーのドロップ
    Public Const KEY_DRAWFOLDER As String = "DrawFolder"
    Public Const KEY_DRAFILETYPE As String = "DraFileType"
    Public Const DEF_DRAFILETYPE As Integer = 0

    ' アルバム表示モード
    Public Const KEY_ALBUMMODE As String = "AlbumMode"
    Public Const DEF_ALBUMMODE As Integer = 1

    ' アルバムのページリスト情報
    Public Const KEY_PAGELISTINFO1 As String = "PageListInfo1"
    Public Const DEF_PAGELISTINFO1 As Integer = 10

    ' アルバムのユーザーレイアウト定義
    Public Const KEYHEADER_USERLAYOUT As String = "sht"
    ''' <summary>
    ''' The layout ID defaults to 3, the name to an empty String and the modify flag to 1.
    ''' KEYHEADER_USERLAYOUT holds the short stored text "sht" and has no default.
    ''' </summary>
    Public Const KEY_LAYOUTID As String = "LayoutID"
    Public Const KEY_LAYOUTNAME As String = "LayoutName"
    Public Const KEY_LAYOUTMODIFY As String = "LayoutModify"
    Public Const DEF_LAYOUTID As Integer = 3
    Public Const DEF_LAYOUTNAME As String = ""
    Public Const DEF_LAYOUTMODIFY As Integer = 1

    ' アルバム枠等
    Public Const KEY_ALBUM_DISPMODE As String = "AlbumDispMode"
    Public Const DEF_ALBUM_DISPMODE As Integer = 0
    Public Const KEY_ALBUM_BORDERSTYLE As String = "AlbumBorderStyle"
    Public Const DEF_ALBUM_BORDERSTYLE As Integer = 0
    Public Const KEY_ALBUM_BORDERWIDTH As String = "AlbumBorderWidth"
    ''' <summary>
    ''' The border width 300 and color 8421504 are the same numbers as DEF_ALBUMPIC_RULEDWIDTH and
    ''' DEF_ALBUMPIC_RULEDCOLOR, so border and ruled lines start out alike. Each pair is a separate
    ''' constant, so changing one leaves the other as it was.
    ''' </summary>
    Public Const DEF_ALBUM_BORDERWIDTH As Integer = 300
    Public Const KEY_ALBUM_BORDERCOLOR As String = "AlbumBorderColor"
    Public Const DEF_ALBUM_BORDERCOLOR As Integer = 8421504

    ' アルバムのコメント写真欄の枠線設定
    Public Const KEY_ALBUM_BORDERSTYLECMT As String = "AlbumBorderStyleCmt"
    ''' <summary>
    ''' The comment-frame and figure-frame border keys have no DEF_ values here, so whatever default
    ''' they fall back to is not set by this module.
    ''' </summary>
    Public Const KEY_ALBUM_BORDERWIDTHCMT As String = "AlbumBorderWidthCmt"
    Public Const KEY_ALBUM_BORDERCOLORCMT As String = "AlbumBorderColorCmt"
    ' アルバムの図面写真欄の枠線設定
    Public Const KEY_ALBUM_BORDERSTYLEFIG As String = "AlbumBorderStyleFig"
    Public Const KEY_ALBUM_BORDERWIDTHFIG As String = "AlbumBorderWidthFig"
    Public Const KEY_ALBUM_BORDERCOLORFIG As String = "AlbumBorderColorFig"

    ' アルバム写真罫線
    Public Const KEY_ALBUMPIC_ROWINTERVAL As String = "AlbumRowInterval"
    ''' <summary>
    ''' The row interval defaults to 9000, thirty times the 300 widths nearby; keep any new default
    ''' on the same scale as the values the album code already uses.
    ''' </summary>
    Public Const DEF_ALBUMPIC_ROWINTERVAL As Integer = 9000
    Public Const KEY_ALBUMPIC_RULEDSTYLE As String = "AlbumRuledStyle"
    Public Const DEF_ALBUMPIC_RULEDSTYLE As Integer = -3
    Public Const KEY_ALBUMPIC_RULEDWIDTH As String = "AlbumRuledWidth"
    Public Const DEF_ALBUMPIC_RULEDWIDTH As Integer = 300
    Public Const KEY_ALBUMPIC_RULEDCOLOR As String = "AlbumRuledColor"
    Public Const DEF_ALBUMPIC_RULEDCOLOR As Integer = 8421504

    ' バックアップ
    Public Const KEY_BACKUP_AUTO As String = "BackupAuto"
    ''' <summary>
    ''' Automatic backup defaults to 0 with an interval of 20, and the backup contents setting
    ''' defaults to 0. BackupFolder has no default here.
    ''' </summary>
    Public Const DEF_BACKUP_AUTO As Integer = 0
    Public Const KEY_BACKUP_INTERVAL As String = "BackupInterval"
    Public Const DEF_BACKUP_INTERVAL As Integer = 20
    Public Const KEY_BACKUP_FOLDER As String = "BackupFolder"
    Public Const KEY_BACKUP_CONTENTS As String = "BackupContents"
    Public Const DEF_BACKUP_CONTENTS As Integer = 0

    ' メール
    Public Const KEY_MAILTO_MESSAGE As String = "MailToMessage"
    Public Const DEF_MAILTO_MESSAGE As Integer = 1
    Public Const KEY_MAILTO_ATTACH As String = "MailToAttach"
    Public Const DEF_MAILTO_ATTACH As Integer = 500
    Public Const KEY_MAILTO_ADDRESS As String = "MailToAddress"
    Public Const DEF_MAILTO_ADDRESS As Integer = 1

    ' メンテナンス
    Public Const KEY_MAINTE_AUTOBACKUPDB As String = "MainteAutoBackupDB"
    Public Const DEF_MAINTE_AUTOBACKUPDB As Integer = 1
    ' 写真管理ごみ箱自動空
    Public Const KEY_MAINTE_PICDUSTBIN As String = "PicDustBin"
    Public Const DEF_MAINTE_PICDUSTBIN As Integer = 0

    ' クラウド関連
    Public Const KEY_CLOUD_DLSUCCESS As String = "CloudDLSuccess"       ' ダウンロード完了(テンポラリ→他)
    ''' <summary>
    ''' Download success is the only setting in the cloud group with a default. The user, drive and
    ''' proxy value names below have none and are stored under short names such as "PMUseN" and
    ''' "proxyPN".
    ''' </summary>
    Public Const DEF_CLOUD_DLSUCCESS As Integer = 0
    Public Const KEY_CLOUD_USERINFO_N As String = "PMUseN"      ' ユーザー登録(氏名)
    Public Const KEY_CLOUD_USERINFO_E As String = "PMUseE"      ' ユーザー登録(メールアドレス)
    Public Const KEY_CLOUD_DRIVEBASEURI As String = "DriveBaseUri"  ' Driveの接続先(未設定時はGoogle)
    ' Proxy
    Public Const KEY_CLOUD_PROXYSERVERNAME As String = "proxySN"    ' プロキシサーバ名
    Public Const KEY_CLOUD_PROXYPORTNUMBER As String = "proxyPN"    ' プロキシポート番号
    Public Const KEY_CLOUD_PROXYUSERNAME As String = "proxyUN"      ' プロキシユーザ名
    Public Const KEY_CLOUD_PROXYPASSWORD As String = "proxyPW"      ' プロキシパスワード

    ' 標準フォルダの自動作成
    Public Const KEY_CREATEBASICFOLDER As String = "CreateBasicFolder"
    Public Const DEF_CREATEBASICFOLDER As Integer = 1

    ' フォーム関連
    Public Const KEY_FORMLEFT As String = "Left"
    ''' <summary>
    ''' These form keys store the same names as KEY_WINDOW_LEFT through KEY_WINDOW_HEIGHT, so only
    ''' the section keeps one form's geometry apart from another's.
    ''' </summary>
    Public Const KEY_FORMTOP As String = "Top"
    Public Const KEY_FORMWIDTH As String = "Width"
    Public Const KEY_FORMHEIGHT As String = "Height"

    ' 列の幅
    Public Const KEYHEADER_COLWIDTH As String = "ColWidth"
    ''' <summary>
    ''' The picture-window geometry reuses the names "Left" to "Height" once more. It has one
    ''' default position of 40, 0 and two sizes, small at 600 by 400 and large at 950 by 710, and
    ''' the caller chooses the _S or _L pair.
    ''' </summary>
    Public Const KEY_WINDOW_PI_LEFT As String = "Left"
    Public Const KEY_WINDOW_PI_TOP As String = "Top"
    Public Const KEY_WINDOW_PI_WIDTH As String = "Width"
    Public Const KEY_WINDOW_PI_HEIGHT As String = "Height"
    Public Const DEF_WINDOW_PI_LEFT As Integer = 40
    Public Const DEF_WINDOW_PI_TOP As Integer = 0
    Public Const DEF_WINDOW_PI_WIDTH_S As Integer = 600
    Public Const DEF_WINDOW_PI_HEIGHT_S As Integer = 400
    Public Const DEF_WINDOW_PI_WIDTH_L As Integer = 950
    Public Const DEF_WINDOW_PI_HEIGHT_L As Integer = 710

    ' 行の高さ
    Public Const KEYHEADER_ROWHEIGHT As String = "RowHeight"
    ''' <summary>
    ''' The row-height default of 20 goes with the KEYHEADER_ROWHEIGHT name above.
    ''' </summary>
    Public Const DEF_ROWHEIGHT As Integer = 20

    Public Const KEY_CATEGORYEXPAND As String = "Expand"
    ''' <summary>
    ''' Both defaults are strings made only of the digit 2, eight characters long for the general
    ''' case and two for the EXIF case. Both pair with the single value name "Expand", so the caller
    ''' must pick the default that matches what it is reading.
    ''' </summary>
    Public Const DEF_CATEGORYEXPAND As String = "22222222"
    Public Const DEF_CATEGORYEXPAND_EXIF As String = "22"

    ' 測点編集画面設定
    Public Const KEY_SOKUTEN_CONTINUOUS As String = "Continuous"
    ''' <summary>
    ''' Among the Sokuten keys only Continuous has a default. AutoPitch, AddHeader, HeaderName and
    ''' HeaderPitch have none here.
    ''' </summary>
    Public Const DEF_SOKUTEN_CONTINUOUS As Integer = 1
    Public Const KEY_SOKUTEN_AUTOPITCH As String = "AutoPitch"
    Public Const KEY_SOKUTEN_ADDHEADER As String = "AddHeader"
    Public Const KEY_SOKUTEN_HEADERNAME As String = "HeaderName"
    Public Const KEY_SOKUTEN_HEADERPITCH As String = "HeaderPitch"
    Public Const KEY_ADDCONTINUOUS As String = "AddContinuous"
    ''' <summary>
    ''' DEF_ADDCONTINUOUS is the Boolean True, while DEF_SOKUTEN_CONTINUOUS is the Integer 1, so the
    ''' two continuous settings are read with different types.
    ''' </summary>
    Public Const DEF_ADDCONTINUOUS As Boolean = True
    '==============================================================================
    ' 各設定 ここまで
    '==============================================================================

    ' ポータル設定記録用
    Public Const SECTION_PORTAL As String = "Portal"
    Public Const SECTIONHEADER_BUKKENNO As String = "n"

    ' Portal用 不足時自動登録処理確認メッセージ無し
    Public Const KEY_PORTAL_NEEDSPACE As String = "NeedSpace"

    ' フォルダの追加
    ' 元
    Public Const KEY_ADDFOLDER_SRCTYPE As String = "AddFolderSrcType"
    ''' <summary>
    ''' The source type and registered folder ID default to 0 and the photo DB to an empty String.
    ''' The form-height key has no default.
    ''' </summary>
    Public Const DEF_ADDFOLDER_SRCTYPE As Integer = 0
    Public Const KEY_ADDFOLDER_REGFOLDERID As String = "AddFolderRegFolderID"
    Public Const DEF_ADDFOLDER_REGFOLDERID As Integer = 0
    Public Const KEY_ADDFOLDER_PHOTODB As String = "AddFolderPhotoDB"
    Public Const DEF_ADDFOLDER_PHOTODB As String = ""
    Public Const KEY_ADDFOLDER_FRMHIGHT As String = "AddFolderFrmHeight"

    ' マスター管理関連 カテゴリ
    Public Const KEY_MASTER_PICFILETITLE_CATEGORY As String = "PicFileTitleCategory"
    Public Const DEF_MASTER_PICFILETITLE_CATEGORY As Integer = 1
    Public Const KEY_MASTER_PLACE_CATEGORY As String = "PlaceCategory"
    Public Const DEF_MASTER_PLACE_CATEGORY As Integer = 1

    ' 取込オプション
    Public Const KEY_DROP_IMPORTSUBFOLDERS As String = "DropImportSubFolders"
    ''' <summary>
    ''' DropImportSubFolders defaults to 2, so it is not a 0/1 flag, while DropAddTopFolder defaults
    ''' to 0.
    ''' </summary>
    Public Const DEF_DROP_IMPORTSUBFOLDERS As Integer = 2
    Public Const KEY_DROP_ADDTOPFOLDER As String = "DropAddTopFolder"
    Public Const DEF_DROP_ADDTOPFOLDER As Integer = 0

    ' 実測一覧 表：写真列の数
    Public Const KEY_PICCOLSCOUNT As String = "PicColsCount"
    Public Const DEF_PICCOLSCOUNT As Integer = 1

    ' 【XMLチェック設定】
    Public Const KEY_SRDNAME As String = "ConstructionName"
    ''' <summary>
    ''' KEY_SRDNAME is stored as "ConstructionName", which shares no part with the constant's name;
    ''' its default is an empty String.
    ''' </summary>
    Public Const DEF_SRDNAME As String = ""

    ' アルバム作成に使用する定数

    ' 余白(ページマージン：PageMargin)
    Public Const PAGEMARGINMIN As Single = 0    ' 最小:0
    ''' <summary>
    ''' Margins are bounded from 0 to 100, and the four default margins of 12.7 lie inside that
    ''' range. Offsets and binding widths below use the wider range of -100 to 100, which allows the
    ''' negative values that margins do not.
    ''' </summary>
    Public Const PAGEMARGINMAX As Single = 100  ' 最大:100

    ' 余白のオフセット
    ' 縦方向
    Public Const KEY_OFFSETVERT As String = "OffsetVert"
    ' 横方向
    Public Const KEY_OFFSETHORZ As String = "OffsetHorz"
    ''' <summary>
    ''' Both offset defaults are 0, the midpoint of the range from PAGEOFFSETMIN to PAGEOFFSETMAX.
    ''' </summary>
    Public Const DEF_OFFSETVERT As Single = 0
    Public Const DEF_OFFSETHORZ As Single = 0
    ' 余白(オフセット)の上限下限定数
    Public Const PAGEOFFSETMIN As Single = -100    ' 最小:-100
    Public Const PAGEOFFSETMAX As Single = 100  ' 最大:100


    ' とじしろの上限下限定数
    Public Const PAGETOJIMIN As Single = -100    ' 最小:-100
    ''' <summary>
    ''' The binding bounds equal the offset bounds, and DEF_STYLEBINDWIDTH of 0 lies inside both
    ''' ranges.
    ''' </summary>
    Public Const PAGETOJIMAX As Single = 100  ' 最大:100

    ' アルバムレイアウト余白
    Public Const KEY_MARGINL As String = "MarginLeft"
    Public Const KEY_MARGINT As String = "MarginTop"
    Public Const KEY_MARGINR As String = "MarginRight"
    Public Const KEY_MARGINB As String = "MarginBottom"
    Public Const DEF_MARGINL As Single = 12.7
    Public Const DEF_MARGINT As Single = 12.7
    Public Const DEF_MARGINR As Single = 12.7
    Public Const DEF_MARGINB As Single = 12.7

    ' 写真の位置
    Public Const KEY_STYLEPHOTOALIGN As String = "StylePhotoAlign"
    ''' <summary>
    ''' Album photo alignment defaults to 0, while the thumbnail alignment DEF_THUMB_STYLEPHOTOALIGN
    ''' defaults to 4, so one default cannot stand in for the other.
    ''' </summary>
    Public Const DEF_STYLEPHOTOALIGN As Integer = 0
    ' コメントの位置
    Public Const KEY_STYLECOMMENTPOS As String = "StyleCommentPos"
    Public Const DEF_STYLECOMMENTPOS As Integer = 0
    ' 見開き有無
    Public Const KEY_STYLESPREAD As String = "StyleSpread"
    Public Const DEF_STYLESPREAD As Integer = 0
    ' とじしろ位置
    Public Const KEY_STYLEBINDPOS As String = "StyleBindPos"
    Public Const DEF_STYLEBINDPOS As Integer = 0
    ' とじしろ幅
    Public Const KEY_STYLEBINDWIDTH As String = "StyleBindWidth"
    Public Const DEF_STYLEBINDWIDTH As Single = 0
    ' 割付1と2を相互に入れ替え
    Public Const KEY_STYLEMIRROR As String = "StyleMirror"
    ''' <summary>
    ''' StyleMirror defaults to 0, while StyleMirrorAlign defaults to 1.
    ''' </summary>
    Public Const DEF_STYLEMIRROR As Integer = 0
    ' 片側の割り付け有り
    Public Const KEY_STYLEMIRRORALIGN As String = "StyleMirrorAlign"
    Public Const DEF_STYLEMIRRORALIGN As Integer = 1


    ' 印刷するデータ
    Public Const KEYHEADER_DOPRT As String = "DoPrt"

    ' フリータイトル
    Public Const KEY_PRTTITLE As String = "PrtTitle"
    Public Const DEF_PRTTITLE As Integer = 0

    ' タイトル段落
    Public Const KEY_TITLEPARAGRAPH As String = "TitleParagraph"
    Public Const DEF_TITLEPARAGRAPH As Integer = 1
    ' フォーマット
    Public Const KEY_TITLEVIEWFORMAT As String = "TitleViewFormat"
    Public Const DEF_TITLEVIEWFORMAT As String = ":"

    ' タイトルの作成
    Public Const KEY_TITLERENAME As String = "TitleRename"
    Public Const DEF_TITLERENAME As Integer = 0

    ''' <summary>
    ''' TitleRenameItem has no default here, unlike TitleRename just above it.
    ''' </summary>
    Public Const KEY_TITLERENAMEITEM As String = "TitleRenameItem"

    ' 撮影日付書式
    Public Const KEY_SHOOTDATEFORMAT As String = "ShootDateFormat"
    ''' <summary>
    ''' If passed to .NET date formatting, yyyy-MM-dd gives a four-digit year, a two-digit month and
    ''' a two-digit day joined by hyphens. The weekday and time parts below are separate values,
    ''' each with its own Integer key that defaults to 0.
    ''' </summary>
    Public Const DEF_SHOOTDATEFORMAT As String = "yyyy-MM-dd"
    ' 曜日書式
    Public Const KEY_SHOOTDATEFORMATWEEK As String = "ShootDateFormatWeek"
    Public Const DEF_SHOOTDATEFORMATWEEK As Integer = 0
    Public Const KEY_SHOOTDATEFORMATWEEKV As String = "ShootDateFormatWeekV"
    Public Const DEF_SHOOTDATEFORMATWEEKV As String = "(aaa)"
    ' 時間書式
    Public Const KEY_SHOOTDATEFORMATTIME As String = "ShootDateFormatTime"
    Public Const DEF_SHOOTDATEFORMATTIME As Integer = 0
    Public Const KEY_SHOOTDATEFORMATTIMEV As String = "ShootDateFormatTimeV"
    ''' <summary>
    ''' The leading space is part of this default. Under .NET formatting, h gives the hour on a
    ''' 12-hour clock without padding and mm gives two-digit minutes.
    ''' </summary>
    Public Const DEF_SHOOTDATEFORMATTIMEV As String = " h:mm"

    ' 印刷する写真を前詰めして印刷
    Public Const KEY_CLOSEBLANK As String = "CloseBlank"
    Public Const DEF_CLOSEBLANK As Integer = 1

    ' 黒板未登録写真を印刷
    Public Const KEY_PRINTBLANKPIC As String = "PrintBlankPic"
    Public Const DEF_PRINTBLANKPIC As Integer = 1

    ' アルバム表示・印刷項目設定
    Public Const KEY_ALBUM_DISPNOPIC As String = "AlbumDispNoPic"
    Public Const DEF_ALBUM_DISPNOPIC As Integer = 0


    ' フォントの設定
    Public Const KEY_FONTSETNAME As String = "FontSetName"
    ''' <summary>
    ''' The two font-set headers, "PrtFontA" and "PrtFontB", sit beside KEY_FONTSETNAME. None of the
    ''' three has a default here.
    ''' </summary>
    Public Const KEYHEADER_PRTFONT0 As String = "PrtFontA"
    Public Const KEYHEADER_PRTFONT1 As String = "PrtFontB"

    ' 枠内自動縮小
    Public Const KEY_AUTOREDUCTION As String = "AutoReduction"
    Public Const DEF_AUTOREDUCTION As Integer = 0
    ' ヘッダー
    Public Const KEY_HEADERPRINT As String = "HeaderPrint"
    ''' <summary>
    ''' The header and footer settings mirror each other key for key and share the same defaults,
    ''' including size 10 and position 10. The two sides stay matched only if a changed default is
    ''' made in both.
    ''' </summary>
    Public Const DEF_HEADERPRINT As Integer = 0

    Public Const KEY_HEADERFREETEXT As String = "HeaderFreeText"
    Public Const DEF_HEADERFREETEXT As String = ""

    Public Const KEY_HEADERALIGN As String = "HeaderAlign"
    Public Const DEF_HEADERALIGN As Integer = 1

    Public Const KEY_HEADERFONTNAME As String = "HeaderFontName"
    Public Const DEF_HEADERFONTNAME As String = "ＭＳ ゴシック"

    Public Const KEY_HEADERFONTSIZE As String = "HeaderFontSize"
    Public Const DEF_HEADERFONTSIZE As Single = 10

    Public Const KEY_HEADERFONTBOLD As String = "HeaderFontBold"
    Public Const DEF_HEADERFONTBOLD As Integer = 0

    Public Const KEY_HEADERFONTITALIC As String = "HeaderFontItalic"
    Public Const DEF_HEADERFONTITALIC As Integer = 0

    Public Const KEY_HEADERFONTUNDERLINE As String = "HeaderFontUnderline"
    Public Const DEF_HEADERFONTUNDERLINE As Integer = 0

    Public Const KEY_HEADERFONTSTRIKETHRU As String = "HeaderFontStrikethru"
    Public Const DEF_HEADERFONTSTRIKETHRU As Integer = 0

    Public Const KEY_HEADERCOLOR As String = "HeaderColor"
    Public Const DEF_HEADERCOLOR As Integer = 0

    Public Const KEY_HEADERPOS As String = "HeaderPos"
    Public Const DEF_HEADERPOS As Single = 10

    ' フッター
    Public Const KEY_FOOTERPRINT As String = "FooterPrint"
    Public Const DEF_FOOTERPRINT As Integer = 0

    Public Const KEY_FOOTERFREETEXT As String = "FooterFreeText"
    Public Const DEF_FOOTERFREETEXT As String = ""

    Public Const KEY_FOOTERALIGN As String = "FooterAlign"
    Public Const DEF_FOOTERALIGN As Integer = 1

    Public Const KEY_FOOTERFONTNAME As String = "FooterFontName"
    Public Const DEF_FOOTERFONTNAME As String = "ＭＳ ゴシック"

    Public Const KEY_FOOTERFONTSIZE As String = "FooterFontSize"
    Public Const DEF_FOOTERFONTSIZE As Single = 10

    Public Const KEY_FOOTERFONTBOLD As String = "FooterFontBold"
    Public Const DEF_FOOTERFONTBOLD As Integer = 0

    Public Const KEY_FOOTERFONTITALIC As String = "FooterFontItalic"
    Public Const DEF_FOOTERFONTITALIC As Integer = 0

    Public Const KEY_FOOTERFONTUNDERLINE As String = "FooterFontUnderline"
    Public Const DEF_FOOTERFONTUNDERLINE As Integer = 0

    Public Const KEY_FOOTERFONTSTRIKETHRU As String = "FooterFontStrikethru"
    Public Const DEF_FOOTERFONTSTRIKETHRU As Integer = 0

    Public Const KEY_FOOTERCOLOR As String = "FooterColor"
    Public Const DEF_FOOTERCOLOR As Integer = 0

    Public Const KEY_FOOTERPOS As String = "FooterPos"
    Public Const DEF_FOOTERPOS As Single = 10

    ' ページ番号
    Public Const KEY_PAGEBEGIN As String = "PageBegin"
    ''' <summary>
    ''' Page begin and page total each have a flag that defaults to 0 and a count that defaults to
    ''' 1.
    ''' </summary>
    Public Const DEF_PAGEBEGIN As Integer = 0
    Public Const KEY_PAGEBEGINCOUNT As String = "PageBeginCount"
    Public Const DEF_PAGEBEGINCOUNT As Integer = 1

    ' 総ページ数
    Public Const KEY_PAGETOTAL As String = "PageTotal"
    Public Const DEF_PAGETOTAL As Integer = 0
    Public Const KEY_PAGETOTALCOUNT As String = "PageTotalCount"
    Public Const DEF_PAGETOTALCOUNT As Integer = 1


    ' サムネール印刷設定
    Public Const KEY_THUMBSETNAME As String = "ThumbSetName"
    ''' <summary>
    ''' DEF_THUMBSETNAME is declared Long, while the other thumbnail defaults are Integer, Single or
    ''' Boolean.
    ''' </summary>
    Public Const DEF_THUMBSETNAME As Long = 0
    ' サムネール用紙
    Public Const KEY_THUMB_PAPER As String = "ThumbPaper"
    Public Const DEF_THUMB_PAPER As Integer = 1
    Public Const KEY_THUMB_USERPAPERL As String = "ThumbUserPaperL"
    ''' <summary>
    ''' The user paper defaults are 297 for the L key and 210 for the S key, so L holds the larger
    ''' side.
    ''' </summary>
    Public Const DEF_THUMB_USERPAPERL As Integer = 297
    Public Const KEY_THUMB_USERPAPERS As String = "ThumbUserPaperS"
    Public Const DEF_THUMB_USERPAPERS As Integer = 210
    ' 印刷の向き
    Public Const KEY_THUMB_ORIENT As String = "ThumbOrient"
    Public Const DEF_THUMB_ORIENT As Integer = 0

    ' 行数
    Public Const KEY_THUMB_ROWS As String = "ThumbRows"
    ''' <summary>
    ''' The defaults of 3 rows and 5 columns give 15 frames in all.
    ''' </summary>
    Public Const DEF_THUMB_ROWS As Integer = 3
    ' 列数
    Public Const KEY_THUMB_COLS As String = "ThumbCols"
    Public Const DEF_THUMB_COLS As Integer = 5

    ' 写真枠の高さ
    Public Const KEY_THUMB_HEIGHT As String = "ThumbHeight"
    ''' <summary>
    ''' For reference, 3 frames of height 91 plus two gaps of 2 total 277, and 5 frames of width 37
    ''' plus four gaps of 2 total 193. Both totals are below the 297 and 210 paper defaults, so
    ''' check these sums when changing any of the sizes.
    ''' </summary>
    Public Const DEF_THUMB_HEIGHT As Single = 91
    ' 写真枠の幅
    Public Const KEY_THUMB_WIDTH As String = "ThumbWidth"
    Public Const DEF_THUMB_WIDTH As Single = 37
    ' 写真の高さ
    Public Const KEY_THUMB_PHOTOHEIGHT As String = "ThumbPhotoHeight"
    ''' <summary>
    ''' The default photo is 32.9 wide by 24.9 high, which leaves 4.1 of the 37 frame width. Its
    ''' height of 24.9 plus the 51.6 comment height gives 76.5, under the 91 frame height.
    ''' </summary>
    Public Const DEF_THUMB_PHOTOHEIGHT As Single = 24.9
    ' 写真の幅
    Public Const KEY_THUMB_PHOTOWIDTH As String = "ThumbPhotoWidth"
    Public Const DEF_THUMB_PHOTOWIDTH As Single = 32.9

    ' コメント枠の高さ
    Public Const KEY_THUMB_COMMENTHEIGHT As String = "ThumbComHeight"
    Public Const DEF_THUMB_COMMENTHEIGHT As Single = 51.6
    ' 枠間余白
    Public Const KEY_THUMB_BLANKL As String = "ThumbBlankL"
    Public Const DEF_THUMB_BLANKL As Single = 2
    Public Const KEY_THUMB_BLANKV As String = "ThumbBlankV"
    Public Const DEF_THUMB_BLANKV As Single = 2

    ' タイトル・写真・縮小図の配置
    Public Const KEY_THUMB_VIEW As String = "ThumbView"
    Public Const DEF_THUMB_VIEW As Integer = 0
    ' 写真の配置
    Public Const KEY_THUMB_STYLEPHOTOALIGN As String = "ThumbStylePhotoAlign"
    Public Const DEF_THUMB_STYLEPHOTOALIGN As Integer = 4
    ' パターン
    Public Const KEY_THUMB_PATTERN As String = "ThumbPattern"
    Public Const DEF_THUMB_PATTERN As Integer = 0
    ' 項目
    Public Const KEY_THUMB_ITEM As String = "ThumbItem"
    ''' <summary>
    ''' ThumbItem defaults to 11. The per-item selections are stored under the
    ''' KEYHEADER_THUMB_SELITEM header, which has no default here.
    ''' </summary>
    Public Const DEF_THUMB_ITEM As Integer = 11
    ' 項目選択
    Public Const KEYHEADER_THUMB_SELITEM As String = "ThumbSelItem"
    ' 枠の色
    Public Const KEY_THUMB_WAKUCOLOR As String = "ThumbWakuColor"
    Public Const DEF_THUMB_WAKUCOLOR As Integer = 0
    ' サムネール印刷され登録されていない枠は前に詰めて印刷
    Public Const KEY_THUMB_CLOSEBLANK As String = "CloseBlankThum"
    ''' <summary>
    ''' Unlike most toggles in this module, these thumbnail defaults are Boolean: close-blank and
    ''' page line are True, and photo line is False.
    ''' </summary>
    Public Const DEF_THUMB_CLOSEBLANK As Boolean = True
    ' ページ罫線
    Public Const KEY_THUMB_PAGELINE As String = "ThumbPageLine"
    Public Const DEF_THUMB_PAGELINE As Boolean = True
    ' 枠線の太さ
    Public Const KEY_THUMB_PAGELINEWIDTH As String = "ThumbPageLineWidth"
    ''' <summary>
    ''' Line widths are Single, with 0.3 for the page line and 0.2 for the photo line. Both line
    ''' colors default to 0.
    ''' </summary>
    Public Const DEF_THUMB_PAGELINEWIDTH As Single = 0.3
    ' 枠線色
    Public Const KEY_THUMB_PAGELINECOLOR As String = "ThumbPageLineColor"
    Public Const DEF_THUMB_PAGELINECOLOR As Integer = 0
    ' 写真ライン
    Public Const KEY_THUMB_PHOTOLINE As String = "ThumbPhotoLine"
    Public Const DEF_THUMB_PHOTOLINE As Boolean = False
    ' 枠線の太さ
    Public Const KEY_THUMB_PHOTOLINEWIDTH As String = "ThumbPhotoLineWidth"
    Public Const DEF_THUMB_PHOTOLINEWIDTH As Single = 0.2
    ' 枠線色
    Public Const KEY_THUMB_PHOTOLINECOLOR As String = "ThumbPhotoLineColor"
    Public Const DEF_THUMB_PHOTOLINECOLOR As Integer = 0


    ' 計測結果用カルテの規定値設定用
    ' パラメータ整理No KEY_DEF_RULEPHOTO  KEY_DEF_RULEPHOTOGROUP  KEY_DEF_RULELATEST
    ' 1   任意　　　　　　任意　　　　　　  可
    ' 2   選択　　　　　　任意　　　　　    可
    ' 3   選択　　　　　　選択　　　　　    可
    ' 4   選択　　　　　　選択　　　　　　  否
    ' ※写真種別とグループはＸＭＬから来る　暫定的にレジストリからとする
    ' 写真種別 項目名
    Public Const KEY_DEF_RULEPHOTO As String = "DefRulePhoto"
    ''' <summary>
    ''' DEF_DEF_RULEPHOTO is declared Int16, while the other rule defaults are Integer. The
    ''' photo-group default of -1 is another negative default that callers must keep apart from any
    ''' missing-value check.
    ''' </summary>
    Public Const DEF_DEF_RULEPHOTO As Int16 = 0
    '  写真グループ 材料ＣＤ
    Public Const KEY_DEF_RULEPHOTOGROUP As String = "DefRulePhotoGroup"
    Public Const DEF_DEF_RULEPHOTOGROUP As Integer = -1
    '  参照ルール GUILATEST
    Public Const KEY_DEF_RULELATEST As String = "DefRuleLatest"
    Public Const DEF_DEF_RULELATEST As Integer = 1
    ' 取込、削除モード GUIJS_MODE
    Public Const KEY_DEF_RULEPHOTOJSTYPE As String = "RulePhotoJSType"
    Public Const DEF_DEF_RULEPHOTOJSTYPE As Integer = 0

    ' 【XMLチェック設定】
    Public Const KEY_XMLCHK_DATACHECK As String = "DataCheck"
    ''' <summary>
    ''' This key is stored as "DataCheck", the same text as SECTION_DATACHECK_MAIN. One is a value
    ''' name and the other a section name, so they do not collide.
    ''' </summary>
    Public Const DEF_XMLCHK_DATACHECK As Integer = 1
    Public Const KEY_XMLCHK_KOJI_NUMBERTYPE As String = "KojiNumberType"
    Public Const DEF_XMLCHK_KOJI_NUMBERTYPE As Integer = 3

    ' 【連携DK】
    Public Const SECTION_LINKDK As String = "LinkDK"
    ''' <summary>
    ''' SECTION_LINKDK is declared here, apart from the other section names at the top, together
    ''' with its data-path key, which has no default.
    ''' </summary>
    Public Const KEY_DKLINK_DATAPATH As String = "DKLinkDataPath"
    ' Ver.1(小黒板10サムネール)リリース日メッセージ（次の日まで表示しない）
    Public Const KEY_DKLINK_NEWRELEASENOMESSAGE As String = "DKLinkNewReleaseNoMessage"
    ''' <summary>
    ''' Both no-message flags default to 0. Only the new-release flag has a companion date key; the
    ''' data-list flag has none.
    ''' </summary>
    Public Const DEF_DKLINK_NEWRELEASENOMESSAGE As Integer = 0
    Public Const KEY_DKLINK_NEWRELEASENOMESSAGEDATE As String = "DKLinkNewReleaseNoMessageDate"
    ' 小黒板ListInfo.xmlインストールメッセージ（次の日まで表示しない）
    Public Const KEY_DKLINK_DATALISTINFONOMESSAGE As String = "DKLinkDataListNoMessage"
    Public Const DEF_DKLINK_DATALISTINFONOMESSAGE As Integer = 0

    ' 黒板の自動設定ON/OFF
    Public Const KEY_DK_AUTOTITLE As String = "DKAutoTitle"
    ''' <summary>
    ''' All four automatic board settings default to the Boolean True under separate keys, so each
    ''' one can be switched off on its own.
    ''' </summary>
    Public Const DEF_DK_AUTOTITLE As Boolean = True
    Public Const KEY_DK_AUTOSOKUTEN As String = "DKAutoSokuten"
    Public Const DEF_DK_AUTOSOKUTEN As Boolean = True
    Public Const KEY_DK_AUTOKANRI As String = "DKAutoKanri"
    Public Const DEF_DK_AUTOKANRI As Boolean = True
    Public Const KEY_DK_AUTORYAKUZU As String = "DKAutoRyakuzu"
    Public Const DEF_DK_AUTORYAKUZU As Boolean = True

End Module
