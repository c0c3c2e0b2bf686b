''' <summary>
''' Checks the settings helpers on the registry file kept in the work folder. A path setting loses
''' one trailing backslash when read as a path but keeps it when read as a string. A missing value,
''' or a 250-character one, gives the caller's default.
''' </summary>
Public Class RegistryTests

    <Fact>
    Public Sub PathSettingLosesOneTrailingBackslash()
        NewWorkFolder()
        Assert.True(SFCSENV_WriteSvcRegPathString("OutFolder", "C:\Fax\Out\"))
        Assert.Equal("C:\Fax\Out", SFCSENV_GetSvcRegPathString("OutFolder", ""))
        Assert.Equal("C:\Fax\Out\", SFCSENV_GetSvcRegString("OutFolder", ""))
        Assert.Equal("D:\Spool", SFCSENV_GetSvcRegPathString("SpoolFolder", "D:\Spool\"))
    End Sub

    <Fact>
    Public Sub MissingOrOverlongSettingGivesTheDefault()
        NewWorkFolder()
        Assert.Equal("none", SFCSENV_GetSvcRegString("NoSuchValue", "none"))
        Assert.Equal(7, SFCSENV_GetSvcRegInt("NoSuchValue", 7))
        SFCSENV_WriteSvcRegString("DocName", New String("x"c, 250))
        Assert.Equal("none", SFCSENV_GetSvcRegString("DocName", "none"))
    End Sub

End Class
