''' <summary>
''' Checks two printer helpers against the work folder's files. Switching to a printer that is not
''' listed returns -1 and leaves win.ini unchanged. A file held open with FileShare.None reads as
''' unreadable.
''' </summary>
Public Class PrinterTests

    <Fact>
    Public Sub PrinterMissingFromDevicesIsNotMadeTheDefault()
        NewWorkFolder()
        Dim strProfile As String = File.ReadAllText("win.ini")
        Assert.Equal(-1, PRN_iChangeCurrentPrinter("No Such Printer", True))
        Assert.Equal(strProfile, File.ReadAllText("win.ini"))
    End Sub

    <Fact>
    Public Sub LockedOutputFileIsNotReadable()
        NewWorkFolder()
        File.WriteAllText("IXRALIN.tif", "page")
        Assert.True(SUB_CheckReadFile("IXRALIN.tif"))
        Using stream As New FileStream("IXRALIN.tif", FileMode.Open, FileAccess.Read, FileShare.None)
            Assert.False(SUB_CheckReadFile("IXRALIN.tif"))
        End Using
    End Sub

End Class
