' Reads and writes string and DWORD settings under one fixed key in HKEY_LOCAL_MACHINE through the
' ANSI registry API, and finds or deletes a document's output files in a folder. Each registry
' function opens or creates that key, makes one query or set call, then closes the handle. Read
' functions start from the caller's default and keep it when the key or value cannot be read. The
' folder functions match "document.*" with Dir and use SUB_CheckReadFile to skip or stop at files
' that cannot be opened for reading.
Imports VB = Microsoft.VisualBasic

Module ApiPrtCtrl

    ''' <summary>
    ''' Predefined root handles written as signed Integer literals; the functions below use only
    ''' HKEY_LOCAL_MACHINE.
    ''' </summary>
    Public Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Public Const HKEY_CURRENT_USER As Integer = &H80000001
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_USERS As Integer = &H80000003

    Private Const REG_OPTION_NON_VOLATILE As Int32 = 0

    ''' <summary>
    ''' Each right is a separate bit, so adding them gives the same result as Or.
    ''' </summary>
    Private Const KEY_QUERY_VALUE As Integer = &H1
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10
    Private Const KEY_CREATE_SUB_KEY As Integer = &H4
    Private Const KEY_CREATE_LINK As Integer = &H20
    Private Const KEY_SET_VALUE As Integer = &H2
    Private Const KEY_ALL_ACCESS As Integer = KEY_QUERY_VALUE + KEY_SET_VALUE + KEY_CREATE_SUB_KEY + _
                                              KEY_ENUMERATE_SUB_KEYS + KEY_NOTIFY + KEY_CREATE_LINK
    ''' <summary>
    ''' Worked value: 1 + 8 + 16 = 25, and the masks clear bits 2 and 4, which are not set, so
    ''' KEY_READ is 25 (&amp;H19).
    ''' </summary>
    Private Const KEY_READ As Integer = (KEY_QUERY_VALUE + KEY_ENUMERATE_SUB_KEYS + KEY_NOTIFY) And _
                                        (Not KEY_SET_VALUE) And (Not KEY_CREATE_SUB_KEY)
    ''' <summary>
    ''' Worked value: 2 + 4 = 6, and the masks clear bits 1 and 16, which are not set, so KEY_WRITE
    ''' is 6.
    ''' </summary>
    Private Const KEY_WRITE As Integer = (KEY_SET_VALUE + KEY_CREATE_SUB_KEY) And _
                                         (Not KEY_QUERY_VALUE) And (Not KEY_NOTIFY)

    'Used to create security attributes
    'when you create new regkeys with RegCreateKeyEx.
    Public Structure SECURITY_ATTRIBUTES
        ''' <summary>
        ''' The write functions leave every field at zero and pass the structure ByRef to
        ''' RegCreateKeyEx.
        ''' </summary>
        Public nLength As Integer
        Public lpSecurityDescriptor As Integer
        Public bInheritHandle As Integer
    End Structure


    'Registry value types
    Enum RegType
        ''' <summary>
        ''' These numbers are the Windows registry type codes and are passed as dwType to
        ''' RegSetValueEx.
        ''' </summary>
        REG_SZ = 1
        REG_DWORD = 4
    End Enum
    'Open RegKey under HKEY_xxxx, return RegKey
    Public Declare Function RegOpenKey Lib "advapi32.dll" Alias "RegOpenKeyA" _
              (ByVal hKey As Integer, _
               ByVal lpSubKey As String, _
               ByRef phkResult As Integer) _
    As Integer

    ''' <summary>
    ''' The read functions call this with ulOptions 0 and KEY_READ and close the returned handle
    ''' with RegCloseKey.
    ''' </summary>
    Public Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" _
              (ByVal hKey As Integer, _
               ByVal lpSubKey As String, _
               ByVal ulOptions As Integer, _
               ByVal samDesired As Integer, _
               ByRef phkResult As Integer) _
    As Integer

    'Queries the data associated with the default or unnamed
    'value of a specified registry key.
    Public Declare Function RegQueryValue Lib "advapi32.dll" _
                  Alias "RegQueryValueA" _
        (ByVal hKey As Integer, _
         ByVal lpSubKey As String, _
         ByVal lpValue As String, _
         ByRef lpcbValue As Integer) _
        As Integer

    'Queries the data associated with a value of a specified
    'registry key.
    Public Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" _
             (ByVal hKey As Integer, ByVal lpValueName As String, _
              ByVal lpReserved As Integer, ByRef lpType As Integer, _
              ByRef lpData As Integer, ByRef lpcbData As Integer) As Integer


    'Sets the data and type of a specified value under a registry key.
    Public Declare Function RegSetValueEx Lib "advapi32.dll" _
           Alias "RegSetValueExA" _
        (ByVal hKey As Integer, _
         ByVal lpValueName As String, _
         ByVal Reserved As Integer, _
         ByVal dwType As Integer, _
         ByVal lpData As String, _
         ByVal cbData As Integer) As Integer

    ' Creates or opens a registry key handle
    Public Declare Function RegCreateKeyEx Lib "advapi32.dll" Alias "RegCreateKeyExA" _
       (ByVal hKey As Integer, ByVal lpSubKey As String, _
        ByVal Reserved As Integer, ByVal lpClass As String, _
        ByVal dwOptions As Integer, ByVal samDesired As Integer, _
        ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, _
        ByRef phkResult As Integer, _
        ByRef lpdwDisposition As Integer) As Integer

    'Closes a registry key.
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer

    'Returns a string from the registry (based on type REG_SZ)
    Public Declare Function RegQueryValueExREG_SZ Lib "ADVAPI32" _
                     Alias "RegQueryValueExA" _
           (ByVal hKey As Integer, ByVal lpValueName As String, _
            ByVal lpReserved As Integer, _
            ByVal lpType As Integer, _
            ByVal lpData As String, ByRef lpcbData As Integer) _
            As Integer

    'Sets/creates the value of a registry key as a DWORD value (REG_DWORD)
    Public Declare Function RegSetValueExREG_DWORD Lib "advapi32.dll" _
              Alias "RegSetValueExA" _
           (ByVal hKey As Integer, _
            ByVal lpValueName As String, _
            ByVal Reserved As Integer, _
            ByVal dwType As Integer, _
            ByRef lpData As Integer, _
            ByVal cbData As Integer) As Integer


    ''' <summary>
    ''' Every API return code is compared to this; the Int16 widens to Integer in the comparison.
    ''' </summary>
    Public Const ERROR_SUCCESS As Int16 = 0
    ''' <summary>
    ''' Subkey under HKEY_LOCAL_MACHINE that every registry function in this module opens or
    ''' creates.
    ''' </summary>
    Public Const SFCS_LMKEY_SFCS As String = "Software\TALVINO\SfCs"

    'Module Function
    'Read Service Regsitry By Type, Default is String
    '
    Public Function SFCSENV_GetSvcRegPathString(ByRef strKey As String, ByRef strDefault As String) As String
        ' Same steps as SFCSENV_GetSvcRegString, plus removal of one trailing backslash so callers
        ' can append "\" themselves.
        Dim hKey As Integer
        Dim strBuffer As String
        '
        Dim lRetVal As Integer
        '
        Dim intEnd As Integer
        '

        strBuffer = strDefault   'in case we find nothing

        lRetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, SFCS_LMKEY_SFCS, 0, KEY_READ, hKey)

        If lRetVal = ERROR_SUCCESS Then

            ' The 250 null characters are the buffer the ANSI call fills; a longer stored value
            ' makes the query fail, and the default is used.
            strBuffer = New String(Chr(0), 250)
            'get the value
            intEnd = Len(strBuffer)

            ' intEnd goes in as the buffer size and comes back as the byte count including the
            ' terminating null; lpType is passed as 0, so the type is not returned.
            lRetVal = RegQueryValueExREG_SZ(hKey, strKey, 0, 0, strBuffer, intEnd)

            If lRetVal = ERROR_SUCCESS And intEnd > 0 Then
                ' Drops the terminating null. Example: a stored "C:\Out\" returns intEnd 8, so
                ' Left keeps 7 characters.
                strBuffer = Left(strBuffer, intEnd - 1)
            Else
                strBuffer = strDefault
            End If
            lRetVal = RegCloseKey(hKey)
        End If
        intEnd = Len(strBuffer)
        ' Also applies to the default. Example: "C:\Out\" becomes "C:\Out". Only one backslash is
        ' removed, and an empty string is skipped.
        If strBuffer <> "" Then
            If (VB.Right(strBuffer, 1) = "\") Then
                strBuffer = VB.Left(strBuffer, intEnd - 1)
            End If
        End If
        SFCSENV_GetSvcRegPathString = strBuffer

    End Function

    Public Function SFCSENV_WriteSvcRegPathString(ByRef strKey As String, ByRef strSet As String) As Boolean
        ' Paths are stored exactly as given; the trailing backslash is removed only when they are
        ' read back.
        Return SFCSENV_WriteSvcRegString(strKey, strSet)
    End Function

    ''' <summary>
    ''' Returns the REG_SZ value named strKey without its terminating null, or strDefault if the key
    ''' cannot be opened or the query fails.
    ''' </summary>
    Public Function SFCSENV_GetSvcRegString(ByRef strKey As String, ByRef strDefault As String) As String
        Dim hKey As Integer
        Dim strBuffer As String
        '
        Dim lRetVal As Integer
        '
        Dim intEnd As Integer
        '

        strBuffer = strDefault   'in case we find nothing

        lRetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, SFCS_LMKEY_SFCS, 0, KEY_READ, hKey)

        If lRetVal = ERROR_SUCCESS Then

            strBuffer = New String(Chr(0), 250)
            'get the value
            intEnd = Len(strBuffer)

            lRetVal = RegQueryValueExREG_SZ(hKey, strKey, 0, 0, strBuffer, intEnd)

            If lRetVal = ERROR_SUCCESS And intEnd > 0 Then
                strBuffer = Left(strBuffer, intEnd - 1)
            Else
                strBuffer = strDefault
            End If
            lRetVal = RegCloseKey(hKey)
        End If

        SFCSENV_GetSvcRegString = strBuffer
    End Function
    ''' <summary>
    ''' Creates the key if it is missing, then stores strSet as REG_SZ under the name strKey.
    ''' </summary>
    Public Function SFCSENV_WriteSvcRegString(ByRef strKey As String, ByRef strSet As String) As Boolean
        Dim hKey As Integer

        Dim lRetVal As Integer
        Dim secATTR As SECURITY_ATTRIBUTES
        Dim lValueLength As Integer
        Dim lStatus As Boolean

        ' lValueLength first receives the disposition output, then is reused for the data length
        ' below.
        lRetVal = RegCreateKeyEx(HKEY_LOCAL_MACHINE, _
                                      SFCS_LMKEY_SFCS, _
                                      0, "0", REG_OPTION_NON_VOLATILE, KEY_WRITE, _
                                      secATTR, hKey, lValueLength)

        If lRetVal = ERROR_SUCCESS Then

            'Set the string value to be stored
            lValueLength = VB.Len(strSet) + 1
            ' The length counts the terminating null; the ANSI string gives one byte per character
            ' for single-byte text. Example: "ABC" gives 4.
            lRetVal = RegSetValueEx(hKey, strKey, 0, RegType.REG_SZ, strSet, lValueLength)

            lRetVal = RegCloseKey(hKey)
            ' The result is True once the key was created or opened.
            lStatus = True
        Else
            'there was an error
            lStatus = False
        End If

        SFCSENV_WriteSvcRegString = lStatus

    End Function

    'Read Service Regsitry By Type, Default is Int
    '
    Public Function SFCSENV_GetSvcRegInt(ByRef strKey As String, ByRef lDefault As Int32) As Int32
        ' Returns the DWORD named strKey, or lDefault when the key cannot be opened.
        Dim hKey As Integer
        '
        Dim lRetVal As Integer
        '
        Dim lData As Int32
        Dim intEnd As Int32
        '

        lData = lDefault   'in case we find nothing

        lRetVal = RegOpenKeyEx(HKEY_LOCAL_MACHINE, SFCS_LMKEY_SFCS, 0, KEY_READ, hKey)

        If lRetVal = ERROR_SUCCESS Then
            ' The data size is 4 bytes, one DWORD; lData is passed ByRef, so the API writes the
            ' value straight into it.
            intEnd = 4
            lRetVal = RegQueryValueEx(hKey, strKey, 0, 0, lData, intEnd)

            lRetVal = RegCloseKey(hKey)
        End If

        SFCSENV_GetSvcRegInt = lData
    End Function
    Public Function SFCSENV_WriteRegInt(ByRef strKey As String, ByRef lnSet As Int32) As Boolean
        ' Creates the key if needed and stores lnSet as a 4-byte REG_DWORD under strKey.
        Dim hKey As Integer
        Dim lRetVal As Integer
        Dim secATTR As SECURITY_ATTRIBUTES
        Dim lValueLength As Integer
        Dim lStatus As Boolean

        lRetVal = RegCreateKeyEx(HKEY_LOCAL_MACHINE, _
                                      SFCS_LMKEY_SFCS, _
                                      0, "0", REG_OPTION_NON_VOLATILE, KEY_WRITE, _
                                      secATTR, hKey, lValueLength)

        If lRetVal = ERROR_SUCCESS Then

            'Set the DWORD value to be stored, 4 bytes long
            lRetVal = RegSetValueExREG_DWORD(hKey, strKey, 0, RegType.REG_DWORD, lnSet, 4)

            lRetVal = RegCloseKey(hKey)
            ' The result is True once the key was created or opened.
            lStatus = True
        Else
            'there was an error
            lStatus = False
        End If

        SFCSENV_WriteRegInt = lStatus
    End Function

    Public Function SFCSPRN_ClearOutFolder(ByRef strOutFolder As String, ByRef strDocName As String) As Boolean
        Dim strCheckFN As String
        Dim fnSRC_Out As String
        Dim lReturn As Boolean
        '
        lReturn = True
        ' The pattern matches the document name with any extension. For example, folder "Out" and
        ' document "Fax12" give "Out\Fax12.*", which matches "Fax12.tif" but not "Fax123.tif".
        strCheckFN = strOutFolder & "\" & strDocName & ".*"

        ' Each Dir(pattern) call restarts the search, so after a delete the next call returns the
        ' next remaining match. No matches gives True.
        Do While Dir(strCheckFN) <> ""
            fnSRC_Out = strOutFolder & "\" & Dir(strCheckFN)
            ' A file that cannot be opened for reading stops the loop and is left in place, and
            ' the function returns False.
            If Not (SUB_CheckReadFile(fnSRC_Out)) Then
                lReturn = False
                Exit Do
            End If
            Kill(fnSRC_Out)
            lReturn = True

        Loop

        SFCSPRN_ClearOutFolder = lReturn
    End Function

    ''' <summary>
    ''' Returns the full path of the first matching file that can be opened for reading, or "" if
    ''' none can.
    ''' </summary>
    Function SFCSPRN_GetPrintFileName(ByRef strOutFolder As String, ByRef strDocName As String) As String

        Dim strCheckFN As String
        Dim fnSRC_Out As String
        Dim retVal As String
        '
        retVal = ""
        strCheckFN = strOutFolder & "\" & strDocName & ".*"

        ' Dir(pattern) starts the search; Dir() with no argument continues it, so each candidate
        ' is tried once in the order Dir returns them.
        fnSRC_Out = Dir(strCheckFN)
        Do While fnSRC_Out <> ""
            ' Dir returns only the file name, so the folder is prefixed to build the full path.
            fnSRC_Out = strOutFolder & "\" & fnSRC_Out
            If (SUB_CheckReadFile(fnSRC_Out)) Then
                retVal = fnSRC_Out
                Exit Do
            End If
            fnSRC_Out = Dir()
        Loop
        SFCSPRN_GetPrintFileName = retVal
    End Function

    Public Function SUB_CheckReadFile(ByRef strFileName As String) As Boolean
        ' Checks the Err object state left by earlier code: a negative number raises runtime error
        ' 5, and exactly 1 returns False without trying the file.
        Select Case Err.Number
            Case Is < 0
                Error 5
            Case 1
                SUB_CheckReadFile = False
            Case Else
                ' Opening and closing at once only tests read access; file number 1 is free again
                ' afterwards. A file that is locked or cannot be read gives False.
                Try
                    ' Uses the fixed file number 1, so if number 1 is already open elsewhere,
                    ' FileOpen fails and the result is False.
                    FileOpen(1, strFileName, OpenMode.Binary, OpenAccess.Read)
                    FileClose(1)
                    SUB_CheckReadFile = True
                Catch
                    SUB_CheckReadFile = False
                End Try
        End Select

    End Function

End Module
