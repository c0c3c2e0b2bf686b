''' <summary>
''' Checks that a document row's browse button puts the file picked in the zenity dialog into that
''' row's text box, and leaves the text unchanged when the dialog is cancelled. It does this by
''' putting a fake zenity first on PATH.
''' </summary>
Public Class ChooserTests

    ''' <summary>
    ''' Puts a zenity first on PATH that answers as a user would: it records what it was asked
    ''' and picks strAnswer, or cancels when that is Nothing.
    ''' </summary>
    Private Shared Sub FakeZenity(ByVal strFolder As String, ByVal strAnswer As String)
        Dim strScript As String = Path.Combine(strFolder, "zenity")
        ' The script writes each argument on its own line into a file named asked, so the test can
        ' find the title it was given. A cancel is a nonzero exit with no output.
        File.WriteAllText(strScript, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > " & Path.Combine(strFolder, "asked") & vbLf &
            If(strAnswer Is Nothing, "exit 1", "echo '" & strAnswer & "'") & vbLf)
        Process.Start("chmod", "+x " & strScript).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", strFolder & ":" & Environment.GetEnvironmentVariable("PATH"))
    End Sub

    <Fact>
    Public Sub DocumentButtonFillsItsRowWithThePickedFile()
        Dim strFolder As String = NewWorkFolder()
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        Try
            FakeZenity(strFolder, "/home/user/見積書.pdf")
            Using form As Form1 = OpenForm()
                form.CommandDOC3.PerformClick()
                Assert.Equal("/home/user/見積書.pdf", form.TextDOC3.Text)
                Assert.Contains("--title=ファイル３", File.ReadAllLines(Path.Combine(strFolder, "asked")))
                FakeZenity(strFolder, Nothing)
                form.CommandDOC3.PerformClick()
                Assert.Equal("/home/user/見積書.pdf", form.TextDOC3.Text)
            End Using
        Finally
            ' FakeZenity prepends to PATH, so the old value is put back here even if an assertion
            ' fails.
            Environment.SetEnvironmentVariable("PATH", strPath)
        End Try
    End Sub

End Class
