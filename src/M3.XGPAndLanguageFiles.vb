' Reads and writes the global parameters (GP) file as plain text, one value per line, and fills
' the shared current language texts from a language file or from defaults. xWriteGP puts a version
' number on the first line, then the fields in a fixed order. xReadGP reads that number and passes
' the still-open reader to xReadGP43 or xReadGP44, each of which must read the fields in exactly
' the order xWriteGP writes them. GP files are opened under spSystemFolder and language files
' under spLanguageFolder. ReadLanguageFile writes into M13.CurrentLanguage and records the chosen
' name in spCurrentLanguageFile. Failures to open, read, write or close are caught and shown in
' message boxes rather than passed to the caller.
Partial Module M3

#Region "GP File"

    ''' <summary>
    ''' Fills the caller's xGP from the GP file and sets ReadResult to True only when the file
    ''' opened, every line converted and the file closed. ReadResult is set True on entry but is
    ''' always recomputed at the end, so a failed open ends as False. If a conversion throws
    ''' partway, the fields read before it have already been written into xGP and stay there.
    ''' </summary>
    Public Sub xReadGP(ByVal FileName As String, ByRef xGP As BralaRa.M13.xGlobalParameters, ByRef ReadResult As Boolean)

        Dim ReadSuccess As Boolean
        Dim sVersionRead As Integer
        Dim VersionExists As Boolean
        Dim MsgGP As String = " the GP file!"
        Dim ReadErrors As Boolean

        ' The file name is appended to this folder with no separator added, so the folder value or
        ' the name must supply one for the path to be right.
        Dim spFolder As String = spSystemFolder
        Dim FileStream As System.IO.StreamReader

        ReadResult = True

        Try
            ' OpenText throws when the file or folder does not exist; the catch turns that into
            ' ReadSuccess False, and nothing else is read.
            FileStream = System.IO.File.OpenText(spFolder & FileName)
            ReadSuccess = True
        Catch ex As Exception
            MsgBox("Not able to open" & MsgGP & " File name = " & FileName)
            ReadSuccess = False
        End Try

        If ReadSuccess Then
            Try
                ' The first line must be an integer version. A line that CInt cannot convert
                ' throws to the read-error handler below, so no field is read.
                sVersionRead = CInt(FileStream.ReadLine())
                ReadErrors = False
                VersionExists = False

                '[ 43 ] -----------------------------------------------------------------------------------------

                If sVersionRead <= 43 Then
                    ' Versions 43 and lower go to xReadGP43 and 44 and higher to xReadGP44; for
                    ' example, a first line of 44 picks xReadGP44. Both readers currently take the
                    ' same 25 lines in the same order.
                    xReadGP43(FileStream, xGP)
                ElseIf sVersionRead >= 44 Then
                    xReadGP44(FileStream, xGP)
                Else
                    MsgBox("Invalid version read from" & MsgGP)
                    VersionExists = True
                End If

            Catch ex As Exception
                ' This handler also catches conversion errors thrown inside xReadGP43 and
                ' xReadGP44, because they run inside this Try.
                MsgBox("There were errors reading data from" & MsgGP)
                ReadErrors = True
            End Try
            Try
                ' Close sits in its own Try so it still runs after a read error. ReadSuccess is
                ' reused from here on to mean that the close worked.
                FileStream.Close()
                ReadSuccess = True
            Catch ex As Exception
                MsgBox("Not able to close" & MsgGP)
                ReadSuccess = False
            End Try
        End If
        ReadResult = False
        ' Example: the file opened and every field read, but the close threw. ReadSuccess is then
        ' False, so ReadResult stays False.
        If ReadSuccess = True And ReadErrors = False And VersionExists = False Then
            ReadResult = True
        End If

    End Sub 'Read xGP from File

    ''' <summary>
    ''' Reads the 25 field lines that follow the version line, in the order xWriteGP writes them.
    ''' Adding, removing or moving a field here without the same change in xWriteGP shifts every
    ''' later value onto the wrong field. Numbers go through CInt and flags through CBool, which
    ''' accepts the True/False text that WriteLine produces for a Boolean. A line that does not
    ''' convert throws to xReadGP's handler.
    ''' </summary>
    Private Sub xReadGP43(ByVal FileStream As System.IO.StreamReader, ByRef xGP As BralaRa.M13.xGlobalParameters)

        With xGP
            .PrintFolder = FileStream.ReadLine()
            .BackupFolder = FileStream.ReadLine()
            .DrawQuality = CInt(FileStream.ReadLine())
            ' CChar keeps only the first character of the line.
            .DrawValidationType = CChar(FileStream.ReadLine())
            .CompLength = FileStream.ReadLine()
            .CompType = FileStream.ReadLine()
            .NumSes = CInt(FileStream.ReadLine())
            .NumFinales = CInt(FileStream.ReadLine())
            .NumPreferedLines = CInt(FileStream.ReadLine())
            .MaxNumLines = CInt(FileStream.ReadLine())
            .NumRacesSes = CInt(FileStream.ReadLine())
            .NumRacesFin = CInt(FileStream.ReadLine())
            .RaceType = FileStream.ReadLine()
            .LanguageChoise = CInt(FileStream.ReadLine())
            .DefaultLanguageFile = FileStream.ReadLine()
            .PaperType = FileStream.ReadLine()

            .spFtpPublicPath = FileStream.ReadLine()
            .spFtpSite = FileStream.ReadLine()

            .spFtpPwdVisible = FileStream.ReadLine()

            ' These four flags and the timeout must stay in this order to match the four Boolean
            ' lines and the Integer line that xWriteGP writes.
            .spFtpEnableSsl = CBool(FileStream.ReadLine())
            .spFtpUsePassive = CBool(FileStream.ReadLine())
            .spFtpUseBinary = CBool(FileStream.ReadLine())
            .spFtpKeepAlive = CBool(FileStream.ReadLine())
            .spFtpTimeout = CInt(FileStream.ReadLine())


            ' Country is the last line. If the file ends early, ReadLine returns Nothing, so
            ' string fields such as this one receive Nothing instead of raising an error.
            .Country = FileStream.ReadLine()

        End With

    End Sub 'Read xGP; version 4.3

    ''' <summary>
    ''' Reads the same 25 lines in the same order as xReadGP43. Only files whose version line is 44
    ''' or more reach it.
    ''' </summary>
    Private Sub xReadGP44(ByVal FileStream As System.IO.StreamReader, ByRef xGP As BralaRa.M13.xGlobalParameters)

        With xGP
            .PrintFolder = FileStream.ReadLine()
            .BackupFolder = FileStream.ReadLine()
            .DrawQuality = CInt(FileStream.ReadLine())
            .DrawValidationType = CChar(FileStream.ReadLine())
            .CompLength = FileStream.ReadLine()
            .CompType = FileStream.ReadLine()
            .NumSes = CInt(FileStream.ReadLine())
            .NumFinales = CInt(FileStream.ReadLine())
            .NumPreferedLines = CInt(FileStream.ReadLine())
            .MaxNumLines = CInt(FileStream.ReadLine())
            .NumRacesSes = CInt(FileStream.ReadLine())
            .NumRacesFin = CInt(FileStream.ReadLine())
            .RaceType = FileStream.ReadLine()
            .LanguageChoise = CInt(FileStream.ReadLine())
            .DefaultLanguageFile = FileStream.ReadLine()
            .PaperType = FileStream.ReadLine()

            .spFtpPublicPath = FileStream.ReadLine()
            .spFtpSite = FileStream.ReadLine()

            .spFtpPwdVisible = FileStream.ReadLine()

            .spFtpEnableSsl = CBool(FileStream.ReadLine())
            .spFtpUsePassive = CBool(FileStream.ReadLine())
            .spFtpUseBinary = CBool(FileStream.ReadLine())
            .spFtpKeepAlive = CBool(FileStream.ReadLine())
            .spFtpTimeout = CInt(FileStream.ReadLine())


            .Country = FileStream.ReadLine()

        End With

    End Sub 'Read xGP

    ''' <summary>
    ''' Writes the version line and then the 25 fields of xGP, one per line, in the order xReadGP43
    ''' and xReadGP44 read them. Unlike ReadResult in xReadGP, WriteResult is True when something
    ''' failed, whether that was creating, writing or closing the file.
    ''' </summary>
    Public Sub xWriteGP(ByVal FileName As String, ByVal xGP As BralaRa.M13.xGlobalParameters, ByRef WriteResult As Boolean) 'Writes GP to File

        Dim WriteSuccess As Boolean = Nothing
        Dim GPF_object As Int32 = 0
        Dim MsgGP As String = " the GP file!"
        Dim WriteErrors As Boolean

        Dim spFolder As String = spSystemFolder
        Dim FileStream As System.IO.StreamWriter

        WriteSuccess = False
        Try
            ' CreateText creates the file or truncates an existing one. The old settings are
            ' therefore gone once this succeeds, even if a later write fails.
            FileStream = System.IO.File.CreateText(spFolder & FileName)
            WriteSuccess = True
        Catch ex As Exception
            MsgBox("Not able to Create" & MsgGP)
            WriteSuccess = False
        End Try

        If WriteSuccess Then
            WriteErrors = False
            Try
                ' The version goes on the first line, as WriteGPFile writes it, so that ReadGPFile
                ' and xReadGP can choose a layout before reading any field.
                FileStream.WriteLine(sp_thisGP_VersionReleaseFix)
                FileStream.WriteLine(xGP.PrintFolder)
                FileStream.WriteLine(xGP.BackupFolder)
                ' Integers are written as their decimal text so that the matching CInt in the
                ' readers can convert them back.
                FileStream.WriteLine(xGP.DrawQuality)
                FileStream.WriteLine(xGP.DrawValidationType)
                FileStream.WriteLine(xGP.CompLength)
                FileStream.WriteLine(xGP.CompType)
                FileStream.WriteLine(xGP.NumSes)
                FileStream.WriteLine(xGP.NumFinales)
                FileStream.WriteLine(xGP.NumPreferedLines)
                FileStream.WriteLine(xGP.MaxNumLines)
                FileStream.WriteLine(xGP.NumRacesSes)
                FileStream.WriteLine(xGP.NumRacesFin)
                FileStream.WriteLine(xGP.RaceType)
                FileStream.WriteLine(xGP.LanguageChoise)
                FileStream.WriteLine(xGP.DefaultLanguageFile)
                FileStream.WriteLine(xGP.PaperType)

                FileStream.WriteLine(xGP.spFtpPublicPath)
                FileStream.WriteLine(xGP.spFtpSite)
                FileStream.WriteLine(xGP.spFtpPwdVisible)
                ' Booleans are written as True or False, which CBool in the readers reads back.
                FileStream.WriteLine(xGP.spFtpEnableSsl)
                FileStream.WriteLine(xGP.spFtpUsePassive)
                FileStream.WriteLine(xGP.spFtpUseBinary)
                FileStream.WriteLine(xGP.spFtpKeepAlive)
                FileStream.WriteLine(xGP.spFtpTimeout)


                ' Country must stay last so that it matches the last ReadLine in both readers.
                FileStream.WriteLine(xGP.Country)
            Catch ex As Exception
                MsgBox("There were errors writing data to" & MsgGP)
                WriteErrors = True
            End Try
            Try
                ' Closing in a separate Try means the writer is still closed after a write error,
                ' which flushes whatever lines were already written.
                FileStream.Close()
                WriteSuccess = True
            Catch ex As Exception
                MsgBox("Not able to close" & MsgGP)
                WriteSuccess = False
            End Try
        End If
        WriteResult = False
        ' Example: create, every write and close all succeed, giving WriteSuccess True and
        ' WriteErrors False, so WriteResult stays False. A failed close sets WriteSuccess False
        ' and WriteResult True.
        If WriteSuccess = False Or WriteErrors = True Then WriteResult = True

    End Sub 'Write xGP to File

#End Region

#Region "Language Files Handling"

    ''' <summary>
    ''' Updates the shared M13.CurrentLanguage, either from a language file when Reset is False or
    ''' from a freshly built M13.Language when Reset is True or the file cannot be opened. The file
    ''' is read by position: one skipped line, 27 button and form texts, then twelve long and twelve
    ''' short month names, 52 lines in all. An empty line keeps the text already held instead of
    ''' blanking it.
    ''' </summary>
    Public Sub ReadLanguageFile(ByVal FileName As String, ByVal Reset As Boolean)

        Dim ReadSuccess As Boolean
        Dim FileStream As System.IO.StreamReader
        ' Built anew on each call and used only by the default branch at the end.
        Dim xLanguage As New M13.Language
        Dim ThisText As String 'A line of text from the CurrentLanguage file

        ' The name is recorded before anything is opened, so it is stored even when Reset is True
        ' or the open fails.
        spCurrentLanguageFile = FileName

        ReadSuccess = False 'Default value if the routine is not supposed to read the language file but simply reset the CurrentLanguage values from the DefaultLanguage values

        If Reset = False Then 'Proceed to read from the CurrentLanguage file
            Try
                ' As with the GP file, folder and name are joined with no separator added.
                FileStream = System.IO.File.OpenText(spLanguageFolder & FileName)
                ReadSuccess = True
            Catch ex As Exception
                MsgBox("Language file not found!")
                ReadSuccess = False
            End Try
        End If

        If ReadSuccess Then 'Read texts from a text file containing the chosen language
            Try
                ' The first line is read only to move past it; the next ReadLine overwrites it
                ' before it is used.
                ThisText = FileStream.ReadLine()
                ThisText = FileStream.ReadLine()
                ' Past the end of the file ReadLine returns Nothing, and Visual Basic compares
                ' Nothing as equal to "". A short file therefore leaves the remaining texts
                ' unchanged instead of failing.
                If ThisText <> "" Then M13.CurrentLanguage.CV_btn_Save_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_btn_Close_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_Heading_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_CompName_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_CompPlace_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_CompDate_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_StartDate_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_lbl_EndDate_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_btn_DeleteCompetition_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_btn_EraseAll_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_btn_1Day_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_btn_23Day_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_gbox_CompKeyInfo_Text = ThisText
                ThisText = FileStream.ReadLine()
                ' The order of these lines is the file's layout: inserting a text here moves every
                ' later line, the month names included, onto the wrong field.
                If ThisText <> "" Then M13.CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_gbox_TypeOfCompetition_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_Team_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_Pair_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_Individual_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_gbox_NumSessions_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_1sessions_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_2sessions_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_3sessions_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_4sessions_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_gbox_NumFinals_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_0finals_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_1finals_Text = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.F1_rbtn_2finals_Text = ThisText

                ThisText = FileStream.ReadLine()
                ' After the 27 form texts come twelve long names, Month01 to Month12, followed by
                ' twelve short names in the same order.
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month01_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month02_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month03_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month04_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month05_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month06_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month07_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month08_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month09_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month10_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month11_Long = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month12_Long = ThisText
                ThisText = FileStream.ReadLine()
                ' The short names start at the 41st line that is read, counting the skipped one.
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month01_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month02_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month03_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month04_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month05_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month06_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month07_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month08_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month09_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month10_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month11_Short = ThisText
                ThisText = FileStream.ReadLine()
                If ThisText <> "" Then M13.CurrentLanguage.CV_Month12_Short = ThisText

            Catch ex As Exception
                ' After an exception the texts read so far stay in CurrentLanguage and the rest
                ' keep their old values; the defaults below are not applied in this case.
                MsgBox("There were errors reading data from the Language file.")
            End Try
            Try
                ' The close is tried even after a read error, because it has its own Try.
                FileStream.Close()
            Catch ex As Exception
                MsgBox("Not able to close the Language file.")
            End Try
        Else

            ' Reached when Reset is True or the open failed. Only the 25 F1 texts are copied here;
            ' the CV button texts and the month names keep whatever CurrentLanguage already holds.
            M13.CurrentLanguage.F1_lbl_Heading_Text = xLanguage.F1_lbl_Heading_Text ' xLanguage holds the default language values

            M13.CurrentLanguage.F1_lbl_CompName_Text = xLanguage.F1_lbl_CompName_Text
            M13.CurrentLanguage.F1_lbl_CompPlace_Text = xLanguage.F1_lbl_CompPlace_Text
            M13.CurrentLanguage.F1_lbl_CompDate_Text = xLanguage.F1_lbl_CompDate_Text
            M13.CurrentLanguage.F1_btn_DeleteCompetition_Text = xLanguage.F1_btn_DeleteCompetition_Text
            M13.CurrentLanguage.F1_btn_EraseAll_Text = xLanguage.F1_btn_EraseAll_Text
            M13.CurrentLanguage.F1_btn_1Day_Text = xLanguage.F1_btn_1Day_Text
            M13.CurrentLanguage.F1_btn_23Day_Text = xLanguage.F1_btn_23Day_Text
            M13.CurrentLanguage.F1_lbl_StartDate_Text = xLanguage.F1_lbl_StartDate_Text
            M13.CurrentLanguage.F1_lbl_EndDate_Text = xLanguage.F1_lbl_EndDate_Text
            M13.CurrentLanguage.F1_gbox_CompKeyInfo_Text = xLanguage.F1_gbox_CompKeyInfo_Text
            M13.CurrentLanguage.F1_gbox_TypeOfCompetition_Text = xLanguage.F1_gbox_TypeOfCompetition_Text
            M13.CurrentLanguage.F1_gbox_NumSessions_Text = xLanguage.F1_gbox_NumSessions_Text
            M13.CurrentLanguage.F1_gbox_NumFinals_Text = xLanguage.F1_gbox_NumFinals_Text
            M13.CurrentLanguage.F1_chbox_UseMultiLanguagePrints_Text = xLanguage.F1_chbox_UseMultiLanguagePrints_Text
            M13.CurrentLanguage.F1_rbtn_Team_Text = xLanguage.F1_rbtn_Team_Text
            M13.CurrentLanguage.F1_rbtn_Pair_Text = xLanguage.F1_rbtn_Pair_Text
            M13.CurrentLanguage.F1_rbtn_Individual_Text = xLanguage.F1_rbtn_Individual_Text

            ' The session and finals choices are copied here too, so the whole F1 set returns to
            ' the defaults together.
            M13.CurrentLanguage.F1_rbtn_1sessions_Text = xLanguage.F1_rbtn_1sessions_Text
            M13.CurrentLanguage.F1_rbtn_2sessions_Text = xLanguage.F1_rbtn_2sessions_Text
            M13.CurrentLanguage.F1_rbtn_3sessions_Text = xLanguage.F1_rbtn_3sessions_Text
            M13.CurrentLanguage.F1_rbtn_4sessions_Text = xLanguage.F1_rbtn_4sessions_Text
            M13.CurrentLanguage.F1_rbtn_0finals_Text = xLanguage.F1_rbtn_0finals_Text
            M13.CurrentLanguage.F1_rbtn_1finals_Text = xLanguage.F1_rbtn_1finals_Text
            M13.CurrentLanguage.F1_rbtn_2finals_Text = xLanguage.F1_rbtn_2finals_Text

        End If
    End Sub 'Read the Language file

#End Region

End Module
