' Reads horse-riding registration forms from disk and turns them into competition units.
' Read_Team_RegForms walks every file in a folder, picks a reader by file extension, and copies
' the form held in the shared RF object into a new unit in Comp. It sorts rejected files into
' lines of ErrorString instead of stopping. Read_One_Pair_RegForm_GPRF fills GPRF.GprfInput from
' key/value lines and then copies the pair fields into RF. Both routines depend on RF being
' cleared and the ByRef flags reset before each form is read.
Imports BralaRa.M3b
Imports BralaRa.M4
Imports BralaRa.M12
Imports BralaRa.M13

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "Read GPRF"
    ''' <summary>
    ''' Loads one GPRF text file into RF and reports problems only through the ByRef flags. It sets
    ''' the flags to True and never back to False, so the caller must reset them before each call.
    ''' NotRegForm is not assigned here.
    ''' </summary>
    Private Sub Read_One_Pair_RegForm_GPRF(ByVal FileName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        Dim FileContents() As String
        Dim ALine As String
        Try
            ' GPRF keeps its values between calls, so it is emptied first; otherwise keys missing
            ' from this file would keep the values of the previous one.
            GPRF.ClearAll()
            FileContents = System.IO.File.ReadAllLines(FileName)
            ' Only lines that contain spGPRFDelimeter are used. Each one is stored in
            ' GPRF.GprfInput under the key GprfKey gives for it, with the value GprfValue gives,
            ' and every other line is skipped.
            For Each ALine In FileContents
                If ALine.Contains(spGPRFDelimeter) = True Then
                    GPRF.GprfInput(GprfKey(ALine)) = GprfValue(ALine)
                End If
            Next ALine

            ' Version 30 is accepted and 31 is rejected. If CInt cannot convert the stored text,
            ' it throws, and the Catch below sets ReadError.
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If
            ' Individual, Pair, Team and an empty value pass this check, and any other text is a
            ' read error. Plain And evaluates all four comparisons, but the result is the same as
            ' with AndAlso.
            If GPRF.GprfInput("Competition Type") <> "Individual" And GPRF.GprfInput("Competition Type") <> "Pair" And GPRF.GprfInput("Competition Type") <> "Team" And GPRF.GprfInput("Competition Type") <> "" Then
                ReadError = True
                Exit Sub
            End If
            ' A valid form of any type other than Pair counts as the wrong competition type, not
            ' as a read error, so the caller can report it in a separate list.
            If IsRegForm(GPRF.GprfInput("Competition Type"), GPRF.GprfInput("Competition Type")) = True Then
                If GPRF.GprfInput("Competition Type") <> "Pair" Then
                    WrongCompType = True
                End If
            Else
                ReadError = True
            End If
            ' Stops before RF is touched, so on either flag RF keeps whatever it held when this
            ' routine was entered.
            If WrongCompType = True Or ReadError = True Then
                Exit Sub
            End If
            '
            ' Unit stuff
            '
            RF.UnitName = GPRF.GprfInput("Pair Name")
            ' From here every value is copied as text straight from GprfInput into RF, with no
            ' conversion or validation.
            RF.UnitColor = GPRF.GprfInput("Riding Colour")
            RF.UnitClub = GPRF.GprfInput("Pair Club")
            RF.UnitPhone = GPRF.GprfInput("Pair Phone")
            RF.UnitEmail = GPRF.GprfInput("Pair Email")
            '
            ' Trainer and Team Captain stuff
            '
            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")
            '
            ' First rider stuff
            '
            RF.RiderName(1) = GPRF.GprfInput("Rider 1 Name")
            RF.RiderEmail(1) = GPRF.GprfInput("Rider 1 Email")
            RF.RiderAge(1) = GPRF.GprfInput("Rider 1 Age")
            RF.RiderPhone(1) = GPRF.GprfInput("Rider 1 Phone")
            RF.RiderClub(1) = GPRF.GprfInput("Rider 1 Club")
            RF.RiderLicence(1) = GPRF.GprfInput("Rider 1 Licence")
            RF.RiderHeight(1) = GPRF.GprfInput("Rider 1 Height")
            RF.RiderWeight(1) = GPRF.GprfInput("Rider 1 Weight")
            RF.PonyName(1) = GPRF.GprfInput("Pony 1 Name")
            RF.PonySex(1) = GPRF.GprfInput("Pony 1 Sex")
            ' The pony's born year is stored in RF.PonyAge unchanged, with no age calculated from
            ' it.
            RF.PonyAge(1) = GPRF.GprfInput("Pony 1 Born Year")
            RF.PonyID(1) = GPRF.GprfInput("Pony 1 ID")
            RF.PonyHeight(1) = GPRF.GprfInput("Pony 1 Height")
            RF.PonyOwner(1) = GPRF.GprfInput("Pony 1 Owner")
            RF.GuardianName(1) = GPRF.GprfInput("Parent 1 Name")
            RF.GuardianPhone(1) = GPRF.GprfInput("Parent 1 Phone")
            RF.GuardianEmail(1) = GPRF.GprfInput("Parent 1 Email")
            RF.GroomName(1) = GPRF.GprfInput("Groom 1 Name")
            RF.GroomPhone(1) = GPRF.GprfInput("Groom 1 Phone")
            RF.GroomEmail(1) = GPRF.GprfInput("Groom 1 Email")
            '
            '
            ' Second rider stuff
            '
            RF.RiderName(2) = GPRF.GprfInput("Rider 2 Name")
            RF.RiderEmail(2) = GPRF.GprfInput("Rider 2 Email")
            RF.RiderAge(2) = GPRF.GprfInput("Rider 2 Age")
            RF.RiderPhone(2) = GPRF.GprfInput("Rider 2 Phone")
            RF.RiderClub(2) = GPRF.GprfInput("Rider 2 Club")
            RF.RiderLicence(2) = GPRF.GprfInput("Rider 2 Licence")
            RF.RiderHeight(2) = GPRF.GprfInput("Rider 2 Height")
            RF.RiderWeight(2) = GPRF.GprfInput("Rider 2 Weight")
            RF.PonyName(2) = GPRF.GprfInput("Pony 2 Name")
            RF.PonySex(2) = GPRF.GprfInput("Pony 2 Sex")
            RF.PonyAge(2) = GPRF.GprfInput("Pony 2 Born Year")
            RF.PonyID(2) = GPRF.GprfInput("Pony 2 ID")
            RF.PonyHeight(2) = GPRF.GprfInput("Pony 2 Height")
            RF.PonyOwner(2) = GPRF.GprfInput("Pony 2 Owner")
            RF.GuardianName(2) = GPRF.GprfInput("Parent 2 Name")
            RF.GuardianPhone(2) = GPRF.GprfInput("Parent 2 Phone")
            RF.GuardianEmail(2) = GPRF.GprfInput("Parent 2 Email")
            RF.GroomName(2) = GPRF.GprfInput("Groom 2 Name")
            RF.GroomPhone(2) = GPRF.GprfInput("Groom 2 Phone")
            RF.GroomEmail(2) = GPRF.GprfInput("Groom 2 Email")
            '
            ' Arena party stuff
            '
            RF.ArenaPartyName(1) = GPRF.GprfInput("Arena Party 1 Name")
            RF.ArenaPartyClub(1) = GPRF.GprfInput("Arena Party 1 Club")
            RF.ArenaPartyName(2) = GPRF.GprfInput("Arena Party 2 Name")
            RF.ArenaPartyClub(2) = GPRF.GprfInput("Arena Party 2 Club")
            '
            ' Assistant referee stuff
            '
            RF.AssRefName(1) = GPRF.GprfInput("Assistant Referee 1 Name")
            RF.AssRefClub(1) = GPRF.GprfInput("Assistant Referee 1 Club")
            RF.AssRefLevel(1) = GPRF.GprfInput("Assistant Referee 1 Grade")
            RF.AssRefAge(1) = GPRF.GprfInput("Assistant Referee 1 Age")
            RF.AssRefName(2) = GPRF.GprfInput("Assistant Referee 2 Name")
            RF.AssRefClub(2) = GPRF.GprfInput("Assistant Referee 2 Club")
            RF.AssRefLevel(2) = GPRF.GprfInput("Assistant Referee 2 Grade")
            RF.AssRefAge(2) = GPRF.GprfInput("Assistant Referee 2 Age")
            '
            ' The rest of the Unit stuff
            '
            RF.Nationality(1) = GPRF.GprfInput("Nationality 1")
            RF.Nationality(2) = GPRF.GprfInput("Nationality 2")
            RF.AddInfo = GPRF.GprfInput("Additional Info")
        Catch Excep As Exception
            ' Any exception while reading or copying ends up here. Fields assigned before the
            ' failure stay in RF, so callers must rely on ReadError rather than on RF's contents.
            ReadError = True
        End Try

    End Sub

#End Region

#Region " Spreadsheet Teams "
    ''' <summary>
    ''' Imports every file in FolderToUse as a new unit. ErrorString collects rejected paths by
    ''' index: 1 for subfolders, 4 for unknown extensions, 5 for the wrong competition type, 7 for
    ''' read errors. It needs at least eight elements, and each path is appended after a line break.
    ''' </summary>
    Private Sub Read_Team_RegForms(ByVal FolderToUse As String, ByRef ErrorString() As String)
        Dim files() As String
        Dim Directories() As String
        Dim ReadError As Boolean = False
        Dim FilenameLength As Integer
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim RiderNum As Integer
        Dim NotRegForm As Boolean
        Dim UnknownFileType As Boolean = False
        Dim WrongCompType As Boolean = False
        Dim WrongDivision As Boolean = False
        Dim UnitID As String
        Dim ExtensionType As String
        Dim NewActionIndex As Integer
        Dim ProgressBar As PleaseWait


        ' GetFiles lists only the top level, so files inside subfolders are never read. Those
        ' folders are only reported below.
        files = System.IO.Directory.GetFiles(FolderToUse)
        FilenameLength = files.Length
        ' Grows the array by one slot and shifts every entry up, so the files sit at indices 1 to
        ' FilenameLength. With three files, indices 0 to 3 exist and files(1) holds the first
        ' path. An empty folder gives FilenameLength 0, neither loop runs, and only the progress
        ' window opens and closes.
        ReDim Preserve files(FilenameLength)
        For K = FilenameLength To 1 Step -1
            files(K) = files(K - 1)
        Next K

        ' Slot 0 is blanked because the loop below starts at 1.
        files(0) = ""

        ' Subfolders are not imported. Their paths are listed under ErrorString(1) so the user can
        ' see what was skipped.
        Directories = System.IO.Directory.GetDirectories(FolderToUse)
        If Directories.Length > 0 Then
            For J = 1 To Directories.Length
                ErrorString(1) = ErrorString(1) & vbCrLf & Directories(J - 1)
            Next J
        End If

        ' The wait window stays open for the whole loop and is closed only after the last file.
        ProgressBar = New PleaseWait
        ProgressBar.Show()

        For I = 1 To FilenameLength
            ' RF and every flag are reset for each file. The readers only ever set flags to True,
            ' so a failure from one file would otherwise carry over to the next.
            Call RF.ClearAll()
            ReadError = False
            WrongCompType = False
            NotRegForm = False
            UnknownFileType = False
            WrongDivision = False
            ExtensionType = FindFileExtention(files(I))
            ' Spreadsheet formats and GPRF files go to different team readers with the same flag
            ' parameters. Any other extension is reported and the file is skipped without being
            ' read.
            Select Case ExtensionType
                Case "xls", "xlsx", "ods"
                    Call Read_One_Team_RegForm_SpreadSheet(files(I), ReadError, WrongCompType, NotRegForm)
                Case "gprf"
                    Call Read_One_Team_RegForm_GPRF(files(I), ReadError, WrongCompType, NotRegForm)
                Case Else
                    UnknownFileType = True
                    ErrorString(4) = ErrorString(4) & vbCrLf & files(I)
            End Select

            ' The checks run in order: unknown type, wrong competition type, then read error. A
            ' file flagged as both wrong type and unreadable is reported only under
            ' ErrorString(5). WrongDivision is reset for each file but is not changed anywhere in
            ' this loop.
            If UnknownFileType = False AndAlso WrongDivision = False Then
                If WrongCompType = False Then
                    If ReadError = False Then
                        ' Takes the next free ID and registers it before any field is written
                        ' under it.
                        UnitID = Comp.NextFreeUnitID()
                        Call Comp.AddNewUniqueUnitID(UnitID)
                        ' Start numbers are handed out one rider at a time in rider order. With
                        ' three riders per unit and the next free number 10, riders 1 to 3 would
                        ' get 10, 11 and 12, assuming each call returns the next unused number.
                        If Comp.UseRiderStartNumbers = True Then
                            For RiderNum = 1 To Comp.NumRidersInUnit()
                                Comp.RiderStartNumber(UnitID, RiderNum) = Comp.NextFreeRiderStartNumber()
                            Next RiderNum
                        End If
                        ' Unit and trainer fields copy straight across. RF.UnitColor becomes
                        ' Comp.RidingColor.
                        Comp.UnitName(UnitID) = RF.UnitName
                        Comp.RidingColor(UnitID) = RF.UnitColor
                        Comp.UnitClub(UnitID) = RF.UnitClub
                        Comp.UnitPhone(UnitID) = RF.UnitPhone
                        Comp.UnitEmail(UnitID) = RF.UnitEmail
                        Comp.TrainerName(UnitID) = RF.TrainerName
                        Comp.TrainerEmail(UnitID) = RF.TrainerEmail
                        Comp.TrainerAge(UnitID) = RF.TrainerAge
                        Comp.TrainerPhone(UnitID) = RF.TrainerPhone
                        Comp.TrainerLicence(UnitID) = RF.TrainerLicence
                        Comp.TrainerClub(UnitID) = RF.TrainerClub

                        ' All five rider slots are copied whatever NumRidersInUnit returns, so any
                        ' slot the form left empty is written with RF's cleared value. RF.PonyID
                        ' is stored as Comp.PonyLicence.
                        Comp.RiderName(UnitID, 1) = RF.RiderName(1)
                        Comp.RiderEmail(UnitID, 1) = RF.RiderEmail(1)
                        Comp.RiderAge(UnitID, 1) = RF.RiderAge(1)
                        Comp.RiderPhone(UnitID, 1) = RF.RiderPhone(1)
                        Comp.RiderClub(UnitID, 1) = RF.RiderClub(1)
                        Comp.RiderLicence(UnitID, 1) = RF.RiderLicence(1)
                        Comp.RiderHeight(UnitID, 1) = RF.RiderHeight(1)
                        Comp.RiderWeight(UnitID, 1) = RF.RiderWeight(1)
                        Comp.PonyName(UnitID, 1) = RF.PonyName(1)
                        Comp.PonyAge(UnitID, 1) = RF.PonyAge(1)
                        Comp.PonyLicence(UnitID, 1) = RF.PonyID(1)
                        Comp.PonyHeight(UnitID, 1) = RF.PonyHeight(1)
                        Comp.PonySex(UnitID, 1) = RF.PonySex(1)
                        Comp.PonyOwner(UnitID, 1) = RF.PonyOwner(1)
                        Comp.GuardianName(UnitID, 1) = RF.GuardianName(1)
                        Comp.GuardianPhone(UnitID, 1) = RF.GuardianPhone(1)
                        Comp.GuardianEmail(UnitID, 1) = RF.GuardianEmail(1)
                        Comp.GroomName(UnitID, 1) = RF.GroomName(1)
                        Comp.GroomPhone(UnitID, 1) = RF.GroomPhone(1)
                        Comp.GroomEmail(UnitID, 1) = RF.GroomEmail(1)


                        ' Slot 2 follows the same field mapping as slot 1.
                        Comp.RiderName(UnitID, 2) = RF.RiderName(2)
                        Comp.RiderEmail(UnitID, 2) = RF.RiderEmail(2)
                        Comp.RiderAge(UnitID, 2) = RF.RiderAge(2)
                        Comp.RiderPhone(UnitID, 2) = RF.RiderPhone(2)
                        Comp.RiderClub(UnitID, 2) = RF.RiderClub(2)
                        Comp.RiderLicence(UnitID, 2) = RF.RiderLicence(2)
                        Comp.RiderHeight(UnitID, 2) = RF.RiderHeight(2)
                        Comp.RiderWeight(UnitID, 2) = RF.RiderWeight(2)
                        Comp.PonyName(UnitID, 2) = RF.PonyName(2)
                        Comp.PonyAge(UnitID, 2) = RF.PonyAge(2)
                        Comp.PonyLicence(UnitID, 2) = RF.PonyID(2)
                        Comp.PonyHeight(UnitID, 2) = RF.PonyHeight(2)
                        Comp.PonySex(UnitID, 2) = RF.PonySex(2)
                        Comp.PonyOwner(UnitID, 2) = RF.PonyOwner(2)
                        Comp.GuardianName(UnitID, 2) = RF.GuardianName(2)
                        Comp.GuardianPhone(UnitID, 2) = RF.GuardianPhone(2)
                        Comp.GuardianEmail(UnitID, 2) = RF.GuardianEmail(2)
                        Comp.GroomName(UnitID, 2) = RF.GroomName(2)
                        Comp.GroomPhone(UnitID, 2) = RF.GroomPhone(2)
                        Comp.GroomEmail(UnitID, 2) = RF.GroomEmail(2)

                        ' Slots 3 to 5 exist only for team forms. A pair form read into RF would
                        ' leave them as they were after RF.ClearAll.
                        Comp.RiderName(UnitID, 3) = RF.RiderName(3)
                        Comp.RiderEmail(UnitID, 3) = RF.RiderEmail(3)
                        Comp.RiderAge(UnitID, 3) = RF.RiderAge(3)
                        Comp.RiderPhone(UnitID, 3) = RF.RiderPhone(3)
                        Comp.RiderClub(UnitID, 3) = RF.RiderClub(3)
                        Comp.RiderLicence(UnitID, 3) = RF.RiderLicence(3)
                        Comp.RiderHeight(UnitID, 3) = RF.RiderHeight(3)
                        Comp.RiderWeight(UnitID, 3) = RF.RiderWeight(3)
                        Comp.PonyName(UnitID, 3) = RF.PonyName(3)
                        Comp.PonyAge(UnitID, 3) = RF.PonyAge(3)
                        Comp.PonyLicence(UnitID, 3) = RF.PonyID(3)
                        Comp.PonyHeight(UnitID, 3) = RF.PonyHeight(3)
                        Comp.PonySex(UnitID, 3) = RF.PonySex(3)
                        Comp.PonyOwner(UnitID, 3) = RF.PonyOwner(3)
                        Comp.GuardianName(UnitID, 3) = RF.GuardianName(3)
                        Comp.GuardianPhone(UnitID, 3) = RF.GuardianPhone(3)
                        Comp.GuardianEmail(UnitID, 3) = RF.GuardianEmail(3)
                        Comp.GroomName(UnitID, 3) = RF.GroomName(3)
                        Comp.GroomPhone(UnitID, 3) = RF.GroomPhone(3)
                        Comp.GroomEmail(UnitID, 3) = RF.GroomEmail(3)

                        Comp.RiderName(UnitID, 4) = RF.RiderName(4)
                        Comp.RiderEmail(UnitID, 4) = RF.RiderEmail(4)
                        Comp.RiderAge(UnitID, 4) = RF.RiderAge(4)
                        Comp.RiderPhone(UnitID, 4) = RF.RiderPhone(4)
                        Comp.RiderClub(UnitID, 4) = RF.RiderClub(4)
                        Comp.RiderLicence(UnitID, 4) = RF.RiderLicence(4)
                        Comp.RiderHeight(UnitID, 4) = RF.RiderHeight(4)
                        Comp.RiderWeight(UnitID, 4) = RF.RiderWeight(4)
                        Comp.PonyName(UnitID, 4) = RF.PonyName(4)
                        Comp.PonyAge(UnitID, 4) = RF.PonyAge(4)
                        Comp.PonyLicence(UnitID, 4) = RF.PonyID(4)
                        Comp.PonyHeight(UnitID, 4) = RF.PonyHeight(4)
                        Comp.PonySex(UnitID, 4) = RF.PonySex(4)
                        Comp.PonyOwner(UnitID, 4) = RF.PonyOwner(4)
                        Comp.GuardianName(UnitID, 4) = RF.GuardianName(4)
                        Comp.GuardianPhone(UnitID, 4) = RF.GuardianPhone(4)
                        Comp.GuardianEmail(UnitID, 4) = RF.GuardianEmail(4)
                        Comp.GroomName(UnitID, 4) = RF.GroomName(4)
                        Comp.GroomPhone(UnitID, 4) = RF.GroomPhone(4)
                        Comp.GroomEmail(UnitID, 4) = RF.GroomEmail(4)

                        Comp.RiderName(UnitID, 5) = RF.RiderName(5)
                        Comp.RiderEmail(UnitID, 5) = RF.RiderEmail(5)
                        Comp.RiderAge(UnitID, 5) = RF.RiderAge(5)
                        Comp.RiderPhone(UnitID, 5) = RF.RiderPhone(5)
                        Comp.RiderClub(UnitID, 5) = RF.RiderClub(5)
                        Comp.RiderLicence(UnitID, 5) = RF.RiderLicence(5)
                        Comp.RiderHeight(UnitID, 5) = RF.RiderHeight(5)
                        Comp.RiderWeight(UnitID, 5) = RF.RiderWeight(5)
                        Comp.PonyName(UnitID, 5) = RF.PonyName(5)
                        Comp.PonyAge(UnitID, 5) = RF.PonyAge(5)
                        Comp.PonyLicence(UnitID, 5) = RF.PonyID(5)
                        Comp.PonyHeight(UnitID, 5) = RF.PonyHeight(5)
                        Comp.PonySex(UnitID, 5) = RF.PonySex(5)
                        Comp.PonyOwner(UnitID, 5) = RF.PonyOwner(5)
                        Comp.GuardianName(UnitID, 5) = RF.GuardianName(5)
                        Comp.GuardianPhone(UnitID, 5) = RF.GuardianPhone(5)
                        Comp.GuardianEmail(UnitID, 5) = RF.GuardianEmail(5)
                        Comp.GroomName(UnitID, 5) = RF.GroomName(5)
                        Comp.GroomPhone(UnitID, 5) = RF.GroomPhone(5)
                        Comp.GroomEmail(UnitID, 5) = RF.GroomEmail(5)

                        ' Arena party and assistant referee entries are copied index for index,
                        ' two of each.
                        Comp.ArenaPartyName(UnitID, 1) = RF.ArenaPartyName(1)
                        Comp.ArenaPartyClub(UnitID, 1) = RF.ArenaPartyClub(1)
                        Comp.ArenaPartyName(UnitID, 2) = RF.ArenaPartyName(2)
                        Comp.ArenaPartyClub(UnitID, 2) = RF.ArenaPartyClub(2)
                        Comp.AssRefName(UnitID, 1) = RF.AssRefName(1)
                        Comp.AssRefClub(UnitID, 1) = RF.AssRefClub(1)
                        Comp.AssRefLevel(UnitID, 1) = RF.AssRefLevel(1)
                        Comp.AssRefAge(UnitID, 1) = RF.AssRefAge(1)
                        Comp.AssRefName(UnitID, 2) = RF.AssRefName(2)
                        Comp.AssRefClub(UnitID, 2) = RF.AssRefClub(2)
                        Comp.AssRefLevel(UnitID, 2) = RF.AssRefLevel(2)
                        Comp.AssRefAge(UnitID, 2) = RF.AssRefAge(2)
                        ' Only the first nationality is stored for the unit.
                        Comp.Nationality(UnitID, 1) = RF.Nationality(1)
                        ' Additional info goes through LineFeedToBells, so its line breaks are
                        ' converted before storage instead of being kept as they were in the form.
                        Comp.AddInfo(UnitID) = LineFeedToBells(RF.AddInfo)
                        ' An undo entry is written only when FormIsSaved(4) is True. Imports made
                        ' while it is False cannot be undone through sp_xAction.
                        If Comp.FormIsSaved(4) = True Then
                            '
                            ' Log the action for later Undo possibility (if we are working on the database)
                            '
                            NewActionIndex = GetNewActionIndex()
                            sp_xAction(1, NewActionIndex).Action = "Add"
                            sp_xAction(1, NewActionIndex).Parameter1 = Comp.UnitName(UnitID)
                        End If
                    Else
                        ' The file's type and competition type were acceptable, but reading it
                        ' failed.
                        ErrorString(7) = ErrorString(7) & vbCrLf & files(I)
                    End If
                Else
                    ' The file was a readable registration form, but for a different competition
                    ' type.
                    ErrorString(5) = ErrorString(5) & vbCrLf & files(I)
                End If
            End If
        Next I

        ' Closes the wait window and releases the reference once every file has been handled.
        ProgressBar.Close()
        ProgressBar = Nothing

    End Sub

    Private Sub Read_Team_RegForms_Excel_XLS(ByVal xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)

    End Sub

#End Region

End Class
