''' <summary>
''' Reads and replaces the default printer, which is kept as the "device" entry in the "windows"
''' section of the Windows profile (win.ini). PRN_strCurrentPrinter returns that entry as it is
''' stored. PRN_iChangeCurrentPrinter builds a new entry, writes it back and broadcasts
''' WM_WININICHANGE so running windows learn of the change. When asked to look the printer up, it
''' appends the printer's entry from the Devices list. On the 9x platform that list is read from the
''' profile, and on NT from HKEY_CURRENT_USER; the platform ID from GetVersionEx picks the branch.
''' </summary>
Module PrinterRoutines

    '-----------------------------------
    '     API 宣言ブロック
    '-----------------------------------

    ' レジストリハンドル
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003


    Private Const REG_OPTION_NON_VOLATILE As Integer = 0
    ' hKey に渡す調査深度
    '  レジストリアクセス
    Private Const KEY_QUERY_VALUE As Integer = &H1              'レジストリ値を得る
    ''' <summary>
    ''' Access bits combine by adding their distinct bits. KEY_READ &amp;H19 is KEY_QUERY_VALUE
    ''' &amp;H1 + KEY_ENUMERATE_SUB_KEYS &amp;H8 + KEY_NOTIFY &amp;H10. KEY_WRITE &amp;H6 is
    ''' KEY_SET_VALUE &amp;H2 + KEY_CREATE_SUB_KEY &amp;H4. KEY_ALL_ACCESS &amp;H3F sets all six
    ''' bits.
    ''' </summary>
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10                    'レジストリ値に変更があった
    Private Const KEY_CREATE_SUB_KEY As Integer = &H4            'レジストリサブキーを作る
    Private Const KEY_CREATE_LINK As Integer = &H20
    Private Const KEY_SET_VALUE As Integer = &H2              'レジストリ値を設定する
    '  フル アクセス
    Private Const KEY_ALL_ACCESS As Integer = &H3F
    '  有用のため・・・
    Private Const KEY_READ As Integer = &H19
    Private Const KEY_WRITE As Integer = &H6

    ' RegQueryValueExw によって返されたエラー値
    Public Const ERROR_SUCCESS As Short = 0
    '警告：ERROR_MORE_DATA は、初期状態のばっファサイズが十分ではない場合に返される。
    Private Const VER_PLATFORM_WIN32_WINDOWS As Short = 1
    ''' <summary>
    ''' Matched with VER_PLATFORM_WIN32_WINDOWS (1) against dwPlatformId. Any other value, including
    ''' the 0 left by a failed GetVersionEx, selects neither branch.
    ''' </summary>
    Private Const VER_PLATFORM_WIN32_NT As Short = 2
    'SendMessageTimeout メッセージ
    Private Const WM_WININICHANGE As Short = &H1A
    '全てのオーバーラップウインドゥに送信
    Private Const HWND_BROADCAST As Short = -1
    '適用された設定の変更を全てのウインドゥに通知
    '１つのアプリケーションが終了するまで待つ 
    Private Const SMTO_NORMAL As Short = 0

    '  SECURITY_ATTRIBUTES の構造体で、カーネル オブジェクトを作成した場合に、その
    '  ハンドルを子プロセスが継承できるかどうかを指定
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure
    Public Structure PTRDWORD
        Dim dwVal As Integer
    End Structure

    ''' <summary>
    ''' These are the registry type codes REG_SZ (1) and REG_DWORD (4) that a value query reports
    ''' through lpType.
    ''' </summary>
    Public Enum RegType_
        REG_SZ = 1 ' ／/ Ｃ言語の、 "返されたバッファをヌル文字終端とすること"　常にUnicode文字を使用している
        REG_DWORD = 4 ' ／/ Ｃ言語の、 "返されたバッファを 32 ビットの数とすること"
    End Enum

    ''' <summary>
    ''' A Declare with no charset modifier marshals String as ANSI, which matches the A entry points
    ''' named in Alias. phkResult receives the opened key handle, and the caller releases it with
    ''' RegCloseKey.
    ''' </summary>
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, _
                                                      ByVal ulOptions As Integer, _
                                                     ByVal samDesired As Integer, _
                                                     ByRef phkResult As Integer) As Integer
    ' ＲＥＧＯＰＥＮＫＥＹＥＸ
    ' ＦＵＮＣＴ Ｒｅｇｉｓｔｒｙ Ｆｕｎｃｔｉｏｎ 
    ' "ＨＫＥＹにサブキーのハンドルを返す。"
    '      long  RegOpenKey(
    '          HKEY hKey, // open handle 
    '          LPCTSTR lpSubKey, // subkey name 
    '          HKEY *phkResult   // subkey handle 
    '      );
    Public Declare Function RegQueryValue Lib "advapi32.dll" Alias "RegQueryValueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal lpValue As String, ByRef lpcbValue As Integer) As Integer
    ''' <summary>
    ''' lpData is ByRef Integer, so this form only fits 4-byte values such as REG_DWORD, with
    ''' lpcbData set to 4. String values go through RegQueryValueExREG_SZ, which binds the same
    ''' entry point with a String buffer and passes lpType ByVal, so 0 sends a null pointer.
    ''' </summary>
    Public Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

    'BININまたはREG_SZ専用REGQUERYVALUEEX
    Public Declare Function RegQueryValueExREG_SZ Lib "ADVAPI32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByVal lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer

    'プロファイル操作
    Public Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' Returns nonzero on success. PRN_iChangeCurrentPrinter stores the result in rc but does not
    ''' test it, so that function's 0 means a device string was built, not that the write succeeded.
    ''' </summary>
    Public Declare Function WriteProfileString Lib "kernel32" Alias "WriteProfileStringA" (ByVal lpszSection As String, ByVal lpszKeyName As String, ByVal lpszString As String) As Integer

    '  OSVERSIONINFO の使用時に、dwOSVersionInfoSize メンバーを適切なサイズに設定すること。
    Public Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFO) As Integer
    Public Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        ''' <summary>
        ''' Inlined as 128 characters, which makes Len of the structure 5 × 4 + 128 = 148, the size
        ''' GetVersionExA expects in dwOSVersionInfoSize.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)> Public szCSDVersion As String
    End Structure
    ''' <summary>
    ''' The two bindings of SendMessageTimeoutA differ only in lParam. The String form sends a
    ''' pointer to the section name for the 9x branch; the Integer form lets the NT branch pass 0.
    ''' </summary>
    Public Declare Function SendMessageTimeout_WINDOWS Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal Param As String, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As Integer) As Integer
    Public Declare Function SendMessageTimeout_NT Lib "user32" Alias "SendMessageTimeoutA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal Param As Integer, ByVal fuFlags As Integer, ByVal uTimeout As Integer, ByRef lpdwResult As Integer) As Integer

    ''' <summary>
    ''' Returns the current device entry, or an empty string when it is absent. GetProfileString
    ''' returns the number of characters copied, so Left keeps exactly those and drops the trailing
    ''' spaces and terminator.
    ''' </summary>
    Public Function PRN_strCurrentPrinter() As String
        Dim bufSpace As String
        Dim ret As Integer
        Dim pName As String
        Dim pSectionName As String
        Dim pDefault As String
        ' nSize is 255, so at most 254 characters come back; a longer entry is returned cut short.
        bufSpace = Space(255)
        pSectionName = "Windows"
        pName = "device"
        pDefault = ""
        ret = GetProfileString(pSectionName, pName, pDefault, bufSpace, Len(bufSpace))
        PRN_strCurrentPrinter = Left(bufSpace, ret)
    End Function
    ''' <summary>
    ''' Makes strPrName the default printer and returns 0, or returns -1 when no device string could
    ''' be built. With bSTARFAX False the name itself becomes the whole entry; with True its driver
    ''' and port part is looked up and appended. Neither ByRef argument is changed.
    ''' </summary>
    Public Function PRN_iChangeCurrentPrinter(ByRef strPrName As String, ByRef bSTARFAX As Boolean) As Short

        Dim hKey As Integer
        Dim lRetVal As Integer
        Dim lReturnedDeviceLength As Integer
        Dim strDevice$, strNewDevice$, pSectionName$

        Dim rc As Integer
        Dim lpdwResult As Integer
        Dim sVersion As PrinterRoutines.OSVERSIONINFO
        ' The size must be set before the call. If GetVersionEx fails, dwPlatformId stays 0: no
        ' lookup runs (result -1 when bSTARFAX is True), and with False the entry is written but
        ' no broadcast is sent.
        sVersion.dwOSVersionInfoSize = Len(sVersion)
        rc = GetVersionEx(sVersion)
        '初期値設定
        strNewDevice = ""
        ' Only the lookup path fills strDevice: 250 null characters give room for 249 characters
        ' plus a terminator, and the NT branch passes the same 250 as its byte count.
        If bSTARFAX Then
            '初期値設定
            strDevice = New String(Char.MinValue, 250)

            Select Case sVersion.dwPlatformId
                Case VER_PLATFORM_WIN32_WINDOWS
                    ' Bit of a HACK this one. I've had to take a few liberties here 
                    ' since VB is unable to return the installed printers port for an
                    ' OS level printer.                           <---- Fixed at version 4
                    ' 
                    ' rc is the length of the entry; 0 when the printer is not listed.
                    rc = GetProfileString("Devices", strPrName, "", strDevice, Len(strDevice))
                    ' Example: strPrName "Laser" with the entry "winspool,LPT1:" gives rc 14 and
                    ' builds "Laser,winspool,LPT1:".
                    If rc > 0 Then strNewDevice = strPrName & "," & Left(strDevice, rc)
                Case VER_PLATFORM_WIN32_NT
                    Dim strSection As String

                    strSection = "Software\Microsoft\Windows NT\CurrentVersion\Devices"
                    ' On NT the Devices list is under HKEY_CURRENT_USER and is opened read-only.
                    rc = RegOpenKeyEx(HKEY_CURRENT_USER, strSection, 0, KEY_READ, hKey)
                    If rc = ERROR_SUCCESS Then
                        ' The count is in bytes on input, and the query overwrites it with the
                        ' bytes stored, including the terminator.
                        lReturnedDeviceLength = 250
                        lRetVal = RegQueryValueExREG_SZ(hKey, strPrName, 0, 0, strDevice, lReturnedDeviceLength)
                        ' E.g. "winspool,Ne00:" comes back as 15 bytes, and 14 characters are
                        ' kept. A printer that is not listed builds no device string.
                        If lRetVal = ERROR_SUCCESS Then
                            strDevice = Left(strDevice, lReturnedDeviceLength - 1) 'ターミネーターの文字列は0;削除
                            strNewDevice = strPrName & "," & strDevice
                        End If
                        ' Runs whether or not the value was found, because the open succeeded; a
                        ' failed open skips both the query and the close.
                        lRetVal = RegCloseKey(hKey)
                    End If
            End Select
        Else
            ' Used verbatim, so the caller must already pass the full comma-joined device entry.
            strNewDevice = strPrName
        End If

        '  無事に発見していればデフォルトプリンタを変更
        If strNewDevice <> "" Then
            ' This lowercase name serves only as the broadcast lParam on the 9x platform;
            ' WriteProfileString passes its own literal.
            pSectionName = "windows"
            '  WIn.iniを変えます。
            rc = WriteProfileString("windows", "device", strNewDevice)
            '  Force an update in the system.
            Select Case sVersion.dwPlatformId
                Case VER_PLATFORM_WIN32_WINDOWS
                    ' HWND_BROADCAST widens from Short -1 to Integer -1, the broadcast handle.
                    ' Each top-level window gets up to 1000 ms to respond, and neither rc nor
                    ' lpdwResult is checked.
                    rc = SendMessageTimeout_WINDOWS(HWND_BROADCAST, WM_WININICHANGE, 0, pSectionName, SMTO_NORMAL, 1000, lpdwResult)
                Case VER_PLATFORM_WIN32_NT
                    ' Sends lParam 0 instead of the section name.
                    rc = SendMessageTimeout_NT(HWND_BROADCAST, WM_WININICHANGE, 0, 0, SMTO_NORMAL, 1000, lpdwResult)
            End Select
            PRN_iChangeCurrentPrinter = 0
        Else
            PRN_iChangeCurrentPrinter = -1
        End If
    End Function

End Module
