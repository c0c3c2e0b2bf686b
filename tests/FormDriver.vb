Imports System.Reflection

''' <summary>
''' Runs Form1 as the program does: in a work folder of its own that holds the seeded registry,
''' profile and fax folders, as the README's start command makes it, answering each message box.
''' </summary>
Module FormDriver

    ''' <summary>
    ''' Makes a new work folder and makes it the current folder, where the Windows stand-in keeps
    ''' its registry and profile.
    ''' </summary>
    Function NewWorkFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        For Each strSub As String In {"SfCs/Install", "SfCs/Ctrl/SendMis", "SfCs/Data/Print"}
            Directory.CreateDirectory(Path.Combine(strFolder, strSub))
        Next
        For Each strSeed As String In Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "seed"))
            File.Copy(strSeed, Path.Combine(strFolder, Path.GetFileName(strSeed)))
        Next
        Environment.CurrentDirectory = strFolder
        Return strFolder
    End Function

    ''' <summary>
    ''' Runs action, closing each message box that it shows; returns their texts.
    ''' </summary>
    Function Answering(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If box.GetType().Name = "MessageBoxForm" Then
                        texts.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            action()
            Application.DoEvents()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Opens Form1 as Form1.Main does; messages holds what its start checks showed.
    ''' </summary>
    Function OpenForm(Optional ByRef messages As List(Of String) = Nothing) As Form1
        Dim form As New Form1()
        messages = Answering(AddressOf form.Show)
        Return form
    End Function

End Module

''' <summary>
''' Runs the program in a process of its own, for the jobs that end it with End, and clicks its
''' windows with xdotool on the test's display.
''' </summary>
Module ProgramProcess

    Function StartProgram() As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ZenveTor.exe") & """")
        info.UseShellExecute = False
        info.WorkingDirectory = Environment.CurrentDirectory
        Return Process.Start(info)
    End Function

    Private Function Xdotool(ByVal strArgs As String) As String
        Dim info As New ProcessStartInfo("xdotool", strArgs)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Using tool As Process = Process.Start(info)
            Dim strOut As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return strOut.Trim()
        End Using
    End Function

    ''' <summary>
    ''' Clicks the first window (a form or a control) whose title is strName, once one is shown;
    ''' False when none is shown within 20 seconds.
    ''' </summary>
    Function ClickWindowNamed(ByVal strName As String) As Boolean
        ' The forms that tests closed in this process leave the display only when it is flushed.
        Application.DoEvents()
        For i As Integer = 1 To 40
            For Each strId As String In Xdotool("search --onlyvisible --name .").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If Xdotool("getwindowname " & strId) = strName Then
                    Xdotool("mousemove --window " & strId & " 5 5 click 1")
                    Return True
                End If
            Next
            Threading.Thread.Sleep(500)
        Next
        Return False
    End Function

End Module
