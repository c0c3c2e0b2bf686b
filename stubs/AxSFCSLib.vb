' Stand-in for the fax package's ActiveX controls SFCSEnv and SFCSSendFax, which cannot be had
' here: plain Windows Forms controls with the members that Form1 calls. They work on the fax
' package's settings under HKEY_LOCAL_MACHINE\Software\TALVINO\SfCs, read and written through
' ApiPrtCtrl.vb, and on the folders those settings name.
Imports System.IO

Namespace AxSFCSLib

    ''' <summary>
    ''' What the designer sets on either control.
    ''' </summary>
    Public MustInherit Class AxSFCSControl
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Property OcxState As AxHost.State

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' The folder of an SFCSENV_SMODE_* mode, under the control folder; "" when the control
        ''' folder is not in the settings.
        ''' </summary>
        Friend Shared Function SubFolder(ByVal iMode As Short) As String
            Dim strSubFolders() As String = {"SendMis", "RecvInfo", "SendInfo", "QueInfo", "RecvDelMis", "SendDelMis", _
                "QueDelMis", "PrtMis", "EmsMis", "RecvAddNoti", "SendAddNoti", "RecvDelNoti", "SendDelNoti"}
            Dim strCtrl As String = SFCSENV_GetSvcRegPathString("CtrlFolder", "")
            If strCtrl = "" Then Return ""
            Return Path.Combine(strCtrl, strSubFolders(iMode))
        End Function
    End Class

    Public Class AxSFCSEnv
        Inherits AxSFCSControl

        ''' <summary>
        ''' Checks the install, control and data folders that the settings name.
        ''' </summary>
        Public Function CheckInstall() As Short
            Dim strKeys() As String = {"InstallFolder", "CtrlFolder", "DataFolder"}
            Dim iNoReg() As Short = {SFCSENV_ERR_NoRegInstall, SFCSENV_ERR_NoRegCtrl, SFCSENV_ERR_NoRegData}
            Dim iNoFolder() As Short = {SFCSENV_ERR_NoInstall, SFCSENV_ERR_NoCtrl, SFCSENV_ERR_NoData}
            For i As Integer = 0 To 2
                Dim strFolder As String = SFCSENV_GetSvcRegPathString(strKeys(i), "")
                If strFolder = "" Then Return iNoReg(i)
                If Not Directory.Exists(strFolder) Then Return iNoFolder(i)
            Next
            Return SFCSENV_SUCCESS
        End Function

        Public Function CheckSubFolder(ByVal iMode As Short) As Short
            If iMode < SFCSENV_SMODE_SENDMIS Or iMode > SFCSENV_SMODE_SENDDELNOTI Then Return SFCSENV_ERR_PARAM_MODE
            If Not Directory.Exists(SubFolder(iMode)) Then Return SFCSENV_ERR_NoFolder
            Return SFCSENV_SUCCESS
        End Function

        ''' <summary>
        ''' The running state that the fax package records in its settings.
        ''' </summary>
        Public Function CheckServiceStatus() As Short
            Return CShort(SFCSENV_GetSvcRegInt("ServiceStatus", SFCSENV_SERVICE_STOP))
        End Function
    End Class

    Public Class AxSFCSSendFax
        Inherits AxSFCSControl

        ' One order: its recipients (FAX number, 11 strings, 3 numbers), documents and parameter.
        Private m_SendInfo As New List(Of Object())
        Private m_DocInfo As New List(Of String)
        Private m_iDocParam As Short
        ' The folder and name that SetupPrinter was given; "" until it succeeds.
        Private m_strTiffFolder As String = ""
        Private m_strTiffName As String = ""

        Public Sub ResetSendInfo()
            m_SendInfo.Clear()
        End Sub

        Public Function AddSendInfo(ByVal strFax As String, ByVal strInfo1 As String, ByVal strInfo2 As String, _
                ByVal strInfo3 As String, ByVal strInfo4 As String, ByVal strInfo5 As String, ByVal strInfo6 As String, _
                ByVal strInfo7 As String, ByVal strInfo8 As String, ByVal strInfo9 As String, ByVal strInfo10 As String, _
                ByVal strInfo11 As String, ByVal lInfo1 As Integer, ByVal lInfo2 As Integer, ByVal lInfo3 As Integer) As Short
            m_SendInfo.Add(New Object() {strFax, strInfo1, strInfo2, strInfo3, strInfo4, strInfo5, strInfo6, _
                strInfo7, strInfo8, strInfo9, strInfo10, strInfo11, lInfo1, lInfo2, lInfo3})
            Return SFCSSENDFAX_SUCCESS
        End Function

        Public Sub ResetDocInfo()
            m_DocInfo.Clear()
            m_iDocParam = SFCSSENDFAX_DOCPAPAME_NO
        End Sub

        Public Function AddDocInfo(ByVal strFile As String) As Short
            m_DocInfo.Add(strFile)
            Return SFCSSENDFAX_SUCCESS
        End Function

        Public Sub SetDocInfoParam(ByVal iParam As Short)
            m_iDocParam = iParam
        End Sub

        ''' <summary>
        ''' Writes the order collected so far as one new file in the send-order folder.
        ''' </summary>
        Public Function MakeSendMission(ByVal strParam1 As String, ByVal strParam2 As String, _
                ByVal strParam3 As String, ByVal strParam4 As String) As Short
            If m_SendInfo.Count = 0 And m_DocInfo.Count = 0 Then Return SFCSSENDFAX_ERR_PARAM_INFO
            If m_SendInfo.Count = 0 Then Return SFCSSENDFAX_ERR_PARAM_SENDNUM
            For Each vInfo As Object() In m_SendInfo
                If Array.TrueForAll(vInfo, Function(v) CStr(v) = "" Or CStr(v) = "0") Then Return SFCSSENDFAX_ERR_PARAM_SENDINFO
                If CStr(vInfo(0)) = "" Then Return SFCSSENDFAX_ERR_PARAM_FAX
            Next
            If m_DocInfo.Count = 0 Then Return SFCSSENDFAX_ERR_PARAM_DOCorCOVER
            If m_DocInfo.Contains("") Then Return SFCSSENDFAX_ERR_PARAM_DOCNAME

            Dim strMisFolder As String = SubFolder(SFCSENV_SMODE_SENDMIS)
            If strMisFolder = "" Then Return SFCSSENDFAX_ERR_GetMisFolder
            If Not Directory.Exists(strMisFolder) Then Return SFCSSENDFAX_ERR_NoMisFolder
            If Not Directory.Exists(Path.GetTempPath()) Then Return SFCSSENDFAX_ERR_GetTempFolder
            Dim strName As String = ""
            For i As Integer = 0 To 999
                strName = Path.Combine(strMisFolder, Now.ToString("yyyyMMddHHmmss") & i.ToString("000") & ".mis")
                If Not File.Exists(strName) Then Exit For
                strName = ""
            Next
            If strName = "" Then Return SFCSSENDFAX_ERR_MakeMisName
            Dim strTemp As String
            Try
                strTemp = Path.GetTempFileName()
            Catch ex As IOException
                Return SFCSSENDFAX_ERR_GetTempFile
            End Try

            Dim sb As New System.Text.StringBuilder()
            sb.AppendLine("[Mission]")
            sb.AppendLine("Param1=" & strParam1 & vbLf & "Param2=" & strParam2 & vbLf & "Param3=" & strParam3 & vbLf & "Param4=" & strParam4)
            sb.AppendLine("DocParam=" & m_iDocParam)
            For n As Integer = 1 To m_SendInfo.Count
                sb.AppendLine("[Send" & n & "]")
                sb.AppendLine("Fax=" & CStr(m_SendInfo(n - 1)(0)))
                For i As Integer = 1 To 14
                    sb.AppendLine("Info" & i & "=" & CStr(m_SendInfo(n - 1)(i)))
                Next
            Next
            For n As Integer = 1 To m_DocInfo.Count
                sb.AppendLine("[Doc" & n & "]")
                sb.AppendLine("File=" & m_DocInfo(n - 1))
            Next
            File.WriteAllText(strTemp, sb.ToString())
            File.Move(strTemp, strName)
            Return SFCSSENDFAX_SUCCESS
        End Function

        ''' <summary>
        ''' Checks the printer driver's settings and clears its earlier output, so that the next
        ''' document printed to the fax printer can be taken into strFolder by TerminatePrinter.
        ''' </summary>
        Public Function SetupPrinter(ByVal strFolder As String, ByVal strName As String) As Short
            m_strTiffFolder = ""
            If strFolder = "" Then Return SFCSPRINTER_ERR_PARAM_Folder
            If Not Directory.Exists(strFolder) Then Return SFCSPRINTER_ERR_PARAM_NoFolder
            If SFCSENV_GetSvcRegInt("ExecFlag", 1) <> 0 Then Return SFCSPRINTER_ERR_REG_ExecFlag
            Dim strOutFolder As String = SFCSENV_GetSvcRegPathString("OutFolder", "")
            If strOutFolder = "" Then Return SFCSPRINTER_ERR_REG_OutFolder
            If Not Directory.Exists(strOutFolder) Then Return SFCSPRINTER_ERR_REG_NoOutFolder
            If String.Compare(strOutFolder, strFolder, True) = 0 Then Return SFCSPRINTER_ERR_REG_SameOutFolder
            Try
                For Each strOld As String In PrintedFiles(strOutFolder)
                    File.Delete(strOld)
                Next
            Catch ex As Exception When TypeOf ex Is IOException Or TypeOf ex Is UnauthorizedAccessException
                Return SFCSPRINTER_ERR_REG_ClsOutFolder
            End Try
            m_strTiffFolder = strFolder
            m_strTiffName = strName
            Return SFCSPRINTER_SUCCESS
        End Function

        ''' <summary>
        ''' "NG" before a successful SetupPrinter, "" while the driver's output is not there yet,
        ''' else the full path of the output, moved into SetupPrinter's folder.
        ''' </summary>
        Public Function TerminatePrinter() As String
            If m_strTiffFolder = "" Then Return "NG"
            Dim strPrinted() As String = PrintedFiles(SFCSENV_GetSvcRegPathString("OutFolder", ""))
            If strPrinted.Length = 0 Then Return ""
            Dim strName As String = m_strTiffName
            If strName = "" Then strName = Path.GetFileName(strPrinted(0))
            Dim strTiff As String = Path.Combine(m_strTiffFolder, strName)
            File.Move(strPrinted(0), strTiff)
            m_strTiffFolder = ""
            Return strTiff
        End Function

        ''' <summary>
        ''' The driver's output in strOutFolder: the files whose names begin with DocName.
        ''' </summary>
        Private Shared Function PrintedFiles(ByVal strOutFolder As String) As String()
            Return Directory.GetFiles(strOutFolder, SFCSENV_GetSvcRegString("DocName", "") & "*")
        End Function
    End Class

End Namespace
