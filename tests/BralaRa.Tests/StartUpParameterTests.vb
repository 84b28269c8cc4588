Imports BralaRa

<FinalizedFirst>
Public Class StartUpParameterTests

    <Fact>
    Public Sub SavedStartUpParametersAreReadBack()
        ' A fresh temporary folder ending in a backslash, so the write and read below touch only
        ' this test's own parameter file.
        M12.spSystemFolder = TempFolder() & "\"
        M12.spDevelopmentPhase = True
        ' Starting from factory defaults gives every parameter not set below a known value;
        ' answering dialogs keeps the call from blocking.
        UseFactoryDefaultGPsQuietly()
        M12.GP_MaxNumLines = 8
        M12.GP_CompType = "Pair"
        M12.GP_RaceType = "Pony"
        M12.spFtpPublicPath = "ftp://127.0.0.1/live/"
        M12.spFtpUsePassive = False
        M12.spFtpTimeout = 45000
        M12.GP_Country = "Norway"
        M3.WriteGPFile()

        ' Every value is blanked before the read, so each assertion below can pass only if the
        ' read restores that value from the file.
        M12.GP_MaxNumLines = 0 : M12.GP_CompType = "" : M12.GP_RaceType = ""
        M12.spFtpPublicPath = "" : M12.spFtpUsePassive = True : M12.spFtpTimeout = 0 : M12.GP_Country = ""
        Dim shown = Dialogs.Answered(Sub() M3.ReadGPFile())

        ' A clean read is expected to show no window at all.
        Assert.Empty(shown)
        Assert.Equal(8, M12.GP_MaxNumLines)
        Assert.Equal("Pair", M12.GP_CompType)
        Assert.Equal("Pony", M12.GP_RaceType)
        Assert.Equal("ftp://127.0.0.1/live/", M12.spFtpPublicPath)
        Assert.False(M12.spFtpUsePassive)
        Assert.Equal(45000, M12.spFtpTimeout)
        Assert.Equal("Norway", M12.GP_Country)
    End Sub

    <Fact>
    Public Sub AMissingOrUnreadableFileGivesTheFactoryDefaults()
        M12.spSystemFolder = TempFolder() & "\"
        ' A non-default value, so the assertion proves the read replaced it with the factory
        ' default.
        M12.GP_MaxNumLines = 3
        Dim shown = Dialogs.Answered(Sub() M3.ReadGPFile())
        Assert.Equal(M12.GP_MaxNumLines_FD, M12.GP_MaxNumLines)
        Assert.True(File.Exists(Path.Combine(M12.spSystemFolder.TrimEnd("\"c), "GP.dat")))
        ' A missing file is expected both to show at least one window and to leave a new GP.dat
        ' behind.
        Assert.NotEmpty(shown)

        ' A file holding a single line stands for an unreadable one; the read must again fall back
        ' to the default.
        File.WriteAllText(Path.Combine(M12.spSystemFolder.TrimEnd("\"c), "GP.dat"), "31" & vbCrLf)
        M12.GP_MaxNumLines = 3
        Dialogs.Answered(Sub() M3.ReadGPFile())
        Assert.Equal(M12.GP_MaxNumLines_FD, M12.GP_MaxNumLines)
    End Sub

    Private Sub UseFactoryDefaultGPsQuietly()
        Dialogs.Answered(Sub() M3.UseFactoryDefaultGPs())
    End Sub

End Class
