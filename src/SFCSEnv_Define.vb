''' <summary>
''' Shared constants for the fax environment settings. They give the section and key names for the
''' stored run version, fax run state, lines, auto-delete and disk-space warnings, together with
''' numeric mode codes, service states and result codes. Most key groups follow the section name
''' they are read under. The strings are the stored names themselves, so changing one stops reading
''' values saved under the old spelling.
''' </summary>
Module SFCSEnv_Define
    '
    '  ファックス設定で使用する定数
    '
    ' 回線数
    Public Const SFCSENV_MAX_LINE As Short = 4

    ' Environeの実行バージョン保存用レジストリセクション
    Public Const SFCSENV_SEC_RUNVERSION As String = "Version"
    Public Const SFCSENV_KEY_RUNPRODUCT As String = "Product"       ' プロダクト
    Public Const SFCSENV_KEY_RUNMAJOR As String = "Major"           ' メジャー
    Public Const SFCSENV_KEY_RUNMINOR As String = "Minor"           ' マイナー
    Public Const SFCSENV_KEY_RUNREVISION As String = "Revision"     ' リビジョン
    ''' <summary>
    ''' This is a value written under SFCSENV_KEY_RUNPRODUCT, not a key name.
    ''' </summary>
    Public Const SFCSENV_VAL_RUNPRODUCT As String = "SfCs"          ' -V等で表示するプロダクト名称

    ' ファックスの実行バージョン保存用レジストリセクション
    Public Const SFCSENV_SEC_RUNSFCS As String = "StarFax"
    Public Const SFCSENV_KEY_RUNRUN As String = "Run"               ' 実行ファイル上書きの有無 -factoryの有無
    ''' <summary>
    ''' The key is stored under "Acount" exactly as spelled here.
    ''' </summary>
    Public Const SFCSENV_KEY_RUNACTIVE As String = "Acount"         ' ACTIVE恩の回線数         -lineの値

    ' ****** 回線情報 *****************************************************************************
    Public Const SFCSENV_SEC_LINE0 As String = "Line0"      ' 回線情報セクション STF3では未使用
    ''' <summary>
    ''' With Line0, these give four line section names, matching SFCSENV_MAX_LINE (4).
    ''' </summary>
    Public Const SFCSENV_SEC_LINE1 As String = "Line1"      ' 回線1
    Public Const SFCSENV_SEC_LINE2 As String = "Line2"      ' 回線2
    Public Const SFCSENV_SEC_LINE3 As String = "Line3"      ' 回線3

    ''' <summary>
    ''' This is the same "Run" string as SFCSENV_KEY_RUNRUN; the two are told apart only by the
    ''' section they are read from.
    ''' </summary>
    Public Const SFCSENV_KEY_LINERUN As String = "Run"          ' 動作中の回線数   -lineの値
    Public Const SFCSENV_KEY_LINESEND As String = "Send"        ' 送信回線の設定
    Public Const SFCSENV_KEY_LINERECV As String = "Receive"     ' 受信回線の設定
    Public Const SFCSENV_KEY_LINEMDM As String = "Modem"        ' 接続したModem  -lineの値

    ' ****** 自動削除情報 *************************************************************************
    Public Const SFCSENV_SEC_AUTODEL As String = "AutoDel"
    Public Const SFCSENV_KEY_AUTOTX As String = "AutoTx"        ' 送信済み自動削除
    ''' <summary>
    ''' Each auto-delete switch pairs with a time key: AutoTx with AutoTxTime, and AutoRx with
    ''' AutoRxTime.
    ''' </summary>
    Public Const SFCSENV_KEY_AUTOTXTIME As String = "AutoTxTime" ' 送信済み自動削除時間
    Public Const SFCSENV_KEY_AUTORX As String = "AutoRx"        ' 受信済み自動削除
    Public Const SFCSENV_KEY_AUTORXTIME As String = "AutoRxTime" ' 受信済み自動削除時間

    ' ****** ディスク残量警告情報 *****************************************************************
    Public Const SFCSENV_SEC_WARNING As String = "Warning"
    ''' <summary>
    ''' There is one free-space key for each of the three folders: install, control and data.
    ''' </summary>
    Public Const SFCSENV_KEY_DISKFREEINST As String = "DiskFreeInstall"     ' アプリケーション
    Public Const SFCSENV_KEY_DISKFREECTRL As String = "DiskFreeCtrl"        ' 管理フォルダ
    Public Const SFCSENV_KEY_DISKFREEDATA As String = "DiskFreeData"        ' データフォルダ

    ' ****** インデックス *************************************************************************
    Public Const SFCSENV_KEY_SENDIDXNUM As String = "SendIndexNum"
    Public Const SFCSENV_KEY_RECVIDXNUM As String = "RecvIndexNum"
    Public Const SFCSENV_KEY_QUEIDXNUM As String = "QueIndexNum"
    Public Const SFCSENV_KEY_DUSENDIDXNUM As String = "DustSendIndexNum"
    Public Const SFCSENV_KEY_DURECVIDXNUM As String = "DustRecvIndexNum"

    ' ****** パラメータ情報 ***********************************************************************
    Public Const SFCSENV_SMODE_SENDMIS As Short = 0             ' 送信要求カレントセクション
    ''' <summary>
    ''' Mode codes run from 0 to 12 without gaps, so a single range check covers every valid mode.
    ''' SFCSENV_ERR_PARAM_MODE (100) lies outside that range.
    ''' </summary>
    Public Const SFCSENV_SMODE_RECVINFO As Short = 1            ' 受信情報管理セクション
    Public Const SFCSENV_SMODE_SENDINFO As Short = 2            ' 送信情報管理セクション
    Public Const SFCSENV_SMODE_QUEINFO As Short = 3             ' 印刷情報管理セクション
    Public Const SFCSENV_SMODE_RECVDELMIS As Short = 4          ' 受信応対削除カレントセクション
    Public Const SFCSENV_SMODE_SENDDELMIS As Short = 5          ' 送信済み削除カレントセクション
    Public Const SFCSENV_SMODE_QUEDELMIS As Short = 6           ' 印刷済み削除カレントセクション
    Public Const SFCSENV_SMODE_PRTMIS As Short = 7              ' 印刷ノシセクション
    Public Const SFCSENV_SMODE_EMSMIS As Short = 8              ' 自動送信セクション
    Public Const SFCSENV_SMODE_RECVADDNOTI As Short = 9         ' 受信情報連絡メール作成フォルダセクション
    Public Const SFCSENV_SMODE_SENDADDNOTI As Short = 10        ' 送信情報連絡メール作成フォルダセクション
    Public Const SFCSENV_SMODE_RECVDELNOTI As Short = 11        ' 受信削除連絡メール作成フォルダセクション
    Public Const SFCSENV_SMODE_SENDDELNOTI As Short = 12        ' 送信済み削除連絡メール作成フォルダセクション

    '' ****** サービス状態 ***********************************************************************
    Public Const SFCSENV_SERVICE_STOP As Short = 0
    ''' <summary>
    ''' Service states are 0 stop, 1 service and 2 tray.
    ''' </summary>
    Public Const SFCSENV_SERVICE_SERVICE As Short = 1
    Public Const SFCSENV_SERVICE_TRAY As Short = 2

    ' ****** インデックス *************************************************************************
    Public Const SFCSENV_SUCCESS As Short = 0                   ' 正常
    ''' <summary>
    ''' Folder errors come in pairs. The odd code means the folder's location is missing from the
    ''' registry, and the next even code means the folder itself is missing: 1/2 install, 3/4
    ''' control, 5/6 data, and 7 for any other named folder.
    ''' </summary>
    Public Const SFCSENV_ERR_NoRegInstall As Short = 1          ' エラー インストールフォルダ取得先がレジストリ上にない
    Public Const SFCSENV_ERR_NoInstall As Short = 2             ' エラー インストールフォルダがない
    Public Const SFCSENV_ERR_NoRegCtrl As Short = 3             ' エラー 管理フォルダ取得先がレジストリ上にない
    Public Const SFCSENV_ERR_NoCtrl As Short = 4                ' エラー 管理フォルダがない
    Public Const SFCSENV_ERR_NoRegData As Short = 5             ' エラー DATAフォルダ取得先がレジストリ上にない
    Public Const SFCSENV_ERR_NoData As Short = 6                ' エラー DATAフォルダがない
    Public Const SFCSENV_ERR_NoFolder As Short = 7              ' エラー 指定されたフォルダがない

    ' ****** パラメータエラー *********************************************************************
    Public Const SFCSENV_ERR_PARAM_MODE As Short = 100          ' モード指定暈

    ' ****** 処理エラー ***************************************************************************
    Public Const SFCSENV_NG As Short = 1
End Module
