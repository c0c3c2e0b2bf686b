''' <summary>
''' Collects fax-number and document pairs and turns each pair into one send order through the
''' SFCSSendFax1 component. The pairs come from the four typed rows or from a CSV file, depending on
''' s_lSendMode. CommandOK_Click fills four shared parallel arrays, counted by s_lIXRALIN_Rec, then
''' calls ConvertTIFFFile and then SendFAX. ConvertTIFFFile prints each document without a listed
''' image or fax extension through the fax printer driver to get a TIFF, and for that it briefly
''' rewrites service registry values and the default printer, restoring both before it returns.
''' Form1_Load checks the environment once and prepares the OPENFILENAME structure that all five
''' browse buttons share.
''' </summary>
Friend Class Form1
    ''' <summary>
    ''' Only ConvertTIFFFile calls ShellExecute, with the "print" verb. Its return value is compared
    ''' against 32 to detect failure.
    ''' </summary>
    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    ''' <summary>
    ''' Sleep blocks the UI thread for the given milliseconds. It is used while closing a viewer
    ''' window and between polls for a finished TIFF.
    ''' </summary>
    Private Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Integer)
    ''' <summary>
    ''' GetOpenFileName takes the shared structure ByRef. Each browse handler reads lpstrFile back
    ''' from s_ofnOPENFILE after a nonzero return.
    ''' </summary>
    Private Declare Function GetOpenFileName Lib "comdlg32.dll" Alias "GetOpenFileNameA" (ByRef pOpenfilename As OPENFILENAME) As Integer

    'FindWindow（ＡＰＩ）
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" _
        (ByVal cnm As String, ByVal cap As String) As Integer

    'PostMessage（ＡＰＩ）
    Private Declare Function PostMessage Lib "user32" Alias "PostMessageA" _
        (ByVal hwd As Integer, ByVal Msg As Integer, ByVal wpara As Integer, _
            ByVal lpara As Integer) As Integer

    ''' <summary>
    ''' Form1_Load ORs these two flags into s_ofnOPENFILE.flags, and the browse handlers never
    ''' change them.
    ''' </summary>
    Private Const OFN_HIDEREADONLY As Short = &H4S
    Private Const OFN_PATHMUSTEXIST As Short = &H800S ' ファイルは存在しなくてはならない
    ''' <summary>
    ''' ConvertTIFFFile posts this message to an open viewer window before printing a file whose
    ''' extension is .PDF.
    ''' </summary>
    Private Const WM_CLOSE As Integer = &H10

    'ダイヤログボックス用ローカル定数
    Dim s_ofnOPENFILE As OPENFILENAME

    ''' <summary>
    ''' A value of 0 selects the four typed rows and 1 selects the CSV file. Only Form1_Load and the
    ''' two radio-button handlers set it, and both CommandOK_Click and EnableContorols branch on it.
    ''' </summary>
    Dim s_lSendMode As Integer

    ''' <summary>
    ''' Every message box in the form uses this caption.
    ''' </summary>
    Private Const s_cstTITLE As String = "異文書同報"

    Const IXRALIN_FLD_DATA As String = "IXRALINDat"
    Const IXRALIN_FLD_OUTFOLDER As String = "IXRALINOutFolder"
    ''' <summary>
    ''' ConvertTIFFFile writes this as the DocName service registry value while documents are
    ''' printed, then puts the saved value back.
    ''' </summary>
    Const IXRALIN_DOCNAME As String = "IXRALIN"

    ''' <summary>
    ''' These four arrays run in parallel and are valid at indexes 0 to s_lIXRALIN_Rec - 1. Both
    ''' input paths grow all four together and fill the same index. After ReDim (0) one empty slot
    ''' exists while the count is 0, so the array length does not tell how many records there are.
    ''' </summary>
    Dim s_strIXRALIN_FAX() As String
    Dim s_strIXRALIN_DATA() As String
    ''' <summary>
    ''' Set True only by ConvertTIFFFile, after it has stored that entry's TIFF path in
    ''' s_strIXRALIN_TIFFFile. SendFAX and the cleanup in CommandOK_Click both branch on it.
    ''' </summary>
    Dim s_bIXRALIN_Print() As Boolean
    Dim s_strIXRALIN_TIFFFile() As String
    ''' <summary>
    ''' This is the number of valid records. CommandOK_Click resets it to 0, and each accepted
    ''' record raises it by one.
    ''' </summary>
    Dim s_lIXRALIN_Rec As Integer

    ''' <summary>
    ''' Runs the Windows Forms message loop on a new Form1 until that form closes. The STA attribute
    ''' is required by Windows Forms and by the common dialog.
    ''' </summary>
    <System.STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' The first Form1 built becomes the default instance in two cases: when DefInstance is
    ''' creating it, or when this type declares the assembly's entry point, as it does when Main
    ''' creates it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' If reading the entry point throws, the exception is swallowed and the default
                ' instance stays unset.
                Try
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Returns the shared default form, creating a new one when none exists or the previous one has
    ''' been disposed.
    ''' </summary>
    Public Shared Property [DefInstance]() As Form1
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                ' The flag makes the constructor store itself as the default instance without
                ' checking the entry point.
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New Form1()
                m_InitializingDefInstance = False
            End If
            ' Assigning to the property name inside Get sets the value that the getter returns.
            [DefInstance] = m_vb6FormDefInstance
        End Get
        Set
            m_vb6FormDefInstance = Value
        End Set
    End Property
    Private Shared m_vb6FormDefInstance As Form1
    Private Shared m_InitializingDefInstance As Boolean
	'-------------------------------------------------------------------------------
	' 機能      : フォーム起動
	'
	' 返り値    : なし
	'
	' 機能説明  : フォームが起動された時に呼ばれる
	'
	' 備考      : クラス始動前に１度だけ呼ばれる
	'-------------------------------------------------------------------------------
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim Result As Boolean
        ' GetProcessesByName also returns this process. An upper bound above 0 therefore means at
        ' least one other process with the same name is running, and the form then reports this
        ' and ends the program.
        If UBound(System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)) > 0 Then
            Result = MsgBox("すでに「異文書同報」は起動されています。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
            Me.Close()
            End
        End If
        ' This check and the next one end the program on failure. A stopped service only produces
        ' a warning, and loading continues.
        If SFCSEnv1.CheckInstall() <> SFCSENV_SUCCESS Then
            Result = MsgBox("STARFAX がインストールされていない、" & vbCrLf & _
                "もしくは STARFAX 環境設定プログラム でフォルダ環境が設定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
            Me.Close()
            End
        End If
        If SFCSEnv1.CheckSubFolder(SFCSENV_SMODE_SENDMIS) <> SFCSENV_SUCCESS Then
            Result = MsgBox("送信命令フォルダが存在しません。" & vbCrLf & _
                "STARFAX を１度起動することにより、" & vbCrLf & _
                "送信命令フォルダが作成されます。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
            Me.Close()
            End
        End If
        If SFCSEnv1.CheckServiceStatus = SFCSENV_SERVICE_STOP Then
            Result = MsgBox("STARFAX が動作していないので、" & vbCrLf & "送信命令ファイルを作成しても、実際に送信動作は行われません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
        End If
        ' The structure is set up once here and reused by every browse button. Those handlers
        ' change only the title, the filter and the two buffers.
        s_ofnOPENFILE.flags = OFN_PATHMUSTEXIST Or OFN_HIDEREADONLY
        ' The dialog API reads lStructSize to recognize the structure, so it must hold the
        ' structure's size.
        s_ofnOPENFILE.lStructSize = Len(s_ofnOPENFILE)
        s_ofnOPENFILE.hwndOwner = 0
        ' Each 256-character buffer is filled with null characters and paired with a matching size
        ' field. This gives the dialog room to write back the chosen path and title.
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.nMaxFileTitle = 256
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.nMaxFile = 256
        ' The dialog opens in the application's own folder.
        s_ofnOPENFILE.lpstrInitialDir = Microsoft.VisualBasic.Compatibility.VB6.Support.GetPath
        s_ofnOPENFILE.nFilterIndex = 1
        s_lSendMode = 0
        ' If OptionINPUT is not already checked, checking it raises its CheckedChanged handler,
        ' which also sets mode 0. The explicit assignments and call leave the form in manual mode
        ' either way.
        OptionINPUT.Checked = True
        OptionCSV.Checked = False
        EnableContorols()
    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ＦＡＸ送信ボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ＦＡＸ送信ボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
    Private Sub CommandOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandOK.Click
        ' Runs the whole send. It validates and collects records, converts them with
        ' ConvertTIFFFile and creates orders with SendFAX, jumping to ErrExit on the first
        ' failure.
        Dim Result As Boolean
        Dim I As Short
        Dim RetBool As Boolean
        Dim icIXRALIN_FAXNum(3) As String
        Dim icIXRALIN_FileName(3) As String
        Dim strCsvFilename As String
        Dim bDeleteTiffFlg As Boolean

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        ' The flag starts True so that a failure anywhere before SendFAX, including a conversion
        ' that stops partway, deletes the TIFFs already produced for earlier entries.
        bDeleteTiffFlg = True

        ' Resetting the arrays and the count keeps records from a previous click out of this run.
        ReDim s_strIXRALIN_FAX(0)
        ReDim s_strIXRALIN_DATA(0)
        ReDim s_bIXRALIN_Print(0)
        ReDim s_strIXRALIN_TIFFFile(0)
        s_lIXRALIN_Rec = 0

        If s_lSendMode = 0 Then
            '入力指定の時
            icIXRALIN_FAXNum(0) = TextFAX1.Text
            icIXRALIN_FileName(0) = TextDOC1.Text
            icIXRALIN_FAXNum(1) = TextFAX2.Text
            icIXRALIN_FileName(1) = TextDOC2.Text
            icIXRALIN_FAXNum(2) = TextFAX3.Text
            icIXRALIN_FileName(2) = TextDOC3.Text
            icIXRALIN_FAXNum(3) = TextFAX4.Text
            icIXRALIN_FileName(3) = TextDOC4.Text

            For I = 0 To 3
                ' A row is used only when its FAX number is filled in; a document entered without
                ' a number is ignored. If no row is filled, s_lIXRALIN_Rec stays 0 and SendFAX
                ' returns False, so no completion message is shown.
                If icIXRALIN_FAXNum(I) <> "" Then
                    ' The checks run in order: document present, number characters valid, document
                    ' file exists. The first failure names the row and aborts the whole send. For
                    ' example, row 2 with a number but no document gives a message that starts
                    ' with " 2", because Str adds a leading space.
                    If icIXRALIN_FileName(I) = "" Then
                        Result = MsgBox(Str(I + 1) & "番目の送信データが指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                        GoTo ErrExit
                    ElseIf SUB_CheckFaxNum(icIXRALIN_FAXNum(I)) = False Then  'FaxNum Check
                        Result = MsgBox(Str(I + 1) & "番目のFAX番号に不正な文字が含まれています。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                        GoTo ErrExit
                    ElseIf Microsoft.VisualBasic.Dir(icIXRALIN_FileName(I)) = "" Then
                        Result = MsgBox(Str(I + 1) & "番目の送信データが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                        GoTo ErrExit
                    End If

                    ' ReDim Preserve grows each array to s_lIXRALIN_Rec + 1 elements. The first
                    ' record therefore reuses slot 0 from the earlier ReDim (0), and later records
                    ' each add one slot.
                    ReDim Preserve s_strIXRALIN_FAX(s_lIXRALIN_Rec)
                    ReDim Preserve s_strIXRALIN_DATA(s_lIXRALIN_Rec)
                    ReDim Preserve s_bIXRALIN_Print(s_lIXRALIN_Rec)
                    ReDim Preserve s_strIXRALIN_TIFFFile(s_lIXRALIN_Rec)
                    s_strIXRALIN_FAX(s_lIXRALIN_Rec) = icIXRALIN_FAXNum(I)
                    s_strIXRALIN_DATA(s_lIXRALIN_Rec) = icIXRALIN_FileName(I)
                    s_bIXRALIN_Print(s_lIXRALIN_Rec) = False
                    s_strIXRALIN_TIFFFile(s_lIXRALIN_Rec) = ""
                    s_lIXRALIN_Rec = s_lIXRALIN_Rec + 1

                End If
            Next I
        Else
            'CSV指定の時
            strCsvFilename = TextCSV.Text
            ' An empty path and a path that Dir cannot find are reported separately, both before
            ' the file is opened.
            If strCsvFilename = "" Then
                Result = MsgBox("CSVファイルを指定してください。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If
            If Microsoft.VisualBasic.Dir(strCsvFilename) = "" Then
                Result = MsgBox("CSVファイルが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If
            ' ReadCsvFile shows its own error messages, so this caller only aborts.
            If ReadCsvFile(strCsvFilename) = False Then
                GoTo ErrExit
            End If
        End If

        ' Conversion runs on the records from either input path. It may set s_bIXRALIN_Print for
        ' some entries even when it fails later.
        If ConvertTIFFFile() = False Then
            GoTo ErrExit
        End If

        ' The TIFF files printed by ConvertTIFFFile are deleted at ErrExit unless SendFAX returns
        ' True.
        bDeleteTiffFlg = False
        RetBool = SendFAX()
        If RetBool = True Then
            bDeleteTiffFlg = False
        Else
            bDeleteTiffFlg = True
        End If
        If bDeleteTiffFlg = False Then
            ' The count is s_lIXRALIN_Rec. Three valid records, for example, show " 3" before the
            ' message text.
            Result = MsgBox(Str(s_lIXRALIN_Rec) & " 件の送信命令ファイルを作成しました。", MsgBoxStyle.OkOnly, s_cstTITLE)
        End If

' The success path also reaches this label; files are deleted only when bDeleteTiffFlg is still
' True.
ErrExit:
        If bDeleteTiffFlg = True Then
            ' When the count is 0 this loop runs from 0 to -1 and does nothing.
            For I = 0 To s_lIXRALIN_Rec - 1
                ' Only entries with s_bIXRALIN_Print set have a TIFF file of their own; the other
                ' entries refer to the user's original documents, which are never deleted.
                If s_bIXRALIN_Print(I) = True Then
                    Kill(s_strIXRALIN_TIFFFile(I))
                End If
            Next I
        End If
        ' The wait cursor set at the start is cleared on every path, because all paths pass
        ' through ErrExit.
        Me.Cursor = System.Windows.Forms.Cursors.Default

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : キャンセルボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : キャンセルボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
    Private Sub CommandCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCancel.Click
		End
	End Sub
	'-------------------------------------------------------------------------------
	' 機能      : 入力ラジオボタンの選択イベント
	'
	' 返り値    : なし
	'
	' 機能説明  : 入力ラジオボタンが選択された時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
    Private Sub OptionINPUT_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionINPUT.CheckedChanged
        ' The handler fires both when this button becomes unchecked and when it becomes checked.
        ' Acting only when Checked is True means it switches mode once. Checked is read late-bound
        ' from the Object sender.
        If eventSender.Checked Then

            s_lSendMode = 0

            EnableContorols()

        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ＣＳＶ指定ラジオボタンの選択イベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ＣＳＶ指定ラジオボタンが選択された時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
    Private Sub OptionCSV_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionCSV.CheckedChanged
        If eventSender.Checked Then

            ' Mirrors OptionINPUT_CheckedChanged, setting CSV mode 1 and re-enabling the controls
            ' to match.
            s_lSendMode = 1

            EnableContorols()

        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ファイル１ボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ファイル１ボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
	Private Sub CommandDOC1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDOC1.Click

        Dim Ret As Integer

        ' Flags, size and initial directory keep the values from Form1_Load. The filter pairs a
        ' display name with a pattern, separated by Chr(0).
        s_ofnOPENFILE.lpstrTitle = "ファイル１"
        s_ofnOPENFILE.lpstrFilter = "すべてのファイル(*.*)" & Chr(0) & "*.*"
        ' Fresh null buffers stop the previous selection from carrying into this dialog.
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)

        Ret = GetOpenFileName(s_ofnOPENFILE)
        ' A zero return, from cancel or error, leaves the text box unchanged.
        If Ret > 0 Then
            TextDOC1.Text = s_ofnOPENFILE.lpstrFile
        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ファイル２ボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ファイル２ボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
	Private Sub CommandDOC2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDOC2.Click

        Dim Ret As Integer

        ' Same sequence as CommandDOC1_Click, filling TextDOC2.
        s_ofnOPENFILE.lpstrTitle = "ファイル２"
        s_ofnOPENFILE.lpstrFilter = "すべてのファイル(*.*)" & Chr(0) & "*.*"
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)

        Ret = GetOpenFileName(s_ofnOPENFILE)
        If Ret > 0 Then
            TextDOC2.Text = s_ofnOPENFILE.lpstrFile
        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ファイル３ボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ファイル３ボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
	Private Sub CommandDOC3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDOC3.Click

        Dim Ret As Integer

        ' Same sequence as CommandDOC1_Click, filling TextDOC3.
        s_ofnOPENFILE.lpstrTitle = "ファイル３"
        s_ofnOPENFILE.lpstrFilter = "すべてのファイル(*.*)" & Chr(0) & "*.*"
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)

        Ret = GetOpenFileName(s_ofnOPENFILE)
        If Ret > 0 Then
            TextDOC3.Text = s_ofnOPENFILE.lpstrFile
        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ファイル４ボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ファイル４ボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
	Private Sub CommandDOC4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandDOC4.Click

        Dim Ret As Integer

        ' Same sequence as CommandDOC1_Click, filling TextDOC4.
        s_ofnOPENFILE.lpstrTitle = "ファイル４"
        s_ofnOPENFILE.lpstrFilter = "すべてのファイル(*.*)" & Chr(0) & "*.*"
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)

        Ret = GetOpenFileName(s_ofnOPENFILE)
        If Ret > 0 Then
            TextDOC4.Text = s_ofnOPENFILE.lpstrFile
        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ＣＳＶファイルボタンのクリックイベント
	'
	' 返り値    : なし
	'
	' 機能説明  : ＣＳＶファイルボタンがクリックされた時に呼ばれる
	'
	' 備考      : 
	'-------------------------------------------------------------------------------
    Private Sub CommandCSV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CommandCSV.Click

        Dim Ret As Integer

        s_ofnOPENFILE.lpstrTitle = "CSVファイル"
        ' Unlike the document buttons, this filter offers only files matching *.CSV.
        s_ofnOPENFILE.lpstrFilter = "CSVファイル(*.CSV)" & Chr(0) & "*.CSV"
        s_ofnOPENFILE.lpstrFile = New String(CChar(vbNullChar), 256)
        s_ofnOPENFILE.lpstrFileTitle = New String(CChar(vbNullChar), 256)

        Ret = GetOpenFileName(s_ofnOPENFILE)
        If Ret > 0 Then
            TextCSV.Text = s_ofnOPENFILE.lpstrFile
        End If

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : コントロールの使用可／不可を設定する関数
	'
	' 返り値    : なし
	'
	' 機能説明  : コントロールの使用可／不可を設定する
	'
	' 備考      : なし
	'-------------------------------------------------------------------------------
	Private Sub EnableContorols()

        Dim bManualCtlFlg As Boolean
        Dim bCsvCtlFlg As Boolean

        ' Mode 0 enables every control of the four manual rows and disables the CSV controls. Any
        ' other mode value does the reverse.
        If s_lSendMode = 0 Then
            bManualCtlFlg = True
            bCsvCtlFlg = False
        Else
            bManualCtlFlg = False
            bCsvCtlFlg = True
        End If

        'コントロールの使用可／不可を設定
        LabelFAX1.Enabled = bManualCtlFlg
        TextFAX1.Enabled = bManualCtlFlg
        LabelDOC1.Enabled = bManualCtlFlg
        TextDOC1.Enabled = bManualCtlFlg
        CommandDOC1.Enabled = bManualCtlFlg
        LabelFAX2.Enabled = bManualCtlFlg
        TextFAX2.Enabled = bManualCtlFlg
        LabelDOC2.Enabled = bManualCtlFlg
        TextDOC2.Enabled = bManualCtlFlg
        CommandDOC2.Enabled = bManualCtlFlg
        LabelFAX3.Enabled = bManualCtlFlg
        TextFAX3.Enabled = bManualCtlFlg
        LabelDOC3.Enabled = bManualCtlFlg
        TextDOC3.Enabled = bManualCtlFlg
        CommandDOC3.Enabled = bManualCtlFlg
        LabelFAX4.Enabled = bManualCtlFlg
        TextFAX4.Enabled = bManualCtlFlg
        LabelDOC4.Enabled = bManualCtlFlg
        TextDOC4.Enabled = bManualCtlFlg
        CommandDOC4.Enabled = bManualCtlFlg

        TextCSV.Enabled = bCsvCtlFlg
        CommandCSV.Enabled = bCsvCtlFlg

    End Sub
	'-------------------------------------------------------------------------------
	' 機能      : ＣＳＶファイルを読み込む関数
	'
	' 返り値    : True/False
	'
	' 機能説明  : ＣＳＶファイルを読み込む
	'
	' 備考      : なし
	'-------------------------------------------------------------------------------
    Function ReadCsvFile(ByRef strCsvFile As String) As Boolean
        ' Appends one record per CSV line to the shared arrays, using the same validation as the
        ' manual rows. It returns True only when every line is valid and at least one record was
        ' added.
        Dim Result As Boolean
        Dim iNo As Integer
        Dim strIXRALIN_FAX_NUM As String
        Dim strIXRALIN_FILE As String

        ReadCsvFile = False

        ' ＣＳＶファイルをオープン
        iNo = 0
        ' File number 1 is fixed. The FileClose(1) after ErrExit releases it on every path that
        ' follows this open. The caller has already confirmed the file exists.
        FileOpen(1, strCsvFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default, 32000)
        Do While Not EOF(1)
            strIXRALIN_FAX_NUM = ""
            strIXRALIN_FILE = ""

            ' Input reads one comma-separated field per call, so each record must be exactly
            ' "number, document". A record with an extra field shifts the pairing for every record
            ' after it. A last record with no document field leaves strIXRALIN_FILE empty.
            Input(1, strIXRALIN_FAX_NUM)
            If Not EOF(1) Then Input(1, strIXRALIN_FILE)
            ' iNo counts records from 1, and the failing record is included in the message. For
            ' example, a bad third line reports " 3".
            iNo = iNo + 1

            ' Checks run in order: number present, document present, number characters valid,
            ' document exists. The first failure stops the read.
            If strIXRALIN_FAX_NUM = "" Then
                Result = MsgBox("CSVファイルの" & Str(iNo) & "番目のレコードでエラー: " & _
                    "FAX番号が指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If
            If strIXRALIN_FILE = "" Then
                Result = MsgBox("CSVファイルの" & Str(iNo) & "番目のレコードでエラー: " & _
                    "送信データが指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If
            If SUB_CheckFaxNum(strIXRALIN_FAX_NUM) = False Then  'FaxNum Check
                Result = MsgBox("CSVファイルの" & Str(iNo) & "番目のレコードでエラー: " & _
                    "FAX番号に不正な文字が含まれています。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If
            If Microsoft.VisualBasic.Dir(strIXRALIN_FILE) = "" Then
                Result = MsgBox("CSVファイルの" & Str(iNo) & "番目のレコードでエラー: " & _
                    "送信データが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                GoTo ErrExit
            End If

            ReDim Preserve s_strIXRALIN_FAX(s_lIXRALIN_Rec)
            ReDim Preserve s_strIXRALIN_DATA(s_lIXRALIN_Rec)
            ReDim Preserve s_bIXRALIN_Print(s_lIXRALIN_Rec)
            ReDim Preserve s_strIXRALIN_TIFFFile(s_lIXRALIN_Rec)
            s_strIXRALIN_FAX(s_lIXRALIN_Rec) = strIXRALIN_FAX_NUM
            s_strIXRALIN_DATA(s_lIXRALIN_Rec) = strIXRALIN_FILE
            s_bIXRALIN_Print(s_lIXRALIN_Rec) = False
            s_strIXRALIN_TIFFFile(s_lIXRALIN_Rec) = ""
            s_lIXRALIN_Rec = s_lIXRALIN_Rec + 1
        Loop

        ' An empty file reaches EOF at once, so the loop never runs and the count stays 0.
        If s_lIXRALIN_Rec = 0 Then
            Result = MsgBox("CSVファイルに有効なレコードが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
            GoTo ErrExit
        End If

        '全てOKなので、戻り値を True とする
        ReadCsvFile = True
ErrExit:
        ' ＣＳＶファイルをクローズ
        FileClose(1)
    End Function
	'-------------------------------------------------------------------------------
	' 機能      : ファイルをＴＩＦＦファイルに変換する関数
	'
	' 返り値    : True/False
	'
	' 機能説明  : ファイルをＴＩＦＦファイルに変換する
	'
	' 備考      : なし
	'-------------------------------------------------------------------------------
	Public Function ConvertTIFFFile() As Boolean

        ' Walks every record. Entries whose last four characters match one of eight extensions are
        ' used as they are; all others are printed through their file association to the fax
        ' printer driver, and the resulting TIFF path is recorded. Registry and printer changes
        ' happen only once, before the first printed entry, and ErrExit undoes them.
        Dim Result As Boolean
        Dim retBool As Boolean
        Dim lIXRALIN_RecCnt As Integer
        Dim strExt As String
        Dim iStatus As Integer
        Dim iSecCnt As Integer
        Dim strTmp As String
        Dim strnowPrinter As String
        Dim strCurrentPrinter As String
        Dim strTempPath As String
        Dim strOutFolder As String
        Dim strBackDocName As String
        Dim strBackOutFolder As String
        Dim lBackExecFlag As Integer
        Dim bBackFlg As Boolean
        Dim TopForm As Integer
        Dim WinClass As String

        Dim bPrinterFlg As Boolean

        ' retBool becomes True only after the loop finishes, so any GoTo ErrExit returns False.
        ConvertTIFFFile = False

        retBool = False
        bBackFlg = False
        bPrinterFlg = False

        For lIXRALIN_RecCnt = 0 To s_lIXRALIN_Rec - 1

            ' Only the last four characters are compared, ignoring case. For example, "memo.doc"
            ' gives ".doc", which matches none of the eight and is printed, while "scan.tif" gives
            ' ".tif", which matches ".TIF" and is sent as is.
            strExt = Microsoft.VisualBasic.Right(s_strIXRALIN_DATA(lIXRALIN_RecCnt), 4)
            If CompareString(strExt, ".TIF", True) <> 0 Then
                If CompareString(strExt, ".BMP", True) <> 0 Then
                    If CompareString(strExt, ".PCX", True) <> 0 Then
                        If CompareString(strExt, ".DCX", True) <> 0 Then
                            If CompareString(strExt, ".JPG", True) <> 0 Then
                                If CompareString(strExt, ".SFD", True) <> 0 Then
                                    If CompareString(strExt, ".SFE", True) <> 0 Then
                                        If CompareString(strExt, ".FAX", True) <> 0 Then

                                            ' bBackFlg turns True only when the OutFolder write
                                            ' succeeds, so this setup runs at most once per call.
                                            If bBackFlg = False Then

                                                strTempPath = ""
                                                strOutFolder = ""
                                                strBackDocName = ""
                                                strBackOutFolder = ""
                                                lBackExecFlag = 0

                                                ' Both fixed folders are created if Dir with the
                                                ' Directory attribute returns "" for them.
                                                strTempPath = "C:\IXRALINDat"
                                                If Microsoft.VisualBasic.Dir(strTempPath, _
                                                                    FileAttribute.Directory) = "" Then
                                                    MkDir(strTempPath)
                                                End If

                                                strOutFolder = "C:\IXRALINOutFolder"
                                                If Microsoft.VisualBasic.Dir(strOutFolder, _
                                                                    FileAttribute.Directory) = "" Then
                                                    MkDir(strOutFolder)
                                                End If

                                                ' The current values are saved before they are
                                                ' overwritten, so ErrExit can write them back.
                                                strBackOutFolder = SFCSENV_GetSvcRegPathString("OutFolder", "")
                                                strBackDocName = SFCSENV_GetSvcRegString("DocName", "")
                                                lBackExecFlag = SFCSENV_GetSvcRegInt("ExecFlag", 0)

                                                ' Whether the OutFolder write succeeded decides
                                                ' whether the other two values are written. A
                                                ' failure is reported as missing administrator
                                                ' rights and aborts the conversion.
                                                bBackFlg = SFCSENV_WriteSvcRegPathString("OutFolder", strOutFolder)
                                                If bBackFlg = True Then
                                                    SFCSENV_WriteSvcRegString("DocName", IXRALIN_DOCNAME)
                                                    ' ExecFlag must be 0 here; otherwise SetupPrinter
                                                    ' fails with SFCSPRINTER_ERR_REG_ExecFlag.
                                                    SFCSENV_WriteRegInt("ExecFlag", 0)
                                                End If
                                                If bBackFlg = False Then
                                                    Result = MsgBox("このプログラムは一時的にSTARFAXの動作設定レジストリを書き換える為、" & vbCrLf & _
                                                                "管理者権限がない場合、実行できません", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                                                    GoTo ErrExit
                                                End If

                                            End If

                                            ' bPrinterFlg is set only when the default printer was
                                            ' actually changed, so ErrExit restores it only then.
                                            ' If the fax printer is already the default, this
                                            ' block simply runs again for the next printed entry.
                                            If bPrinterFlg = False Then

                                                'STARFAXというプリンタが標準になっていない場合は、変更する処理を追加する。
                                                strCurrentPrinter = PRN_strCurrentPrinter()
                                                ' The printer name is taken as the text before the
                                                ' first comma of PRN_strCurrentPrinter's result, or
                                                ' the whole result when it has no comma.
                                                strnowPrinter = Microsoft.VisualBasic.Left(strCurrentPrinter, InStr(strCurrentPrinter & ",", ",") - 1)
                                                ' The match against the fax engine's printer name is
                                                ' exact and case-sensitive.
                                                If strnowPrinter <> "MEGASOFT STARFAX Engine" Then
                                                    PRN_iChangeCurrentPrinter("MEGASOFT STARFAX Engine", True)
                                                    bPrinterFlg = True
                                                End If


                                            End If

                                            ' SetupPrinter is called again for each printed
                                            ' document, before ShellExecute, so that the printer
                                            ' driver writes that document's TIFF into strTempPath.
                                            ' SFCSPRINTER_ERR_REG_SameOutFolder shows that the
                                            ' driver's output folder must differ from this folder,
                                            ' which is why two separate folders are created above.
                                            iStatus = SFCSSendFax1.SetupPrinter(strTempPath, "")
                                            ' Each known status gets its own message. Any other
                                            ' non-success status aborts without a message.
                                            If iStatus <> SFCSPRINTER_SUCCESS Then
                                                If iStatus = SFCSPRINTER_ERR_PARAM_Folder Then
                                                    Result = MsgBox("パラメータエラー: TIFFファイルを作成するフォルダが指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_PARAM_NoFolder Then
                                                    Result = MsgBox("パラメータエラー: TIFFファイルを作成するフォルダが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_REG_ExecFlag Then
                                                    Result = MsgBox("プリンタドライバ動作設定値(レジストリ)エラー:" & vbCrLf & _
                                                        "このメソッドを正常に動作させるには、プログラム実行フラグを0にする必要があります。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_REG_OutFolder Then
                                                    Result = MsgBox("プリンタドライバ動作設定値(レジストリ)エラー:" & vbCrLf & _
                                                        "このメソッドを正常に動作させるには、ファイル出力フォルダを指定する必要があります。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_REG_NoOutFolder Then
                                                    Result = MsgBox("プリンタドライバ動作設定値(レジストリ)エラー:" & vbCrLf & _
                                                        "ファイル出力フォルダに指定されているフォルダが存在しません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_REG_SameOutFolder Then
                                                    Result = MsgBox("プリンタドライバ動作設定値(レジストリ)エラー:" & vbCrLf & _
                                                        "ファイル出力フォルダに指定されているフォルダと" & vbCrLf & _
                                                        "TIFFファイルを作成するフォルダが同じです。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                If iStatus = SFCSPRINTER_ERR_REG_ClsOutFolder Then
                                                    Result = MsgBox("プリンタドライバ動作設定値(レジストリ)エラー:" & vbCrLf & _
                                                        "ファイル出力フォルダ内のクリアに失敗しました。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                                                End If
                                                GoTo ErrExit
                                            End If

                                            ' Pending window messages are processed before the
                                            ' print request is issued.
                                            Application.DoEvents()

                                            ' For a .PDF file, any open window of class WinClass
                                            ' is sent WM_CLOSE first. The code then waits 2
                                            ' seconds, processing messages before and after the
                                            ' wait.
                                            If CompareString(strExt, ".PDF", True) = 0 Then
                                                WinClass = "AcrobatSDIWindow"
                                                ' Mono cannot pass Nothing as a String of a Declare,
                                                ' so "" stands for any window name.
                                                TopForm = FindWindow(WinClass, "")
                                                If TopForm <> 0 Then
                                                    PostMessage(TopForm, WM_CLOSE, 0, 0)

                                                    Application.DoEvents()
                                                    Sleep(2000)
                                                    Application.DoEvents()

                                                End If
                                            End If

                                            ' ShellExecute returns a value greater than 32 on
                                            ' success, so 32 or below is treated as failure.
                                            ' The "print" verb prints through whichever program is
                                            ' associated with the file type, and a show command of
                                            ' 0 keeps its window hidden. "" stands for no
                                            ' parameters, as Mono cannot pass Nothing here.
                                            iStatus = ShellExecute(0, "print", s_strIXRALIN_DATA(lIXRALIN_RecCnt), "", "", 0)
                                            If iStatus <= 32 Then
                                                Result = MsgBox("関連付けによるファイルの印刷処理に失敗しました。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                                                GoTo ErrExit
                                            End If

                                            ' Polls up to 30 times, 2 seconds apart, so it waits
                                            ' about 60 seconds at most. "NG" means setup was not
                                            ' done, another non-empty string is the TIFF path, and
                                            ' "" means the TIFF is not ready yet.
                                            For iSecCnt = 1 To 30
                                                strTmp = SFCSSendFax1.TerminatePrinter()
                                                If strTmp = "NG" Then
                                                    Result = MsgBox("SetupPrinterメソッドが呼ばれていない、または、正常に終了していません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                                                    GoTo ErrExit
                                                ElseIf strTmp <> "" Then
                                                    s_bIXRALIN_Print(lIXRALIN_RecCnt) = True
                                                    s_strIXRALIN_TIFFFile(lIXRALIN_RecCnt) = strTmp
                                                    Exit For
                                                Else
                                                    Call Sleep(2000)
                                                End If
                                            Next iSecCnt
                                            ' The flag is still False only when all 30 polls
                                            ' returned "".
                                            If s_bIXRALIN_Print(lIXRALIN_RecCnt) = False Then
                                                Result = MsgBox("印刷処理でタイムアウトしました。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                                                GoTo ErrExit
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next lIXRALIN_RecCnt

        retBool = True

ErrExit:

        ' The saved full printer string is passed back, not just the part before the comma used
        ' for the comparison.
        If bPrinterFlg = True Then
            PRN_iChangeCurrentPrinter(strCurrentPrinter, False)
        End If

        ' The saved registry values are written back on both success and failure. Clearing the
        ' flag prevents a second restore.
        If bBackFlg = True Then
            SFCSENV_WriteSvcRegString("OutFolder", strBackOutFolder)
            SFCSENV_WriteSvcRegString("DocName", strBackDocName)
            SFCSENV_WriteRegInt("ExecFlag", lBackExecFlag)

            bBackFlg = False
        End If

        ConvertTIFFFile = retBool

    End Function
	'-------------------------------------------------------------------------------
	' 機能      : 文字列を比較する関数
	'
	' 返り値    : 0   st1 = st2
	'             1   st1 > st2
	'            -1   st1 < st2
	'
	' 機能説明  : 文字列を比較する
	'
	' 備考      : なし
	'-------------------------------------------------------------------------------
	Function CompareString(ByVal st1 As String, ByVal st2 As String, Optional ByVal bIgnore As Boolean = True) As Short

		' With bIgnore True both strings are lowercased first, so ".tif" compared with ".TIF"
		' returns 0.
		If bIgnore = True Then
			st1 = LCase(st1)
			st2 = LCase(st2)
		End If
		
		' The relational comparison follows the module's Option Compare setting. For example, "b"
		' against "a" returns 1.
		If st1 = st2 Then
			CompareString = 0
		ElseIf st1 > st2 Then 
			CompareString = 1
		Else
			CompareString = -1
		End If
		
	End Function
	'-------------------------------------------------------------------------------
	' 機能      : ＦＡＸを送信する関数
	'
	' 返り値    : True/False
	'
	' 機能説明  : ＦＡＸを送信する
	'
	' 備考      : なし
	'-------------------------------------------------------------------------------
	Public Function SendFAX() As Boolean

		Dim retBool As Boolean
		Dim ArryCntN As Integer
		Dim retAddSendInfo As Integer
		Dim retAddDocInfo As Integer
		Dim retMakeSendMission As Integer
		
		' With zero records the loop never runs and the function returns False. Otherwise retBool
		' turns True after each successful order and False on the first failure, which also ends
		' the loop.
		retBool = False
		
		For ArryCntN = 0 To s_lIXRALIN_Rec - 1
			
			' Sender and document info are reset on each pass, so every send order carries exactly
			' one recipient and one document. Orders created before a failing record remain in
			' place, but any failure makes the function return False.
			SFCSSendFax1.ResetSendInfo()
			' Only the fax number is supplied; every other field is an empty string or 0.
			retAddSendInfo = SFCSSendFax1.AddSendInfo(s_strIXRALIN_FAX(ArryCntN), "", "", "", "", "", "", "", "", "", "", "", 0, 0, 0)
			If retAddSendInfo <> SFCSSENDFAX_SUCCESS Then
                MsgBox("相手先設定において、メモリエラーが発生しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                retBool = False
                Exit For
            End If
			
			SFCSSendFax1.ResetDocInfo()
			
			' A printed entry sends its TIFF, and any other entry sends the user's original file.
			If s_bIXRALIN_Print(ArryCntN) = True Then
				retAddDocInfo = SFCSSendFax1.AddDocInfo(s_strIXRALIN_TIFFFile(ArryCntN))
			Else
				retAddDocInfo = SFCSSendFax1.AddDocInfo(s_strIXRALIN_DATA(ArryCntN))
			End If
			If retAddDocInfo <> SFCSSENDFAX_SUCCESS Then
                MsgBox("送信原稿設定において、メモリエラーが発生しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, s_cstTITLE)
                retBool = False
                Exit For
            End If
			
			' A TIFF produced by the printer driver is marked to be deleted with the order; a file
			' that the user supplied is kept.
			If s_bIXRALIN_Print(ArryCntN) = True Then
				SFCSSendFax1.SetDocInfoParam(SFCSSENDFAX_DOCPAPAME_DELETE)
			Else
				SFCSSendFax1.SetDocInfoParam(SFCSSENDFAX_DOCPAPAME_NO)
			End If
			
			' All four MakeSendMission arguments are empty strings. A success return here means
			' one send order was created for this record.
			retMakeSendMission = SFCSSendFax1.MakeSendMission("", "", "", "")
			If retMakeSendMission = SFCSSENDFAX_SUCCESS Then
				retBool = True
			Else
				
				' Each known error code shows its own message. An unknown code ends the loop
				' without a message.
				If retMakeSendMission = SFCSSENDFAX_ERR_NoMisFolder Then
                    MsgBox("送信命令フォルダが存在しません", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_GetMisFolder Then
                    MsgBox("送信命令フォルダの取得に失敗しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_GetTempFolder Then
                    MsgBox("一時フォルダの取得に失敗しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_GetTempFile Then
                    MsgBox("一時ファイルの取得に失敗しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_MakeMisName Then
                    MsgBox("送信命令ファイル名の作成に失敗しました", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_INFO Then
                    MsgBox("パラメータエラー: 送信命令ファイル作成情報が指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_SENDNUM Then
                    MsgBox("パラメータエラー: 相手先数の指定が 0 です。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_SENDINFO Then
                    MsgBox("パラメータエラー: 相手先情報が指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_FAX Then
                    MsgBox("パラメータエラー: FAX番号が指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_DOCorCOVER Then
                    MsgBox("パラメータエラー: 送信原稿ファイル、送付状ファイルが、ともに指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
				If retMakeSendMission = SFCSSENDFAX_ERR_PARAM_DOCNAME Then
                    MsgBox("パラメータエラー: 送信原稿ファイル名が指定されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, s_cstTITLE)
                End If
				
                retBool = False
				
				Exit For
				
			End If
			
		Next ArryCntN
		
        SendFAX = retBool
		
	End Function
	'----------------------------------------------------------
	' 機能： FAX番号チェック
	' 戻値： True:正常 False:異常
	' 機能詳細：FAX番号に使用可能な文字かチェックする
	' 備考：
	'----------------------------------------------------------
	Function SUB_CheckFaxNum(ByVal strFax As String) As Boolean

        ' The result starts True, so an empty number passes because the loop never runs. For
        ' example, "03-1234-5678" passes, while "03 1234" fails at the space, the third character.
        Dim Chk_Digit As Short

        '戻り値初期化
        SUB_CheckFaxNum = True

		'FAX番号に使用できる文字かチェックする
        For Chk_Digit = 1 To Len(strFax)
			
			' Digits and the listed punctuation and letters t, d, a, b and c in either case are
			' accepted. Any other character ends the scan with False.
			Select Case Mid(strFax, Chk_Digit, 1)
				
				Case "0", "1", "2", "3", "4", "5", "6", "7", "8", "9"
					
				Case ",", "-", "+", "*", "(", ")", "#", "t", "T", "d", "D", "a", "A", "b", "B", "c", "C" ' !#臨時FAXで使用できる文字を追加	
					
				Case Else
					
					'FAXに使用不可の文字があったので、エラーとする
					SUB_CheckFaxNum = False
					Exit For
					
			End Select
			
		Next 
		
	End Function

    ''' <summary>
    ''' GetOpenFileName receives this structure ByRef, so its field order and types form the layout
    ''' the API reads. Form1_Load stores Len of this structure in lStructSize.
    ''' </summary>
    Private Structure OPENFILENAME
        Dim lStructSize As Integer
        Dim hwndOwner As Integer
        Dim hInstance As Integer
        Dim lpstrFilter As String
        Dim lpstrCustomFilter As String
        Dim nMaxCustFilter As Integer
        Dim nFilterIndex As Integer
        Dim lpstrFile As String
        Dim nMaxFile As Integer
        Dim lpstrFileTitle As String
        Dim nMaxFileTitle As Integer
        Dim lpstrInitialDir As String
        Dim lpstrTitle As String
        Dim flags As Integer
        Dim nFileOffset As Short
        Dim nFileExtension As Short
        Dim lpstrDefExt As String
        Dim lCustData As Integer
        Dim lpfnHook As Integer
        Dim lpTemplateName As String
    End Structure
End Class
