Partial Public Module M13
    ' Start-up parameter, colour, race list, language and INI structures, and their globals.

    Public Structure xGlobalParameters
        Public PrintFolder As String
        Public BackupFolder As String
        Public DrawQuality As Integer
        Public DrawValidationType As Char
        Public CompLength As String
        Public CompType As String
        Public NumSes As Integer
        Public NumFinales As Integer
        Public NumPreferedLines As Integer
        Public MaxNumLines As Integer
        Public NumRacesSes As Integer
        Public NumRacesFin As Integer
        Public RaceType As String
        Public LanguageChoise As Integer
        Public DefaultLanguageFile As String
        Public PaperType As String
        Public spFtpPublicPath As String
        Public spFtpSite As String
        Public spFtpPwdVisible As String
        Public spFtpEnableSsl As Boolean
        Public spFtpUsePassive As Boolean
        Public spFtpUseBinary As Boolean
        Public spFtpKeepAlive As Boolean
        Public spFtpTimeout As Integer
        Public Country As String
    End Structure

    ''' <summary>
    ''' One race list: SessionsFinals holds one digit per count (sessions, semi-finals, finals),
    ''' NumRaces(1..) the races in each, Races(1..) all races in turn and then the tie-break race.
    ''' </summary>
    Public Class xRaceListStore
        Public SessionsFinals As String
        Public NumRaces(9) As Integer
        Public Races(9 * 14 + 1) As String
    End Class

    Public Structure xOriginalRaces
        Public Race() As String
    End Structure

    Public Structure xOriginalEquipment
        Public Equipment(,) As String
    End Structure

    Public Structure SavedDraw
        Public NumTeams As Integer
        Public NumSessions As Integer
        Public NumHeats As Integer
        Public NumLines() As Integer
        Public Draw(,,) As Integer
    End Structure

    ''' <summary>
    ''' Screen texts. A new instance holds the default (English) texts.
    ''' </summary>
    Public Class Language
        Public CV_btn_Save_Text As String = "Save"
        Public CV_btn_Close_Text As String = "Close"
        Public F1_lbl_Heading_Text As String = "Competition"
        Public F1_lbl_CompName_Text As String = "Name"
        Public F1_lbl_CompPlace_Text As String = "Location"
        Public F1_lbl_CompDate_Text As String = "Date / Weekend"
        Public F1_lbl_StartDate_Text As String = "Start date:"
        Public F1_lbl_EndDate_Text As String = "End date:"
        Public F1_btn_DeleteCompetition_Text As String = "Delete Competition"
        Public F1_btn_EraseAll_Text As String = "Erase All"
        Public F1_btn_1Day_Text As String = "One day Competition"
        Public F1_btn_23Day_Text As String = "Two/Three day Competition"
        Public F1_gbox_CompKeyInfo_Text As String = "Competition"
        Public F1_chbox_UseMultiLanguagePrints_Text As String = "Use Multilanguage Printouts"
        Public F1_gbox_TypeOfCompetition_Text As String = "Type of Competition"
        Public F1_rbtn_Team_Text As String = "Team"
        Public F1_rbtn_Pair_Text As String = "Pair"
        Public F1_rbtn_Individual_Text As String = "Individual"
        Public F1_gbox_NumSessions_Text As String = "No of Sessions"
        Public F1_rbtn_1sessions_Text As String = "1 session"
        Public F1_rbtn_2sessions_Text As String = "2 sessions"
        Public F1_rbtn_3sessions_Text As String = "3 sessions"
        Public F1_rbtn_4sessions_Text As String = "4 sessions"
        Public F1_gbox_NumFinals_Text As String = "Type of Finals"
        Public F1_rbtn_0finals_Text As String = "None"
        Public F1_rbtn_1finals_Text As String = "One"
        Public F1_rbtn_2finals_Text As String = "Double"
        Public CV_Month01_Long As String = "January"
        Public CV_Month02_Long As String = "February"
        Public CV_Month03_Long As String = "March"
        Public CV_Month04_Long As String = "April"
        Public CV_Month05_Long As String = "May"
        Public CV_Month06_Long As String = "June"
        Public CV_Month07_Long As String = "July"
        Public CV_Month08_Long As String = "August"
        Public CV_Month09_Long As String = "September"
        Public CV_Month10_Long As String = "October"
        Public CV_Month11_Long As String = "November"
        Public CV_Month12_Long As String = "December"
        Public CV_Month01_Short As String = "Jan"
        Public CV_Month02_Short As String = "Feb"
        Public CV_Month03_Short As String = "Mar"
        Public CV_Month04_Short As String = "Apr"
        Public CV_Month05_Short As String = "May"
        Public CV_Month06_Short As String = "Jun"
        Public CV_Month07_Short As String = "Jul"
        Public CV_Month08_Short As String = "Aug"
        Public CV_Month09_Short As String = "Sep"
        Public CV_Month10_Short As String = "Oct"
        Public CV_Month11_Short As String = "Nov"
        Public CV_Month12_Short As String = "Dec"
    End Class

    Public Class INI
        Public Version As Integer
        Public Release As Integer
        Public Fix As Integer
        Public BetaLevel As Integer
        Public FirstTimeV4Use As Boolean
        Public LastSaveOfIniFile As String
    End Class

    Public Structure PrintLanguage
        Public LanguageName As String
        Public RL_RaceList As String
        Public RL_Session As String
        Public RL_SemiFinal As String
        Public RL_Final As String
        Public RL_1Final As String
        Public RL_2Final As String
        Public RL_TieBreak As String
    End Structure

    Public Structure EquipmentList
        Public Arena(,) As String
    End Structure

    Public CurrentLanguage As New Language
    Public xGP As xGlobalParameters
    Public xGPColors(0) As ColorFiles.xColors
    Public PL(spNumPrintLanguages) As PrintLanguage     'print languages (M3.14, frm_MLP, frm_Race.6/.7), index 0 = default
    Public EL As EquipmentList                          'equipment list (M3.14 ReadAllEquipment, frm_Race.6)

End Module

' xColors lives outside the root namespace: as a module type it would hide PdfSharp's XColors
' (XColors.Transparent etc.) in every file that imports PdfSharp.Drawing.
Namespace Global.ColorFiles
    Public Structure xColors
        Public ColorName As String
        Public ColorShortCode As String
        Public CompR As Integer
        Public CompG As Integer
        Public CompB As Integer
    End Structure
End Namespace
