''' <summary>
''' Result codes and send options for fax submission. Result codes group by range: 0 success, 1 to 5
''' folder and temporary-file failures, 10 memory, 100 to 105 bad parameters, and -1 an unhandled
''' failure. Speed, coding, ECM, line and priority each use 0 for automatic or unspecified, with
''' real choices numbered from 1. The document option uses 0 to keep the original instead.
''' </summary>
Module SFCSSendFax_Define

    '----------------------------------------------------------------------------------------------
    ' FtoF実行結果
    '----------------------------------------------------------------------------------------------
    '' 成功
    Public Const SFCSSENDFAX_SUCCESS As Short = 0
    ' エラー(管理フォルダがない)
    Public Const SFCSSENDFAX_ERR_NoMisFolder As Short = 1
    ' エラー(管理フォルダの取得ができない)
    Public Const SFCSSENDFAX_ERR_GetMisFolder As Short = 2
    ' エラー(一時フォルダの取得ができない)
    Public Const SFCSSENDFAX_ERR_GetTempFolder As Short = 3
    ' エラー(一時ファイルの取得ができない)
    Public Const SFCSSENDFAX_ERR_GetTempFile As Short = 4
    ' エラー(管理ファイル名の作成ができない)
    Public Const SFCSSENDFAX_ERR_MakeMisName As Short = 5
    ' エラー(パラメタエラー)
    Public Const SFCSSENDFAX_ERR_PARAM_INFO As Short = 100          ' 送信情報がおかしい
    ''' <summary>
    ''' Parameter errors run from 100 to 105 and tell which part of the request was rejected:
    ''' overall info, count, destination, fax number, document type or document name.
    ''' </summary>
    Public Const SFCSSENDFAX_ERR_PARAM_SENDNUM As Short = 101       ' 送信数がおかしい
    Public Const SFCSSENDFAX_ERR_PARAM_SENDINFO As Short = 102      ' 送信先情報がおかしい
    Public Const SFCSSENDFAX_ERR_PARAM_FAX As Short = 103           ' FAX番号がおかしい
    Public Const SFCSSENDFAX_ERR_PARAM_DOCorCOVER As Short = 104    ' 文書種別がおかしい
    Public Const SFCSSENDFAX_ERR_PARAM_DOCNAME As Short = 105       ' 文書名がない
    ' メモリェラー
    Public Const SFCSSENDFAX_ERR_Memory As Short = 10
    ' 未処理エラー
    Public Const SFCSSENDFAX_NG As Short = -1


    '----------------------------------------------------------------------------------------------
    ' FtoF送信属性
    '----------------------------------------------------------------------------------------------
    '送信速度
    Public Const SFCSSENDFAX_SPEED_AUTO As Short = 0        ' 自動
    ''' <summary>
    ''' The numbers rise as the rate falls: 1 high, 2 middle, 3 low.
    ''' </summary>
    Public Const SFCSSENDFAX_SPEED_HIGHT As Short = 1       ' 高速
    Public Const SFCSSENDFAX_SPEED_MIDDLE As Short = 2      ' 中速
    Public Const SFCSSENDFAX_SPEED_LOW As Short = 3         ' 低速
    '送信符号化
    Public Const SFCSSENDFAX_COMP_AUTO As Short = 0         ' 自動
    ''' <summary>
    ''' MH, MR and MMR are the standard fax page coding schemes; 0 leaves the choice automatic.
    ''' </summary>
    Public Const SFCSSENDFAX_COMP_MH As Short = 1           ' MH
    Public Const SFCSSENDFAX_COMP_MR As Short = 2           ' MR
    Public Const SFCSSENDFAX_COMP_MMR As Short = 3          ' MMR
    'ECM 有無
    Public Const SFCSSENDFAX_ECM_AUTO As Short = 0          ' 自動
    ''' <summary>
    ''' ECM is the fax error correction mode. The value 2 switches it off, so this is not a plain
    ''' Boolean.
    ''' </summary>
    Public Const SFCSSENDFAX_ECM_ENABLE As Short = 1        ' ECMあり
    Public Const SFCSSENDFAX_ECM_DISABLE As Short = 2       ' ECMなし
    '送信回線
    Public Const SFCSSENDFAX_LINE_NO As Short = 0           ' 指定なし
    Public Const SFCSSENDFAX_LINE_1 As Short = 1            ' 1ボード 1回線目 
    Public Const SFCSSENDFAX_LINE_2 As Short = 2            ' 1ボード 2回線目
    Public Const SFCSSENDFAX_LINE_3 As Short = 3            ' 2ボード 1回線目 
    Public Const SFCSSENDFAX_LINE_4 As Short = 4            ' 2ボード 2回線目
    '優先度
    Public Const SFCSSENDFAX_PRIORITY_NO As Short = 0       ' 指定なし 
    ''' <summary>
    ''' Each constant is its priority level plus one, which keeps 0 for no priority: PRIORITY_0 is 1
    ''' and PRIORITY_15 is 16.
    ''' </summary>
    Public Const SFCSSENDFAX_PRIORITY_0 As Short = 1        ' 優先度0 
    Public Const SFCSSENDFAX_PRIORITY_1 As Short = 2        ' 優先度1
    Public Const SFCSSENDFAX_PRIORITY_2 As Short = 3        ' 優先度2
    Public Const SFCSSENDFAX_PRIORITY_3 As Short = 4        ' 優先度3
    Public Const SFCSSENDFAX_PRIORITY_4 As Short = 5        ' 優先度4
    Public Const SFCSSENDFAX_PRIORITY_5 As Short = 6        ' 優先度5
    Public Const SFCSSENDFAX_PRIORITY_6 As Short = 7        ' 優先度6
    Public Const SFCSSENDFAX_PRIORITY_7 As Short = 8        ' 優先度7
    Public Const SFCSSENDFAX_PRIORITY_8 As Short = 9        ' 優先度8
    Public Const SFCSSENDFAX_PRIORITY_9 As Short = 10       ' 優先度9
    Public Const SFCSSENDFAX_PRIORITY_10 As Short = 11      ' 優先度10
    Public Const SFCSSENDFAX_PRIORITY_11 As Short = 12      ' 優先度11
    Public Const SFCSSENDFAX_PRIORITY_12 As Short = 13      ' 優先度12
    Public Const SFCSSENDFAX_PRIORITY_13 As Short = 14      ' 優先度13
    Public Const SFCSSENDFAX_PRIORITY_14 As Short = 15      ' 優先度14
    Public Const SFCSSENDFAX_PRIORITY_15 As Short = 16      ' 優先度15
    '文書種別
    Public Const SFCSSENDFAX_DOCPAPAME_NO As Short = 0      ' オリジナル文書をそのまま使用する 
    ''' <summary>
    ''' Chooses whether the original document is kept (0) or deleted (1).
    ''' </summary>
    Public Const SFCSSENDFAX_DOCPAPAME_DELETE As Short = 1  ' オリジナル文書を削除する
End Module
