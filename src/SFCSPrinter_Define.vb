''' <summary>
''' Result codes for the printer output-folder routines. 0 means success, 1 and 2 mean the output
''' folder argument is missing or names no folder, and 10 to 14 cover failures finding, matching or
''' registering the output folder in the registry.
''' </summary>
Module SFCSPrinter_Define

    ''----------------------------------------------------------------------------------------------
    '' FtoF実行結果
    ''----------------------------------------------------------------------------------------------
    '' 成功
    Public Const SFCSPRINTER_SUCCESS As Short = 0

    '出力先指定ミス
    Public Const SFCSPRINTER_ERR_PARAM_Folder As Short = 1      ' フォルダ指定なし
    Public Const SFCSPRINTER_ERR_PARAM_NoFolder As Short = 2    ' フォルダなし

    'レジストリアクセス
    Public Const SFCSPRINTER_ERR_REG_ExecFlag As Short = 10     '実行フラグがレジストリ上にない
    Public Const SFCSPRINTER_ERR_REG_OutFolder As Short = 11    ' 出力先フォルダがレジストリ上にない
    Public Const SFCSPRINTER_ERR_REG_NoOutFolder As Short = 12  ' 登録されている出力先フォルダは存在しない
    Public Const SFCSPRINTER_ERR_REG_SameOutFolder As Short = 13 'レジストリ上に一致する出力先フォルダはない
    Public Const SFCSPRINTER_ERR_REG_ClsOutFolder As Short = 14 '登録する場所がない

End Module
