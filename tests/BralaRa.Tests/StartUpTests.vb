Imports BralaRa

<FinalizedFirst>
Public Class StartUpTests

    <Fact>
    Public Sub StartUpOnAnEmptyDataFolderMakesTheFoldersAndTheStartUpParameters()
        ' An empty data folder. The installed folder is the test's base directory with any
        ' trailing slash dropped and a backslash added.
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"

        Dialogs.Answered(Sub() M1.StartUp())

        ' Each assertion checks one thing start-up had to create from nothing: a file in System,
        ' the Competitions folder and a file in Races.
        Assert.True(File.Exists(Path.Combine(M12.spAppData, "System", "GP.dat")))
        Assert.True(Directory.Exists(Path.Combine(M12.spAppData, "Competitions")))
        Assert.Equal(M12.GP_MaxNumLines_FD, M12.GP_MaxNumLines)
        Assert.True(File.Exists(Path.Combine(M12.spAppData, "Races", "Races_Team_Int.dat")))
    End Sub

End Class
