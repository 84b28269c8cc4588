Imports System.IO

''' <summary>
''' The program's start: one instance only, the start-up steps, then the main window F0.
''' </summary>
Public Module M1

    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        If PrevInstance() Then
            MsgBox("The program is already running.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        StartUp()

        F0 = New frm_Start
        MyMdiClient = F0.Controls.OfType(Of MdiClient)().First()
        F0.Create_LUC_MenuItems2("CreateAll")
        ReSetUserInfo(True, "Welcome")
        ' Both downloads run in the background while the main window opens.
        F0.bgw_DownloadNewestVersion.RunWorkerAsync()
        If Not AutoUpdateOfImgaRacesInProgress Then F0.bgw_DownloadUpdateOfficialRaces.RunWorkerAsync()
        Application.Run(F0)
    End Sub

    ''' <summary>
    ''' What the program needs before its main window: PDF fonts, folders, GP.dat (written with the
    ''' factory defaults when missing), the FTP password, the chosen language, the default hat
    ''' colours and the last used competitions.
    ''' </summary>
    Public Sub StartUp()
        PdfSharp.Fonts.GlobalFontSettings.FontResolver = New PdfFontResolver
        SetFolderParameters()
        CopyMissingFiles("Races", spRacesFolder)
        CopyMissingFiles("Equipment", spEquipmentFolder)
        CopyMissingFiles("NationalFlags", spNationalFlagsFolder)
        CopyMissingFiles("Draws", spDrawsFolder)
        ReadGPFile()
        spFtpPwdEncrypted = EncryptFtpPassword(spFtpPwdVisible)
        If GP_LanguageChoise = 2 Then ReadLanguageFile(GP_DefaultLanguageFile, False)
        ReadPrintLanguages()
        ReadPreDefHatColSeq()
        If sp_FormsTest Then LogFileForms = New StreamWriter(spLogDir & "FormsLog.txt") With {.AutoFlush = True}
        ReDim LUCs(0)
        ReadyLastUsedComps()
    End Sub

    ''' <summary>
    ''' The race lists, equipment lists, national flags and library draws shipped beside the program (Data\...)
    ''' go to the user's folders where a file of that name is not there yet; nothing is overwritten.
    ''' </summary>
    Private Sub CopyMissingFiles(ByVal DataFolder As String, ByVal ToFolder As String)
        Dim FromFolder As String = spInstalledFolder & "Data\" & DataFolder
        If Not Directory.Exists(FromFolder) Then Exit Sub
        For Each FromFile As String In Directory.GetFiles(FromFolder)
            If Not File.Exists(ToFolder & Path.GetFileName(FromFile)) Then File.Copy(FromFile, ToFolder & Path.GetFileName(FromFile))
        Next
    End Sub

    ''' <summary>
    ''' Every print language file in spPrintLanguageFolder becomes PL(1), PL(2) ... for the printouts.
    ''' </summary>
    Private Sub ReadPrintLanguages()
        spNumPrintLanguages = 0
        For Each PrintLanguageFile As String In Directory.GetFiles(spPrintLanguageFolder)
            spNumPrintLanguages = spNumPrintLanguages + 1
            ReDim Preserve PL(spNumPrintLanguages)
            ReDim Preserve spUseThisLanguage(spNumPrintLanguages)
            ReadPrintLanguageFile(FindFileName(PrintLanguageFile, True), spNumPrintLanguages)
        Next
    End Sub

    ''' <summary>
    ''' The default hat colour sequence, as frm_ConfHatCols (Default) writes it to PreDefHatColSeq.dat.
    ''' </summary>
    Private Sub ReadPreDefHatColSeq()
        Dim ReadOK As Boolean
        ' A first run has no file yet and starts without hat colours.
        If Not File.Exists(spSystemFolder & "PreDefHatColSeq.dat") Then Exit Sub
        xReadColorFile("PreDefHatColSeq.dat", xGPColors, ReadOK)
        For lcX As Integer = 1 To xGPColors.Length - 1
            spPreDefHatColSeqName(lcX) = xGPColors(lcX).ColorName
            spPreDefHatColSeqShortCode(lcX) = xGPColors(lcX).ColorShortCode
            spPreDefHatColSeqColour(lcX) = Color.FromArgb(xGPColors(lcX).CompR, xGPColors(lcX).CompG, xGPColors(lcX).CompB)
        Next lcX
    End Sub

End Module
