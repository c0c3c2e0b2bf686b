<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens Form1 in this process, where OpenForm closes and collects any message boxes the start
''' checks show.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WindowOpensWhenTheFaxPackageIsSetUp()
        NewWorkFolder()
        Dim messages As List(Of String) = Nothing
        Using form As Form1 = OpenForm(messages)
            ' The seeded settings name existing folders and record the service as running, so no
            ' box is shown.
            Assert.Empty(messages)
            Assert.True(form.Visible)
            Assert.True(form.OptionINPUT.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub StoppedServiceWarnsAndTheWindowStillOpens()
        NewWorkFolder()
        ' Rewriting the seeded ServiceStatus to 0 changes what CheckServiceStatus returns. That
        ' only warns and does not end the program.
        File.WriteAllText("registry.txt", File.ReadAllText("registry.txt").Replace("ServiceStatus=dword:1", "ServiceStatus=dword:0"))
        Dim messages As List(Of String) = Nothing
        Using form As Form1 = OpenForm(messages)
            Assert.Equal(1, messages.Count)
            Assert.StartsWith("STARFAX が動作していないので", messages(0))
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingModeDisablesTheOtherModesControls()
        NewWorkFolder()
        Using form As Form1 = OpenForm()
            Assert.True(form.TextFAX1.Enabled)
            Assert.False(form.TextCSV.Enabled)
            form.OptionCSV.Checked = True
            Assert.False(form.TextFAX1.Enabled)
            ' CSV mode disables the row buttons too, not only the row text boxes.
            Assert.False(form.CommandDOC4.Enabled)
            Assert.True(form.TextCSV.Enabled)
            Assert.True(form.CommandCSV.Enabled)
            form.OptionINPUT.Checked = True
            Assert.True(form.TextDOC2.Enabled)
            Assert.False(form.CommandCSV.Enabled)
        End Using
    End Sub

End Class

''' <summary>
''' These paths end the program, so each test runs it as a separate process and waits up to 20
''' seconds for it to exit.
''' </summary>
Public Class EndTests

    <Fact>
    Public Sub CancelEndsTheProgram()
        NewWorkFolder()
        Using program As Process = StartProgram()
            Assert.True(ClickWindowNamed("キャンセル"))
            Assert.True(program.WaitForExit(20000))
        End Using
    End Sub

    <Theory>
    <InlineData("SfCs/Install")>
    <InlineData("SfCs/Ctrl/SendMis")>
    Public Sub MissingFaxFolderShowsAnErrorAndEndsTheProgram(ByVal strFolder As String)
        NewWorkFolder()
        ' A missing install folder fails CheckInstall and a missing SendMis folder fails
        ' CheckSubFolder. Either shows a box with OK and then ends the program.
        Directory.Delete(strFolder)
        Using program As Process = StartProgram()
            Assert.True(ClickWindowNamed("OK"))
            Assert.True(program.WaitForExit(20000))
        End Using
    End Sub

End Class
