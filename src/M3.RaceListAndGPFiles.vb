' Loads and saves two plain-text files that hold one value per line: race list store files in
' M12.spRaceListFolder and the GP.dat start-up parameter file in M12.spSystemFolder. Each reader
' first reads a version number, then hands the open stream to a version routine that reads the
' remaining lines in a fixed order. The writers emit a current version number followed by that
' same order. The race list routines fill or dump an xRaceListStore supplied by the caller and
' report the outcome through a ByRef flag, while the GP routines read and write shared M12
' settings directly. Any failure while loading GP.dat ends in UseFactoryDefaultGPs, which resets
' the settings and rewrites the file through WriteGPFile.
Imports Microsoft.VisualBasic.ControlChars
Imports System.IO

Partial Public Module M3

    ''' <summary>
    ''' Reads race list file FileName from M12.spRaceListFolder into xRL. ReadResult ends True only
    ''' when the file opened, a known version was read without an exception, and the file closed.
    ''' Each failure shows a message box instead of raising. After an exception, xRL may already
    ''' hold some of the file's lines, because the version routines store values as they read them.
    ''' </summary>
    Public Sub xReadRaceListStore(ByVal FileName As String, ByRef xRL As xRaceListStore, ByRef ReadResult As Boolean)
        ' LoadOK is set True only for an unknown version, so here True means the load was
        ' rejected. HasError marks an exception while reading.
        Dim Result, LoadOK, HasError, Opened2, Opened1 As Boolean
        Dim FileException As Exception
        Dim spDescription As String = " " & "the RaceListStore file!"
        Dim vSpFolder As String = M12.spRaceListFolder
        Dim Version As Integer
        Dim FileStream1 As System.IO.StreamReader
        ReadResult = True

        'Open File for reading
        Try  'Open the requested RaceListStore file
            ' The path is a plain concatenation, so M12.spRaceListFolder must already end with a
            ' directory separator for FileName to land inside it.
            FileStream1 = File.OpenText(vSpFolder & FileName)
            Opened1 = True

        Catch FileException
            MsgBox("Not able to open" & spDescription & " " & "File name = " & FileName)
            Opened1 = False

        End Try

        If Opened1 Then
            'Read file
            Try
                ' The first line is the format version. A non-numeric line throws here and is
                ' reported through HasError.
                Version = CType(FileStream1.ReadLine, Integer)
                HasError = False : LoadOK = False
                ' Versions 30 to 39 carry two group counts in SessionsFinals, and 40 or above
                ' carry three. Anything below 30, for example 25, is rejected through LoadOK.
                Select Case Version
                    Case 30 To 39
                        xReadRaceListStore30(FileStream1, xRL)
                    Case Is >= 40
                        xReadRaceListStore40(FileStream1, xRL)
                    Case Else
                        MsgBox("Invalid version read from" & spDescription)
                        LoadOK = True
                End Select

            Catch FileException
                MsgBox("There were errors reading data from" & spDescription)
                HasError = True

            End Try

            ' Close runs whether or not reading succeeded, so the file is released even after a
            ' read error.
            Try  'Close file
                FileStream1.Close()
                Opened2 = True

            Catch FileException
                MsgBox("Not able to close" & spDescription)
                Opened2 = False

            End Try
        End If

        ' Opened2 keeps its default False when the open failed, so that path also ends with
        ' ReadResult False.
        ReadResult = False
        If (Opened1 = True) And (Opened2 = True) _
            And (LoadOK = False) And (HasError = False) _
            Then ReadResult = True

    End Sub
    ''' <summary>
    ''' Reads the version 3x body. The first character of SessionsFinals is NumS and its last
    ''' character is NumF, so each must be a single digit. The next NumS+NumF lines give the race
    ''' count for each group, and then all race lines follow group by group into Races starting at
    ''' index 1. For "21" with counts 3, 3 and 1, the race lines fill Races(1) to Races(7).
    ''' </summary>
    Private Sub xReadRaceListStore30(ByVal FileStream As StreamReader, ByRef xRL As xRaceListStore)
        xRL.SessionsFinals = FileStream.ReadLine
        Dim NumR, NumRa, NumRF, Race_nr, NumS, NumF, i, ii, iii As Integer

        NumS = CType(Left(xRL.SessionsFinals, 1), Integer)
        NumF = CType(Right(xRL.SessionsFinals, 1), Integer)
        For i = 1 To (NumS + NumF)
            xRL.NumRaces(i) = CType(FileStream.ReadLine, Integer)
        Next
        Race_nr = 0
        For i = 1 To (NumS + NumF)
            For ii = 1 To xRL.NumRaces(i)
                Race_nr = Race_nr + 1
                xRL.Races(Race_nr) = FileStream.ReadLine
            Next ii
        Next i
        ' One line beyond the counted races is always read into the next slot, Races(8) in the
        ' example above, so the layout has a trailing entry after the last group.
        Race_nr = Race_nr + 1
        xRL.Races(Race_nr) = FileStream.ReadLine()
    End Sub
    ''' <summary>
    ''' Uses the same layout as xReadRaceListStore30, except that the second character of
    ''' SessionsFinals adds NumRF more groups. For "213" there are 2+1+3 = 6 count lines, and races
    ''' are numbered continuously across all six groups.
    ''' </summary>
    Private Sub xReadRaceListStore40(ByVal FileStream As StreamReader, ByRef xRL As xRaceListStore)
        xRL.SessionsFinals = FileStream.ReadLine
        Dim NumR, NumRa, NumRF, Race_nr, NumS, NumF, i, ii, iii As Integer

        NumS = CType(Left(xRL.SessionsFinals, 1), Integer)
        NumRF = CType(Mid(xRL.SessionsFinals, 2, 1), Integer)
        NumF = CType(Right(xRL.SessionsFinals, 1), Integer)
        ' Counts are stored from NumRaces(1) upward. A total beyond the array bounds throws, and
        ' the caller reports it as a read error.
        For i = 1 To (NumS + NumRF + NumF)
            xRL.NumRaces(i) = CType(FileStream.ReadLine, Integer)
        Next
        Race_nr = 0
        For i = 1 To (NumS + NumRF + NumF)
            For ii = 1 To xRL.NumRaces(i)
                Race_nr = Race_nr + 1
                xRL.Races(Race_nr) = FileStream.ReadLine
            Next ii
        Next i
        Race_nr = Race_nr + 1
        xRL.Races(Race_nr) = FileStream.ReadLine()
    End Sub
    ''' <summary>
    ''' Writes xRL to FileName in M12.spRaceListFolder in the three-group layout that
    ''' xReadRaceListStore40 reads. The version line is M12.sp_thisGP_VersionRelease, and the reader
    ''' picks its body routine from that value. WriteResult has the reverse sense of ReadResult: it
    ''' ends True when creating, writing or closing failed, and False only when all three succeeded.
    ''' </summary>
    Public Sub xWriteRaceListStore(ByVal FileName As String, ByVal xRL As xRaceListStore, ByRef WriteResult As Boolean)
        Dim Result, HasError, Created, Closed As Boolean
        Dim FileException As Exception
        Dim Race_nr As Integer = 0
        Dim spDescription As String = " " & "the RaceListStore file!"
        Dim NumR, NumRa, NumRF, i, ii, iii As Integer
        Dim vSpFolder As String = M12.spRaceListFolder
        Dim FileStream As System.IO.StreamWriter

        Created = False
        Dim NumS, NumF As Integer
        Try  'Create the requested RaceListStore file
            ' File.CreateText replaces any existing file, so a failure after this point leaves a
            ' partly written race list.
            FileStream = File.CreateText(vSpFolder & FileName)
            Created = True

        Catch FileException
            MsgBox("Not able to Create" & spDescription)
            Created = False

        End Try
        If Created Then
            HasError = False
            Try  'Write to the RaceListStore file
                FileStream.WriteLine(M12.sp_thisGP_VersionRelease)
                'Write nbr of Sessions and Race/Finales and nbr Finales
                FileStream.WriteLine(xRL.SessionsFinals)
                ' These three digits must agree with what xReadRaceListStore40 decodes from the
                ' same line, since both loop over NumS+NumRF+NumF groups.
                NumS = CType(Left(xRL.SessionsFinals, 1), Integer)
                NumRF = CType(Mid(xRL.SessionsFinals, 2, 1), Integer)
                NumF = CType(Right(xRL.SessionsFinals, 1), Integer)
                For i = 1 To (NumS + NumRF + NumF)
                    FileStream.WriteLine(xRL.NumRaces(i))
                Next
                Race_nr = 0
                For i = 1 To (NumS + NumRF + NumF)
                    For ii = 1 To xRL.NumRaces(i)
                        Race_nr = Race_nr + 1
                        FileStream.WriteLine(xRL.Races(Race_nr))
                    Next ii
                Next i
                ' This trailing entry after the last group mirrors the extra line that both
                ' readers take.
                Race_nr = Race_nr + 1
                FileStream.WriteLine(xRL.Races(Race_nr))
            Catch FileException
                MsgBox("There were errors writing data to" & spDescription)
                HasError = True

            End Try
            Try  'Close file
                FileStream.Close()
                Closed = True

            Catch FileException
                MsgBox("Not able to close" & spDescription)
                Closed = False

            End Try
        End If
        ' Closed is only assigned inside the Created branch, but a failed create already makes
        ' WriteResult True.
        WriteResult = False
        If (Created = False) Or (Closed = False) Or (HasError = True) _
            Then WriteResult = True
    End Sub

    ''' <summary>
    ''' Read SyveVel Start-Up Parameter File
    ''' </summary>
    Public Sub ReadGPFile()
        ' Loads the M12 settings from GP.dat. A missing file, an unknown version and an exception
        ' partway through the read all end in UseFactoryDefaultGPs. That routine resets every
        ' field the version routines assign, including fields already taken from the file.
        Dim ReadSuc As Boolean = False
        Dim ex As Exception
        Dim GP_Version As Integer
        Dim GP_inFile As System.IO.StreamReader
        Try
            GP_inFile = File.OpenText(M12.spSystemFolder & "GP.dat")
            ReadSuc = True
        Catch ex
            ReadSuc = False
            UseFactoryDefaultGPs()
        End Try
        If ReadSuc Then
            Try
                GP_Version = CType(GP_inFile.ReadLine, Integer)
                ' Versions match as exactly 30, 40 to 45, or 450 and above. Other values, such as
                ' 35 or 100, are rejected.
                Select Case GP_Version
                    Case 30
                        ReadGPFile30(GP_inFile)

                    Case 40 To 45
                        ReadGPFile40(GP_inFile)

                    Case Is >= 450
                        ReadGPFile450(GP_inFile)

                    Case Else
                        MsgBox("Invalid version read from file! (Start-Up parameter file)")
                        ' The reader is closed before UseFactoryDefaultGPs because that routine
                        ' recreates GP.dat through WriteGPFile, and this stream would otherwise
                        ' still hold the file open.
                        GP_inFile.Close()
                        UseFactoryDefaultGPs()

                End Select

            Catch ex
                ' An exception in a version routine lands here after some M12 fields were set. The
                ' defaults then overwrite them all.
                GP_inFile.Close()
                UseFactoryDefaultGPs()

            End Try


            ' This Close also runs after the branches above have already closed the stream, and a
            ' repeated Close on a StreamReader has no further effect.
            Try
                GP_inFile.Close()

            Catch ex
                GP_inFile.Close()
                UseFactoryDefaultGPs()

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Reads the version 30 body into M12, one setting per line, in the order WriteGPFile writes
    ''' them. From the paper type onward, an empty line falls back to the matching _FD value. A line
    ''' past the end of the file does too, because ReadLine returns Nothing and VB compares Nothing
    ''' as equal to "", so shorter files still load. Earlier numeric fields have no fallback, and an
    ''' unconvertible line throws to ReadGPFile.
    ''' </summary>
    Public Sub ReadGPFile30(ByVal FileStream As System.IO.StreamReader)
        Dim ReadValue As String
        M12.GP_PrintFolder = FileStream.ReadLine
        M12.GP_BackupFolder = FileStream.ReadLine
        M12.GP_DrawQuality = CType(FileStream.ReadLine, Integer)
        M12.GP_DrawValidationType = CType(FileStream.ReadLine, Char)
        M12.GP_CompLength = FileStream.ReadLine
        M12.GP_CompType = FileStream.ReadLine
        M12.GP_NumSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumFinales = CType(FileStream.ReadLine, Integer)
        M12.GP_NumPreferedLanes = CType(FileStream.ReadLine, Integer)
        M12.GP_MaxNumLines = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesFin = CType(FileStream.ReadLine, Integer)
        M12.GP_RaceType = FileStream.ReadLine
        M12.GP_LanguageChoise = CType(FileStream.ReadLine, Integer)
        M12.GP_DefaultLanguageFile = FileStream.ReadLine
        M12.GP_PaperType = FileStream.ReadLine
        If GP_PaperType = "" Then GP_PaperType = M12.GP_PaperType_FD
        M12.spFtpPublicPath = FileStream.ReadLine
        If spFtpPublicPath = "" Then spFtpPublicPath = spFtpPublicPath_FD
        M12.spFtpSite = FileStream.ReadLine
        If spFtpSite = "" Then spFtpSite = spFtpSite_FD
        M12.spFtpPwdVisible = FileStream.ReadLine
        If spFtpPwdVisible = "" Then spFtpPwdVisible = spFtpPwdVisible_FD

        ReadValue = FileStream.ReadLine
        ' Booleans are parsed from the True or False text that WriteGPFile produces. Text that
        ' CType cannot convert throws.
        If ReadValue = "" Then M12.spFtpEnableSsl = spFtpEnableSsl_FD Else M12.spFtpEnableSsl = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUsePassive = spFtpUsePassive_FD Else M12.spFtpUsePassive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUseBinary = spFtpUseBinary_FD Else M12.spFtpUseBinary = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpKeepAlive = spFtpKeepAlive_FD Else M12.spFtpKeepAlive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpTimeout = spFtpTimeout_FD Else M12.spFtpTimeout = CType(ReadValue, Integer)

        M12.GP_Country = FileStream.ReadLine
        If GP_Country = "" Then GP_Country = GP_Country_FD

    End Sub
    ''' <summary>
    ''' Reads exactly the same line sequence as ReadGPFile30, so versions 30 and 40 to 45 share one
    ''' layout.
    ''' </summary>
    Public Sub ReadGPFile40(ByVal FileStream As System.IO.StreamReader)
        Dim ReadValue As String
        M12.GP_PrintFolder = FileStream.ReadLine
        M12.GP_BackupFolder = FileStream.ReadLine
        M12.GP_DrawQuality = CType(FileStream.ReadLine, Integer)
        M12.GP_DrawValidationType = CType(FileStream.ReadLine, Char)
        M12.GP_CompLength = FileStream.ReadLine
        M12.GP_CompType = FileStream.ReadLine
        M12.GP_NumSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumFinales = CType(FileStream.ReadLine, Integer)
        M12.GP_NumPreferedLanes = CType(FileStream.ReadLine, Integer)
        M12.GP_MaxNumLines = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesFin = CType(FileStream.ReadLine, Integer)
        M12.GP_RaceType = FileStream.ReadLine
        M12.GP_LanguageChoise = CType(FileStream.ReadLine, Integer)
        M12.GP_DefaultLanguageFile = FileStream.ReadLine
        M12.GP_PaperType = FileStream.ReadLine
        If GP_PaperType = "" Then GP_PaperType = M12.GP_PaperType_FD
        M12.spFtpPublicPath = FileStream.ReadLine
        If spFtpPublicPath = "" Then spFtpPublicPath = spFtpPublicPath_FD
        M12.spFtpSite = FileStream.ReadLine
        If spFtpSite = "" Then spFtpSite = spFtpSite_FD
        M12.spFtpPwdVisible = FileStream.ReadLine
        If spFtpPwdVisible = "" Then spFtpPwdVisible = spFtpPwdVisible_FD

        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpEnableSsl = spFtpEnableSsl_FD Else M12.spFtpEnableSsl = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUsePassive = spFtpUsePassive_FD Else M12.spFtpUsePassive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUseBinary = spFtpUseBinary_FD Else M12.spFtpUseBinary = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpKeepAlive = spFtpKeepAlive_FD Else M12.spFtpKeepAlive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpTimeout = spFtpTimeout_FD Else M12.spFtpTimeout = CType(ReadValue, Integer)

        M12.GP_Country = FileStream.ReadLine
        If GP_Country = "" Then GP_Country = GP_Country_FD

    End Sub
    ''' <summary>
    ''' Also reads the same line sequence as ReadGPFile30. Any version of 450 or more selects it.
    ''' </summary>
    Public Sub ReadGPFile450(ByVal FileStream As System.IO.StreamReader)
        Dim ReadValue As String
        M12.GP_PrintFolder = FileStream.ReadLine
        M12.GP_BackupFolder = FileStream.ReadLine
        M12.GP_DrawQuality = CType(FileStream.ReadLine, Integer)
        M12.GP_DrawValidationType = CType(FileStream.ReadLine, Char)
        M12.GP_CompLength = FileStream.ReadLine
        M12.GP_CompType = FileStream.ReadLine
        M12.GP_NumSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumFinales = CType(FileStream.ReadLine, Integer)
        M12.GP_NumPreferedLanes = CType(FileStream.ReadLine, Integer)
        M12.GP_MaxNumLines = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesSes = CType(FileStream.ReadLine, Integer)
        M12.GP_NumRacesFin = CType(FileStream.ReadLine, Integer)
        M12.GP_RaceType = FileStream.ReadLine
        M12.GP_LanguageChoise = CType(FileStream.ReadLine, Integer)
        M12.GP_DefaultLanguageFile = FileStream.ReadLine
        M12.GP_PaperType = FileStream.ReadLine
        If GP_PaperType = "" Then GP_PaperType = M12.GP_PaperType_FD
        M12.spFtpPublicPath = FileStream.ReadLine
        If spFtpPublicPath = "" Then spFtpPublicPath = spFtpPublicPath_FD
        M12.spFtpSite = FileStream.ReadLine
        If spFtpSite = "" Then spFtpSite = spFtpSite_FD
        M12.spFtpPwdVisible = FileStream.ReadLine
        If spFtpPwdVisible = "" Then spFtpPwdVisible = spFtpPwdVisible_FD

        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpEnableSsl = spFtpEnableSsl_FD Else M12.spFtpEnableSsl = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUsePassive = spFtpUsePassive_FD Else M12.spFtpUsePassive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpUseBinary = spFtpUseBinary_FD Else M12.spFtpUseBinary = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpKeepAlive = spFtpKeepAlive_FD Else M12.spFtpKeepAlive = CType(ReadValue, Boolean)
        ReadValue = FileStream.ReadLine
        If ReadValue = "" Then M12.spFtpTimeout = spFtpTimeout_FD Else M12.spFtpTimeout = CType(ReadValue, Integer)

        M12.GP_Country = FileStream.ReadLine
        If GP_Country = "" Then GP_Country = GP_Country_FD

    End Sub

    ''' <summary>
    ''' Sets every setting the GP readers assign back to its M12 _FD value, except the two language
    ''' settings, which are set directly. It then saves the result with WriteGPFile so the next
    ''' start reads it from GP.dat.
    ''' </summary>
    Public Sub UseFactoryDefaultGPs()
        M12.GP_PrintFolder = M12.GP_PrintFolder_FD
        M12.GP_BackupFolder = M12.GP_BackupFolder_FD
        M12.GP_DrawQuality = M12.GP_DrawQuality_FD
        M12.GP_DrawValidationType = M12.GP_DrawValidationType_FD
        M12.GP_CompLength = M12.GP_CompLength_FD
        M12.GP_CompType = M12.GP_CompType_FD
        M12.GP_NumSes = M12.GP_NumSes_FD
        M12.GP_NumFinales = M12.GP_NumFinales_FD
        M12.GP_NumPreferedLanes = M12.GP_NumPreferedLanes_FD
        M12.GP_MaxNumLines = M12.GP_MaxNumLines_FD
        M12.GP_NumRacesSes = M12.GP_NumRacesSes_FD
        M12.GP_NumRacesFin = M12.GP_NumRacesFin_FD
        M12.GP_RaceType = M12.GP_RaceType_FD
        M12.GP_LanguageChoise = 1
        M12.GP_DefaultLanguageFile = ""
        M12.GP_PaperType = M12.GP_PaperType_FD
        M12.spFtpPublicPath = M12.spFtpPublicPath_FD
        M12.spFtpSite = M12.spFtpSite_FD
        M12.spFtpPwdVisible = M12.spFtpPwdVisible_FD
        M12.spFtpEnableSsl = M12.spFtpEnableSsl_FD
        M12.spFtpUsePassive = M12.spFtpUsePassive_FD
        M12.spFtpUseBinary = M12.spFtpUseBinary_FD
        M12.spFtpKeepAlive = M12.spFtpKeepAlive_FD
        M12.spFtpTimeout = M12.spFtpTimeout_FD
        M12.GP_Country = M12.GP_Country_FD
        ' Because the write comes first, its own error or restart message boxes appear before the
        ' factory-default notice.
        WriteGPFile()
        MsgBox("There were errors reading SyveVel StartUp Parameters from the database. Factory Defaults are used instead.")

    End Sub

    ''' <summary>
    ''' Saves the M12 settings to GP.dat, replacing the file, with M12.sp_thisGP_VersionReleaseFix
    ''' as the version line. Failures are reported only by message boxes and nothing is returned, so
    ''' callers cannot tell whether the save worked.
    ''' </summary>
    Public Sub WriteGPFile()
        Dim Writesuc As Boolean = False
        Dim ex As Exception
        Dim GP_OutFile As System.IO.StreamWriter
        Try
            GP_OutFile = File.CreateText(M12.spSystemFolder & "GP.dat")
            Writesuc = True
        Catch ex
            MsgBox("Not able to Create Global Parameter File!")
            ' In auto-test mode the exception text is shown as well.
            If M12.tpAutoTest Then MsgBox(ex.Message)
            Writesuc = False
        End Try
        If Writesuc Then
            Try
                GP_OutFile.WriteLine(M12.sp_thisGP_VersionReleaseFix)
                ' From here on, the order must equal the read order of ReadGPFile30, 40 and 450,
                ' because the readers know each field only by its position.
                GP_OutFile.WriteLine(M12.GP_PrintFolder)
                GP_OutFile.WriteLine(M12.GP_BackupFolder)
                GP_OutFile.WriteLine(GP_DrawQuality)
                GP_OutFile.WriteLine(GP_DrawValidationType)
                GP_OutFile.WriteLine(GP_CompLength)
                GP_OutFile.WriteLine(GP_CompType)
                GP_OutFile.WriteLine(GP_NumSes)
                GP_OutFile.WriteLine(GP_NumFinales)
                GP_OutFile.WriteLine(GP_NumPreferedLanes)
                GP_OutFile.WriteLine(GP_MaxNumLines)
                GP_OutFile.WriteLine(GP_NumRacesSes)
                GP_OutFile.WriteLine(GP_NumRacesFin)
                GP_OutFile.WriteLine(GP_RaceType)

                GP_OutFile.WriteLine(GP_LanguageChoise)
                GP_OutFile.WriteLine(GP_DefaultLanguageFile)
                GP_OutFile.WriteLine(GP_PaperType)

                GP_OutFile.WriteLine(M12.spFtpPublicPath)
                GP_OutFile.WriteLine(M12.spFtpSite)
                GP_OutFile.WriteLine(M12.spFtpPwdVisible)
                ' Booleans are written as True or False text and the timeout as a number, the
                ' forms the readers convert back with CType.
                GP_OutFile.WriteLine(M12.spFtpEnableSsl)
                GP_OutFile.WriteLine(M12.spFtpUsePassive)
                GP_OutFile.WriteLine(M12.spFtpUseBinary)
                GP_OutFile.WriteLine(M12.spFtpKeepAlive)
                GP_OutFile.WriteLine(M12.spFtpTimeout)
                GP_OutFile.WriteLine(M12.GP_Country)

                ' The restart notice appears only after every field was written without an
                ' exception, and is suppressed while M12.spDevelopmentPhase is set.
                If Not M12.spDevelopmentPhase Then MsgBox("Some changes may require that you restart SyveVel before they become effective.")

            Catch ex
                MsgBox("There were errors writing data to the Global Parameter file.")
            End Try
            ' The close sits in its own Try so the file is still closed after a write error.
            Try
                GP_OutFile.Close()
            Catch ex
                MsgBox("Not able to close the Global Parameter file.")
            End Try
        End If
    End Sub

End Module
