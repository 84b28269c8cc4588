Imports System.Reflection
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports BralaRa

Public Class SetupTests

    <Fact>
    Public Sub OfficialRacesDownloadAddsOnlyTheMissingRacesToTheInternationalLists()
        StartUpInTempFolder()
        Dim ftp = TempFolder()
        Directory.CreateDirectory(Path.Combine(ftp, "IMGA"))
        File.WriteAllText(Path.Combine(ftp, "IMGA", "New_Official_IMGA_Races_Since_2010_Prod.txt"),
                          "; comment" & vbCrLf & "I=Flag Race" & vbCrLf & "I=Speed Cones" & vbCrLf & "T=Team Mug Race" & vbCrLf)
        Dim races = Path.Combine(M12.spAppData, "Races", "Races_Ind_Int.dat")
        Dim before = File.ReadAllLines(races)

        Dim shown As List(Of String)
        Using server As New FtpServer(ftp)
            shown = AnsweredOK(Sub() RunHandler(New frm_Start, "bgw_DownloadUpdateOfficialRaces_DoWork"))
        End Using

        Assert.NotEmpty(shown)
        Dim after = File.ReadAllLines(races)
        Assert.Single(after, "Flag Race")
        Assert.Equal(CInt(before(1)) + 1, CInt(after(1)))
        Assert.Equal("Speed Cones", after.Last())
        Assert.Contains("Team Mug Race", File.ReadAllLines(Path.Combine(M12.spAppData, "Races", "Races_Team_Int.dat")))
        Assert.False(M11.AutoUpdateOfImgaRacesInProgress)
    End Sub

    <Fact>
    Public Sub NewestVersionDownloadTellsOnlyOfANewerVersion()
        StartUpInTempFolder()
        Dim ftp = TempFolder()
        Dim shown As List(Of String)
        Using server As New FtpServer(ftp)
            File.WriteAllText(Path.Combine(ftp, "NewestVersion.txt"), (M12.sp_thisGP_VersionReleaseFix + 10) & vbCrLf)
            shown = Dialogs.Answered(Sub() RunHandler(New frm_Start, "bgw_DownloadNewestVersion_DoWork"))
            Assert.Contains(shown, Function(s) s.Contains(M15.txtF68T321))

            File.WriteAllText(Path.Combine(ftp, "NewestVersion.txt"), M12.sp_thisGP_VersionReleaseFix & vbCrLf)
            shown = Dialogs.Answered(Sub() RunHandler(New frm_Start, "bgw_DownloadNewestVersion_DoWork"))
            Assert.Empty(shown)
        End Using
    End Sub

    <Fact>
    Public Sub StartUpParametersSavedOnTheFormAreInForceAfterARestartAndResetGivesTheDefaults()
        StartUpInTempFolder()
        Dim M As New frm_GlobalParameters
        M11.FC2 = M
        M.Show()
        Control(M, "tbox_PrintFolder").Text = "C:\Prints2\"
        CType(Control(M, "rbtn_CompType_Individuals"), RadioButton).Checked = True
        CType(Control(M, "rbtn_RaceType_Pony"), RadioButton).Checked = True
        CType(Control(M, "rbtn_PaperSizeLetter"), RadioButton).Checked = True
        Control(M, "tbox_FtpPublicPath").Text = "ftp://127.0.0.1:2121/"
        Dialogs.Answered(Sub() RunHandler(M, "btn_SaveAll_Click"))

        M12.GP_PrintFolder = "" : M12.GP_CompType = "" : M12.GP_RaceType = "" : M12.GP_PaperType = "" : M12.spFtpPublicPath = ""
        Dialogs.Answered(Sub() M1.StartUp())
        Assert.Equal("C:\Prints2\", M12.GP_PrintFolder)
        Assert.Equal("Ind", M12.GP_CompType)
        Assert.Equal("Pony", M12.GP_RaceType)
        Assert.Equal("Letter", M12.GP_PaperType)
        Assert.Equal("ftp://127.0.0.1:2121/", M12.spFtpPublicPath)

        RunHandler(M, "btn_ResetAll_Click")
        Dialogs.Answered(Sub() RunHandler(M, "btn_SaveAll_Click"))
        M.Dispose()
        Assert.Equal(M12.GP_CompType_FD, M12.GP_CompType)
        Assert.Equal(M12.spFtpPublicPath_FD, M12.spFtpPublicPath)
    End Sub

    <Fact>
    Public Sub PrintLanguagesWrittenAreTheOnesTheNextStartOffers()
        StartUpInTempFolder()
        ReDim M13.PL(1)
        M13.PL(1).LanguageName = "Norsk"
        M13.PL(1).RL_RaceList = "Løpsliste"
        M3.WritePrintLanguageFile("Norsk.dat", 1)
        M13.PL(1) = Nothing

        Dialogs.Answered(Sub() M1.StartUp())

        Assert.Equal(1, M12.spNumPrintLanguages)
        Assert.Equal("Norsk", M13.PL(1).LanguageName)
        Assert.Equal("Løpsliste", M13.PL(1).RL_RaceList)
    End Sub

    <Fact>
    Public Sub LanguageFileWrittenIsReadBackAndAMissingOneGivesTheDefaultTexts()
        StartUpInTempFolder()
        M13.CurrentLanguage.F1_lbl_CompName_Text = "Navn"
        M3.WriteLanguageFile("Norsk.dat")
        M13.CurrentLanguage = New M13.Language

        Dialogs.Answered(Sub() M3.ReadLanguageFile("Norsk.dat", False))
        Assert.Equal("Navn", M13.CurrentLanguage.F1_lbl_CompName_Text)

        Dim shown = Dialogs.Answered(Sub() M3.ReadLanguageFile("Missing.dat", False))
        Assert.NotEmpty(shown)
        Assert.Equal(New M13.Language().F1_lbl_CompName_Text, M13.CurrentLanguage.F1_lbl_CompName_Text)
        M13.CurrentLanguage = New M13.Language
    End Sub

    <Fact>
    Public Sub HelpDocumentsAreHandedToTheShell()
        StartUpInTempFolder()
        Dim log = Path.Combine(TempFolder(), "shell.log")
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "shell"))
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("SHELL_STANDIN_LOG", log)

        Dim F As New frm_Start
        For Each handler In {"tsmi_UserDocPDF_Click", "tsmi_UserDocWord_Click", "ViewPresentationPDFToolStripMenuItem_Click", "tsmi_README_Click"}
            RunHandler(F, handler)
        Next
        For i = 1 To 50
            If File.Exists(log) AndAlso File.ReadAllLines(log).Length >= 4 Then Exit For
            Threading.Thread.Sleep(100)
        Next

        Dim opened = File.ReadAllText(log)
        Assert.Contains("UserDocumentation.pdf", opened)
        Assert.Contains("UserDocumentation.docx", opened)
        Assert.Contains("Presentation.pdf", opened)
        Assert.Contains("README.txt", opened)
    End Sub

    Private Sub StartUpInTempFolder()
        M12.spAppData = TempFolder()
        M12.spInstalledFolder = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\"
        Dialogs.Answered(Sub() M1.StartUp())
    End Sub

    Private Shared Sub RunHandler(target As Object, name As String)
        target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {Nothing, Nothing})
    End Sub

    Private Shared Function Control(form As Form, name As String) As Control
        Return CType(form.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), Control)
    End Function

    ''' <summary>Like Dialogs.Answered, but presses a window's OK button where it has one.</summary>
    Private Shared Function AnsweredOK(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   seen.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                   Dim ok = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "OK")
                                   If ok Is Nothing Then f.Close() Else ok.PerformClick()
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>An FTP server on this machine for the folder given, with the program's FTP setting pointed at it.</summary>
    Private Class FtpServer
        Implements IDisposable
        Private ReadOnly Server As Process

        Public Sub New(folder As String)
            Dim l As New TcpListener(Net.IPAddress.Loopback, 0)
            l.Start()
            Dim port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
            l.Stop()
            Server = Process.Start(New ProcessStartInfo("/usr/bin/python3", $"-m pyftpdlib -i 127.0.0.1 -p {port} -d {folder}") With {.UseShellExecute = False, .RedirectStandardError = True})
            For i = 1 To 50
                Try
                    Using c As New TcpClient("127.0.0.1", port)
                        Exit For
                    End Using
                Catch ex As SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            M12.spFtpPublicPath = $"ftp://127.0.0.1:{port}/"
            M12.spFtpSite = "anonymous"
            M12.spFtpPwdEncrypted = "anonymous"
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Server.Kill()
            Server.Dispose()
        End Sub
    End Class

End Class
