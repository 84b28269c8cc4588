Imports System.IO

Partial Public Module M12
    ' Program parameters: tp* test switches, sp*/sp_* system parameters, GP_* start-up parameters
    ' (GP.dat, see ReadGPFile/WriteGPFile) and their *_FD factory defaults.

    'TEST PARAMETERS (all off)
    Public tpAutoTest As Boolean = False
    Public tpAutoTestNumber As String = ""
    Public tpTB0 As Boolean = False
    Public tpComfirmWhenFormsOpen As Boolean = False
    Public tpShowDevelopmentVersion As Boolean = False
    Public tp_AdditionalInfo As Boolean = False
    Public tp_FormsTestOSS As Boolean = False
    Public tp_OSSTestMode As Boolean = False
    Public tp_PrintCountBackInfo As Boolean = False
    Public tp_SplitPointTesting As Boolean = False
    Public FtpTesting As Boolean = False
    ''' <summary>
    ''' When set, StartUp opens FormsLog.txt in spLogDir with AutoFlush on and keeps it in
    ''' LogFileForms, so each logged line reaches the file at once; when not set, LogFileForms stays
    ''' Nothing.
    ''' </summary>
    Public sp_FormsTest As Boolean = False
    Public sp_TestDataInput As Boolean = False
    Public spDevelopmentPhase As Boolean = False

    'VERSION
    Public sp_thisGP_VersionRelease As Integer = sp_thisGP_Version * 10 + sp_thisGP_Release
    Public sp_thisGP_VersionReleaseFix As Integer = sp_thisGP_Version * 100 + sp_thisGP_Release * 10 + sp_thisGP_Fix
    Public sp_thisGP_VersionDotReleaseDotFix As String = sp_thisGP_Version & "." & sp_thisGP_Release & "." & sp_thisGP_Fix

    'FOLDERS (each sub-folder ends with "\"; set by SetFolderParameters)
    Public spAppData As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Reflection.Assembly.GetExecutingAssembly().GetName().Name)
    ''' <summary>
    ''' It ends with "\" so that CopyMissingFiles can append "Data\" and a sub-folder name directly.
    ''' </summary>
    Public spInstalledFolder As String = Application.StartupPath & "\"
    ''' <summary>
    ''' It stays Nothing until SetFolderParameters runs. LogoPair, ImportedLogoList and
    ''' ReadPreDefHatColSeq append bare file names to it, so they depend on that call having
    ''' happened first.
    ''' </summary>
    Public spSystemFolder As String
    Public spCompFolder As String
    Public spRacesFolder As String
    Public spRaceListFolder As String
    Public spEquipmentFolder As String
    Public spLanguageFolder As String
    Public spPrintLanguageFolder As String
    Public spDrawsFolder As String
    Public spNationalFlagsFolder As String
    Public spOfficialLogosFolder As String
    Public spLogDir As String
    Public spLogFileDrawing As String = "DrawLog.txt"
    Public spLogFileDrawTest As String = "DrawTestLog.txt"
    Public spFullPrintFolderName As String
    Public spFullPrintName As String
    Public spCurrentLanguageFile As String = ""

    'START-UP PARAMETERS (GP.dat) and factory defaults
    Public GP_PrintFolder As String
    Public GP_PrintFolder_FD As String = spAppData & "\Prints\"
    Public GP_BackupFolder As String
    Public GP_BackupFolder_FD As String = spAppData & "\Backup\"
    Public GP_DrawQuality As Integer
    Public GP_DrawQuality_FD As Integer = 1
    Public GP_DrawValidationType As Char
    Public GP_DrawValidationType_FD As Char = "A"c
    Public GP_CompLength As String
    Public GP_CompLength_FD As String = "One"
    Public GP_CompType As String
    Public GP_CompType_FD As String = "Team"
    Public GP_NumSes As Integer
    Public GP_NumSes_FD As Integer = 2
    Public GP_NumSemiFinales As Integer = 0
    Public GP_NumFinales As Integer
    Public GP_NumFinales_FD As Integer = 1
    Public GP_NumPreferedLanes As Integer
    Public GP_NumPreferedLanes_FD As Integer = 6
    Public GP_MaxNumLines As Integer
    ''' <summary>
    ''' Besides its start-up role, this default of 10 fixes the upper bound of the three hat colour
    ''' arrays below. A colour file with more than 10 entries after index 0 would therefore not fit
    ''' them.
    ''' </summary>
    Public GP_MaxNumLines_FD As Integer = 10
    Public GP_NumRacesSes As Integer
    Public GP_NumRacesSes_FD As Integer = 10
    Public GP_NumRacesFin As Integer
    Public GP_NumRacesFin_FD As Integer = 10
    Public GP_RaceType As String
    Public GP_RaceType_FD As String = "Int"
    ''' <summary>
    ''' StartUp reads GP_DefaultLanguageFile only when this value is 2. With the factory value 1,
    ''' the English texts built into Language stay in use.
    ''' </summary>
    Public GP_LanguageChoise As Integer
    Public GP_LanguageChoise_FD As Integer = 1
    Public GP_DefaultLanguageFile As String
    Public GP_PaperType As String
    Public GP_PaperType_FD As String = "A4"
    Public GP_Country As String
    Public GP_Country_FD As String = ""

    'FTP (this machine only)
    Public spFtpPublicPath As String
    Public spFtpPublicPath_FD As String = "ftp://127.0.0.1/"
    Public spFtpSite As String                      'FTP user ID
    Public spFtpSite_FD As String = "anonymous"
    ''' <summary>
    ''' StartUp sets spFtpPwdEncrypted from this value with EncryptFtpPassword right after
    ''' ReadGPFile. Changing this field later leaves the encrypted copy unchanged until that call is
    ''' made again.
    ''' </summary>
    Public spFtpPwdVisible As String
    Public spFtpPwdVisible_FD As String = "anonymous"
    Public spFtpPwdEncrypted As String
    Public spFtpEnableSsl As Boolean
    Public spFtpEnableSsl_FD As Boolean = False
    Public spFtpUsePassive As Boolean
    Public spFtpUsePassive_FD As Boolean = True
    Public spFtpUseBinary As Boolean
    Public spFtpUseBinary_FD As Boolean = True
    Public spFtpKeepAlive As Boolean
    Public spFtpKeepAlive_FD As Boolean = False
    Public spFtpTimeout As Integer                  'milliseconds
    ''' <summary>
    ''' The factory value of 30000 is 30 seconds.
    ''' </summary>
    Public spFtpTimeout_FD As Integer = 30000
    Public spFtpPathDownload_FD As String = "ftp://127.0.0.1/"
    Public spFtpPathCrashReports As String = "ftp://127.0.0.1/CrashReports/"

    'COMPETITION AND FORMS
    Public sp_CompFileName As String = ""
    Public sp_CompID As String
    Public sp_CompDisplayName As String
    Public sp_CompIsClosing As Boolean
    Public sp_CompNotYetSaved1stTime As Boolean
    Public sp_CompChangesName As Boolean
    Public sp_CompFormRequiresDispose As Boolean
    Public sp_NumSavedComps As Integer
    Public sp_FileNameSeparator As String = "_"
    ''' <summary>
    ''' The form arrays below take their bounds from this value only once, at initialisation. With 8
    ''' they run 0..8, so FormNum 1..8 of FormSlots index them directly; changing this field later
    ''' does not resize them.
    ''' </summary>
    Public sp_TotNumFormsInSlot As Integer = 8
    Public sp_FormIsSaved(sp_TotNumFormsInSlot) As Boolean
    Public sp_FormIsLoading(sp_TotNumFormsInSlot) As Boolean
    ''' <summary>
    ''' The first bound of 1 gives indexes 0 and 1, the same shape as the slot dimension of
    ''' FormSlots.
    ''' </summary>
    Public sp_FormHasMandentoryData(1, sp_TotNumFormsInSlot) As Boolean
    Public sp_ActiveFormNum As Integer
    Public spFormPanelsResetCounter(sp_TotNumFormsInSlot) As Integer
    Public spSuppressRebuildOfPanels As Boolean
    Public spDumpWhenBroughtToFront As Boolean
    Public spDisSaveMsg1 As Boolean
    Public spDisSaveMsg2 As Boolean
    Public spChOssMsgDisabled As Boolean
    Public sp_xAction(1, 0) As xAction
    Public spFirstSession As Integer = 1
    Public spFirstHeat As Integer = 1
    Public spFirstLine As Integer = 1
    Public sp_MinNumRaces As Integer = 1
    ''' <summary>
    ''' 14 is also the per-part capacity built into xRaceListStore.Races (9 * 14 + 1).
    ''' </summary>
    Public sp_MaxNumRaces As Integer = 14
    Public spCompTypeText As String
    Public spCompTypeTextM As String
    Public spGPRFDelimeter As Char = ":"c
    ''' <summary>
    ''' The value is taken from the culture that is current when the field initialises; a later
    ''' culture change does not update it.
    ''' </summary>
    Public spDecimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Public Line1, Line2, LineC As String

    'LANGUAGES
    Public spNumPrintLanguages As Integer
    ''' <summary>
    ''' spNumPrintLanguages is still 0 here, so this array starts with index 0 only.
    ''' ReadPrintLanguages grows it and PL with ReDim Preserve, one slot per print language file.
    ''' </summary>
    Public spUseThisLanguage(spNumPrintLanguages) As Boolean

    'HAT COLOURS (PreDefHatColSeq.dat), index 1 to GP_MaxNumLines
    Public spPreDefHatColSeqName(GP_MaxNumLines_FD) As String
    Public spPreDefHatColSeqShortCode(GP_MaxNumLines_FD) As String
    Public spPreDefHatColSeqColour(GP_MaxNumLines_FD) As Color

    'SCREEN LAYOUT
    Public spScreenFontName As String = "Arial"
    Public spScreenFontSize As Integer = 10
    Public spFormHeaderFontSizeLine1 As Integer = 20
    Public spFormHeaderFontSizeLine2 As Integer = 14
    Public spFormMargin As Integer = 10
    Public spPanelDataMargin As Integer = 10
    Public spFormHeaderBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormCtrlBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormDataBorderStyle As BorderStyle = BorderStyle.FixedSingle
    Public spFormHeaderBackColour As Color = Color.LightSteelBlue
    Public spFormHeaderForeColour As Color = Color.Navy
    Public spFormCtrlBackColour As Color = Color.Lavender
    Public spFormDataBackColour As Color = Color.WhiteSmoke
    Public spFormDataHeaderBackColour As Color = Color.Lavender
    Public spFormDataDataBackColour As Color = Color.White
    Public spMenuStripBackColor As Color = Color.LightSteelBlue

    'PAPER LAYOUT (points)
    Public spPaperFontName As String = "Arial"
    Public spPaperMargin As Integer = 50
    Public spPaperFontSizeDocType As Integer = 14
    Public spPaperFontSizeCompName As Integer = 28
    Public spPaperFontSizeCompNameReduced As Integer = 0
    Public spPaperFontSizeCompPlaceDate As Integer = 14
    Public spPaperFontSizeFooter As Integer = 8
    Public spPaperDocTypeSpaceFactor As Double = 1.5
    Public spPaperCompNameSpaceFactor As Double = 1.5
    Public spPaperCompPlaceDateSpaceFactor As Double = 1.5
    Public spPaperFooterLineIndent As Integer = 5

    ''' <summary>
    ''' One entry of sp_xAction: an action word and two parameters, all strings.
    ''' </summary>
    Public Structure xAction
        Public Action As String
        Public Parameter1 As String
        Public Parameter2 As String
    End Structure

    ''' <summary>
    ''' Sets the sub-folders under spAppData and creates any that are missing. Called at start-up
    ''' before ReadGPFile.
    ''' </summary>
    Public Sub SetFolderParameters()
        ' Every folder path ends with a separator because callers such as CopyMissingFiles append
        ' file names straight to it. spNationalFlagsFolder is built with Path.Combine and
        ' DirectorySeparatorChar, but on Windows it gives the same "\NationalFlags\" ending.
        spSystemFolder = spAppData & "\System\"
        spCompFolder = spAppData & "\Competitions\"
        spRacesFolder = spAppData & "\Races\"
        spRaceListFolder = spAppData & "\Racelists\"
        spEquipmentFolder = spAppData & "\Equipment\"
        spLanguageFolder = spAppData & "\Languages\"
        spPrintLanguageFolder = spAppData & "\PrintLanguages\"
        spDrawsFolder = spAppData & "\Draws\"
        spNationalFlagsFolder = Path.Combine(spAppData, "NationalFlags") & Path.DirectorySeparatorChar
        spOfficialLogosFolder = spAppData & "\OfficialLogos\"
        spLogDir = spAppData & "\Log\"
        ' Directory.CreateDirectory returns without error for a folder that already exists, and it
        ' also creates missing parents. As a result, spAppData and spOfficialLogosFolder itself
        ' are created through the folders listed here. A failure throws out of this sub and out of
        ' StartUp.
        For Each Folder As String In {spSystemFolder, spCompFolder, spRacesFolder, spRaceListFolder, spEquipmentFolder,
                                      spLanguageFolder, spPrintLanguageFolder, spDrawsFolder, spNationalFlagsFolder,
                                      spOfficialLogosFolder & "ImgaOfficialLogos\", spOfficialLogosFolder & "SecondaryOfficialLogos\", spLogDir}
            Directory.CreateDirectory(Folder)
        Next
    End Sub

    Public spCompTypeTextS As String    'frm_SelectDraw: singular of spCompTypeText ("Rider", "Pair", "Team")

    Public spActiveTSMIBackColor As Color = Color.LightSkyBlue     'frm_Start.MainMenuItems (UpdateMainMenuItems9): back colour of the main menu entry of the active screen

End Module
