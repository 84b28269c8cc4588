' Loads a team entry workbook with GemBox.Spreadsheet and copies values from its named cells into
' the form's RF record. Rider, pony and guardian data go into slots 1 to 5, and team, trainer and
' official details are read as well. Read_One_Team_RegForm_SpreadSheet first checks the "Team"
' worksheet through IsRegForm and cell A2. It then reads cell B1 to decide whether the extended
' set of fields is read too. Results reach the caller only through RF and the ByRef flags
' ReadError and WrongCompType, which the routine can set to True but never resets to False.
Imports System.Data.SqlClient
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The caller must set ReadError and WrongCompType to False before calling, because this
    ''' routine only ever sets them to True and stops early if either is already True after
    ''' validation. xlName goes straight to ExcelFile.Load, so any path or format problem surfaces
    ''' as an exception and ends in ReadError through the Catch.
    ''' </summary>
    Private Sub Read_One_Team_RegForm_SpreadSheet(ByVal xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        'This function open and reads the data from a Team Entry Form
        'Reads the file, checking that it is correct type and that it contains minimum
        'number of riders.

        Try
            ' The license call has to run before ExcelFile.Load, since GemBox needs a license set
            ' before any workbook is loaded.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")
            Dim ef As ExcelFile
            ef = ExcelFile.Load(xlName)
            Dim ws As ExcelWorksheet
            Dim EA As Boolean
            ' Only the worksheet named "Team" is examined. Any other sheets in the workbook play
            ' no part in validation or data extraction.
            ws = ef.Worksheets.Item("Team")

            ' WrongCompType is set when either the sheet name or cell A2 does not read "Team". A
            ' False result from IsRegForm sets ReadError instead.
            If IsRegForm(ws.Name, CStr(ws.Cells.Item("A2").Value)) Then
                'Check that competition type in file matches requirement for this module
                If ws.Name <> "Team" Or CStr(ws.Cells.Item("A2").Value) <> "Team" Then
                    'this is not the file we are looking for
                    WrongCompType = True
                End If
            Else
                ' The exit test after this block reads the ByRef values, not just what this block
                ' set. So a True passed in by the caller also stops the read before anything is
                ' copied into RF.
                ReadError = True
            End If
            'Check that competition type in file matches requirement for this module
            If WrongCompType = True Or ReadError = True Then Exit Sub

            'extract numbers of riders.
            EA = False
            ' B1 picks the field set. For example, if B1 holds 2, EA is True and the club,
            ' licence, height, weight, owner, groom, arena party, assistant referee and
            ' nationality ranges are read. If B1 holds 1 or is empty, CInt gives 1 or 0 and only
            ' the basic fields are read. Text in B1 that is not numeric makes CInt throw, which
            ' lands in the Catch as ReadError.
            If CInt(ws.Cells.Item("B1").Value) = 2 Then EA = True

            'Extract Team Data
            RF.UnitName = CStr(ws.NamedRanges("TeamName").Range(0, 0).Value)
            ' CStr of an empty cell gives a Nothing string, and VB string "=" treats Nothing as
            ' equal to "". So a blank TeamName cell fails this test just like an empty string
            ' does.
            If RF.UnitName = "" Then
                'No team name given so can not store data - check for empty 
                ReadError = True
                ' Leaving here means UnitName is the only RF field this call has written. Every
                ' other RF field keeps whatever it held before, so RF must not be treated as a
                ' fresh read when ReadError comes back True.
                Exit Sub
            End If
            ' Each field reads only the top-left cell of its named range through Range(0, 0). CStr
            ' turns the value into text whatever its cell type, so numeric cells such as ages or
            ' phone numbers arrive in their string form.
            RF.UnitColor = CStr(ws.NamedRanges("TeamColour").Range(0, 0).Value)
            ' When EA is False, this and every other EA-guarded field is simply skipped rather
            ' than cleared. Those RF fields therefore keep values from any earlier read.
            If EA = True Then RF.UnitClub = CStr(ws.NamedRanges("TeamClub").Range(0, 0).Value)
            If EA = True Then RF.UnitPhone = CStr(ws.NamedRanges("TeamPhone").Range(0, 0).Value)
            If EA = True Then RF.UnitEmail = CStr(ws.NamedRanges("TeamEmail").Range(0, 0).Value)
            RF.TrainerName = CStr(ws.NamedRanges("TrainerName").Range(0, 0).Value)
            If EA = True Then RF.TrainerClub = CStr(ws.NamedRanges("TrainerClub").Range(0, 0).Value)
            If EA = True Then RF.TrainerLicence = CStr(ws.NamedRanges("TrainerLicence").Range(0, 0).Value)
            RF.TrainerEmail = CStr(ws.NamedRanges("TrainerEmail").Range(0, 0).Value)
            RF.TrainerAge = CStr(ws.NamedRanges("TrainerAge").Range(0, 0).Value)
            RF.TrainerPhone = CStr(ws.NamedRanges("TrainerPhone").Range(0, 0).Value)

            'Extract Data for Rider 1
            RF.RiderName(1) = CStr(ws.NamedRanges("TeamRider1Name").Range(0, 0).Value)
            ' Riders, ponies and guardians use array slots 1 to 5, and slot 0 is never written
            ' here. The five blocks are identical apart from the slot number, which appears both
            ' in the array index and in the range name. A field added or renamed must therefore be
            ' changed in all five blocks, or one slot will read a different range from the others.
            If EA = True Then RF.RiderClub(1) = CStr(ws.NamedRanges("TeamRider1Club").Range(0, 0).Value)
            If EA = True Then RF.RiderLicence(1) = CStr(ws.NamedRanges("TeamRider1Licence").Range(0, 0).Value)
            RF.RiderEmail(1) = CStr(ws.NamedRanges("TeamRider1Email").Range(0, 0).Value)
            RF.RiderAge(1) = CStr(ws.NamedRanges("TeamRider1Age").Range(0, 0).Value)
            RF.RiderPhone(1) = CStr(ws.NamedRanges("TeamRider1Phone").Range(0, 0).Value)
            If EA = True Then RF.RiderHeight(1) = CStr(ws.NamedRanges("TeamRider1Height").Range(0, 0).Value)
            If EA = True Then RF.RiderWeight(1) = CStr(ws.NamedRanges("TeamRider1Weight").Range(0, 0).Value)

            'Extract Data for Pony 1
            RF.PonyName(1) = CStr(ws.NamedRanges("TeamPony1Name").Range(0, 0).Value)
            RF.PonyID(1) = CStr(ws.NamedRanges("TeamPony1ID").Range(0, 0).Value)
            ' PonyAge receives the text of the year-born range as it stands. No age is calculated
            ' from it here.
            RF.PonyAge(1) = CStr(ws.NamedRanges("TeamPony1YearBorn").Range(0, 0).Value)
            RF.PonyHeight(1) = CStr(ws.NamedRanges("TeamPony1Height").Range(0, 0).Value)
            RF.PonySex(1) = CStr(ws.NamedRanges("TeamPony1Sex").Range(0, 0).Value)
            If EA = True Then RF.PonyOwner(1) = CStr(ws.NamedRanges("TeamPony1Owner").Range(0, 0).Value)

            'Extract Data for Guardian 1
            RF.GuardianName(1) = CStr(ws.NamedRanges("TeamSup1Name").Range(0, 0).Value)
            RF.GuardianPhone(1) = CStr(ws.NamedRanges("TeamSup1Phone").Range(0, 0).Value)
            RF.GuardianEmail(1) = CStr(ws.NamedRanges("TeamSup1Email").Range(0, 0).Value)
            ' Groom details exist only in the extended field set, while the guardian fields above
            ' are read whatever B1 holds.
            If EA = True Then RF.GroomName(1) = CStr(ws.NamedRanges("TeamGroom1Name").Range(0, 0).Value)
            If EA = True Then RF.GroomPhone(1) = CStr(ws.NamedRanges("TeamGroom1Phone").Range(0, 0).Value)
            If EA = True Then RF.GroomEmail(1) = CStr(ws.NamedRanges("TeamGroom1Email").Range(0, 0).Value)

            'Extract Data for Rider 2
            RF.RiderName(2) = CStr(ws.NamedRanges("TeamRider2Name").Range(0, 0).Value)
            If EA = True Then RF.RiderClub(2) = CStr(ws.NamedRanges("TeamRider2Club").Range(0, 0).Value)
            If EA = True Then RF.RiderLicence(2) = CStr(ws.NamedRanges("TeamRider2Licence").Range(0, 0).Value)
            RF.RiderEmail(2) = CStr(ws.NamedRanges("TeamRider2Email").Range(0, 0).Value)
            RF.RiderAge(2) = CStr(ws.NamedRanges("TeamRider2Age").Range(0, 0).Value)
            RF.RiderPhone(2) = CStr(ws.NamedRanges("TeamRider2Phone").Range(0, 0).Value)
            If EA = True Then RF.RiderHeight(2) = CStr(ws.NamedRanges("TeamRider2Height").Range(0, 0).Value)
            If EA = True Then RF.RiderWeight(2) = CStr(ws.NamedRanges("TeamRider2Weight").Range(0, 0).Value)

            'Extract Data for Pony 2
            RF.PonyName(2) = CStr(ws.NamedRanges("TeamPony2Name").Range(0, 0).Value)
            RF.PonyID(2) = CStr(ws.NamedRanges("TeamPony2ID").Range(0, 0).Value)
            RF.PonyAge(2) = CStr(ws.NamedRanges("TeamPony2YearBorn").Range(0, 0).Value)
            RF.PonyHeight(2) = CStr(ws.NamedRanges("TeamPony2Height").Range(0, 0).Value)
            RF.PonySex(2) = CStr(ws.NamedRanges("TeamPony2Sex").Range(0, 0).Value)
            If EA = True Then RF.PonyOwner(2) = CStr(ws.NamedRanges("TeamPony2Owner").Range(0, 0).Value)

            'Extract Data for Guardian 2
            RF.GuardianName(2) = CStr(ws.NamedRanges("TeamSup2Name").Range(0, 0).Value)
            RF.GuardianPhone(2) = CStr(ws.NamedRanges("TeamSup2Phone").Range(0, 0).Value)
            RF.GuardianEmail(2) = CStr(ws.NamedRanges("TeamSup2Email").Range(0, 0).Value)
            If EA = True Then RF.GroomName(2) = CStr(ws.NamedRanges("TeamGroom2Name").Range(0, 0).Value)
            If EA = True Then RF.GroomPhone(2) = CStr(ws.NamedRanges("TeamGroom2Phone").Range(0, 0).Value)
            If EA = True Then RF.GroomEmail(2) = CStr(ws.NamedRanges("TeamGroom2Email").Range(0, 0).Value)

            'Extract Data for Rider 3
            RF.RiderName(3) = CStr(ws.NamedRanges("TeamRider3Name").Range(0, 0).Value)
            ' Slot 3 follows exactly the same range-naming pattern, with the digit 3 inside each
            ' name.
            If EA = True Then RF.RiderClub(3) = CStr(ws.NamedRanges("TeamRider3Club").Range(0, 0).Value)
            If EA = True Then RF.RiderLicence(3) = CStr(ws.NamedRanges("TeamRider3Licence").Range(0, 0).Value)
            RF.RiderEmail(3) = CStr(ws.NamedRanges("TeamRider3Email").Range(0, 0).Value)
            RF.RiderAge(3) = CStr(ws.NamedRanges("TeamRider3Age").Range(0, 0).Value)
            RF.RiderPhone(3) = CStr(ws.NamedRanges("TeamRider3Phone").Range(0, 0).Value)
            If EA = True Then RF.RiderHeight(3) = CStr(ws.NamedRanges("TeamRider3Height").Range(0, 0).Value)
            If EA = True Then RF.RiderWeight(3) = CStr(ws.NamedRanges("TeamRider3Weight").Range(0, 0).Value)

            'Extract Data for Pony 3
            RF.PonyName(3) = CStr(ws.NamedRanges("TeamPony3Name").Range(0, 0).Value)
            RF.PonyID(3) = CStr(ws.NamedRanges("TeamPony3ID").Range(0, 0).Value)
            RF.PonyAge(3) = CStr(ws.NamedRanges("TeamPony3YearBorn").Range(0, 0).Value)
            RF.PonyHeight(3) = CStr(ws.NamedRanges("TeamPony3Height").Range(0, 0).Value)
            RF.PonySex(3) = CStr(ws.NamedRanges("TeamPony3Sex").Range(0, 0).Value)
            If EA = True Then RF.PonyOwner(3) = CStr(ws.NamedRanges("TeamPony3Owner").Range(0, 0).Value)

            'Extract Data for Guardian 3
            RF.GuardianName(3) = CStr(ws.NamedRanges("TeamSup3Name").Range(0, 0).Value)
            RF.GuardianPhone(3) = CStr(ws.NamedRanges("TeamSup3Phone").Range(0, 0).Value)
            RF.GuardianEmail(3) = CStr(ws.NamedRanges("TeamSup3Email").Range(0, 0).Value)
            If EA = True Then RF.GroomName(3) = CStr(ws.NamedRanges("TeamGroom3Name").Range(0, 0).Value)
            If EA = True Then RF.GroomPhone(3) = CStr(ws.NamedRanges("TeamGroom3Phone").Range(0, 0).Value)
            If EA = True Then RF.GroomEmail(3) = CStr(ws.NamedRanges("TeamGroom3Email").Range(0, 0).Value)

            'Extract Data for Rider 4
            RF.RiderName(4) = CStr(ws.NamedRanges("TeamRider4Name").Range(0, 0).Value)
            If EA = True Then RF.RiderClub(4) = CStr(ws.NamedRanges("TeamRider4Club").Range(0, 0).Value)
            If EA = True Then RF.RiderLicence(4) = CStr(ws.NamedRanges("TeamRider4Licence").Range(0, 0).Value)
            RF.RiderEmail(4) = CStr(ws.NamedRanges("TeamRider4Email").Range(0, 0).Value)
            RF.RiderAge(4) = CStr(ws.NamedRanges("TeamRider4Age").Range(0, 0).Value)
            RF.RiderPhone(4) = CStr(ws.NamedRanges("TeamRider4Phone").Range(0, 0).Value)
            If EA = True Then RF.RiderHeight(4) = CStr(ws.NamedRanges("TeamRider4Height").Range(0, 0).Value)
            If EA = True Then RF.RiderWeight(4) = CStr(ws.NamedRanges("TeamRider4Weight").Range(0, 0).Value)

            'Extract Data for Pony 4
            RF.PonyName(4) = CStr(ws.NamedRanges("TeamPony4Name").Range(0, 0).Value)
            RF.PonyID(4) = CStr(ws.NamedRanges("TeamPony4ID").Range(0, 0).Value)
            RF.PonyAge(4) = CStr(ws.NamedRanges("TeamPony4YearBorn").Range(0, 0).Value)
            RF.PonyHeight(4) = CStr(ws.NamedRanges("TeamPony4Height").Range(0, 0).Value)
            RF.PonySex(4) = CStr(ws.NamedRanges("TeamPony4Sex").Range(0, 0).Value)
            If EA = True Then RF.PonyOwner(4) = CStr(ws.NamedRanges("TeamPony4Owner").Range(0, 0).Value)

            'Extract Data for Guardian 4
            RF.GuardianName(4) = CStr(ws.NamedRanges("TeamSup4Name").Range(0, 0).Value)
            RF.GuardianPhone(4) = CStr(ws.NamedRanges("TeamSup4Phone").Range(0, 0).Value)
            RF.GuardianEmail(4) = CStr(ws.NamedRanges("TeamSup4Email").Range(0, 0).Value)
            If EA = True Then RF.GroomName(4) = CStr(ws.NamedRanges("TeamGroom4Name").Range(0, 0).Value)
            If EA = True Then RF.GroomPhone(4) = CStr(ws.NamedRanges("TeamGroom4Phone").Range(0, 0).Value)
            If EA = True Then RF.GroomEmail(4) = CStr(ws.NamedRanges("TeamGroom4Email").Range(0, 0).Value)

            'Extract Data for Rider 5
            RF.RiderName(5) = CStr(ws.NamedRanges("TeamRider5Name").Range(0, 0).Value)
            ' Slot 5 is the last slot read. A workbook with blank rider rows still fills every
            ' slot, with empty or Nothing strings rather than being skipped.
            If EA = True Then RF.RiderClub(5) = CStr(ws.NamedRanges("TeamRider5Club").Range(0, 0).Value)
            If EA = True Then RF.RiderLicence(5) = CStr(ws.NamedRanges("TeamRider5Licence").Range(0, 0).Value)
            RF.RiderEmail(5) = CStr(ws.NamedRanges("TeamRider5Email").Range(0, 0).Value)
            RF.RiderAge(5) = CStr(ws.NamedRanges("TeamRider5Age").Range(0, 0).Value)
            RF.RiderPhone(5) = CStr(ws.NamedRanges("TeamRider5Phone").Range(0, 0).Value)
            If EA = True Then RF.RiderHeight(5) = CStr(ws.NamedRanges("TeamRider5Height").Range(0, 0).Value)
            If EA = True Then RF.RiderWeight(5) = CStr(ws.NamedRanges("TeamRider5Weight").Range(0, 0).Value)

            'Extract Data for Pony 5
            RF.PonyName(5) = CStr(ws.NamedRanges("TeamPony5Name").Range(0, 0).Value)
            RF.PonyID(5) = CStr(ws.NamedRanges("TeamPony5ID").Range(0, 0).Value)
            RF.PonyAge(5) = CStr(ws.NamedRanges("TeamPony5YearBorn").Range(0, 0).Value)
            RF.PonyHeight(5) = CStr(ws.NamedRanges("TeamPony5Height").Range(0, 0).Value)
            RF.PonySex(5) = CStr(ws.NamedRanges("TeamPony5Sex").Range(0, 0).Value)
            If EA = True Then RF.PonyOwner(5) = CStr(ws.NamedRanges("TeamPony5Owner").Range(0, 0).Value)

            'Extract Data for Guardian 5
            RF.GuardianName(5) = CStr(ws.NamedRanges("TeamSup5Name").Range(0, 0).Value)
            RF.GuardianPhone(5) = CStr(ws.NamedRanges("TeamSup5Phone").Range(0, 0).Value)
            RF.GuardianEmail(5) = CStr(ws.NamedRanges("TeamSup5Email").Range(0, 0).Value)
            If EA = True Then RF.GroomName(5) = CStr(ws.NamedRanges("TeamGroom5Name").Range(0, 0).Value)
            If EA = True Then RF.GroomPhone(5) = CStr(ws.NamedRanges("TeamGroom5Phone").Range(0, 0).Value)
            If EA = True Then RF.GroomEmail(5) = CStr(ws.NamedRanges("TeamGroom5Email").Range(0, 0).Value)

            'Read Arena Party Data
            If EA = True Then RF.ArenaPartyName(1) = CStr(ws.NamedRanges("TeamAP1Name").Range(0, 0).Value)
            ' Arena party and assistant referee entries have two slots each and are read only when
            ' EA is True.
            If EA = True Then RF.ArenaPartyClub(1) = CStr(ws.NamedRanges("TeamAP1Club").Range(0, 0).Value)
            If EA = True Then RF.ArenaPartyName(2) = CStr(ws.NamedRanges("TeamAP2Name").Range(0, 0).Value)
            If EA = True Then RF.ArenaPartyClub(2) = CStr(ws.NamedRanges("TeamAP2Club").Range(0, 0).Value)

            'Read Assitance Referee Data
            If EA = True Then RF.AssRefName(1) = CStr(ws.NamedRanges("TeamAR1Name").Range(0, 0).Value)
            If EA = True Then RF.AssRefClub(1) = CStr(ws.NamedRanges("TeamAR1Club").Range(0, 0).Value)
            ' AssRefLevel is filled from the range named with "Grade", so the RF field and the
            ' workbook range have different names.
            If EA = True Then RF.AssRefLevel(1) = CStr(ws.NamedRanges("TeamAR1Grade").Range(0, 0).Value)
            If EA = True Then RF.AssRefAge(1) = CStr(ws.NamedRanges("TeamAR1Age").Range(0, 0).Value)
            If EA = True Then RF.AssRefName(2) = CStr(ws.NamedRanges("TeamAR2Name").Range(0, 0).Value)
            If EA = True Then RF.AssRefClub(2) = CStr(ws.NamedRanges("TeamAR2Club").Range(0, 0).Value)
            If EA = True Then RF.AssRefLevel(2) = CStr(ws.NamedRanges("TeamAR2Grade").Range(0, 0).Value)
            If EA = True Then RF.AssRefAge(2) = CStr(ws.NamedRanges("TeamAR2Age").Range(0, 0).Value)


            'Extract Nationality Info
            If EA = True Then RF.Nationality(1) = CStr(ws.NamedRanges("TeamNationality").Range(0, 0).Value)
            ' Nationality fills only slot 1 and only for the extended form. AddInfo is read for
            ' both forms and is the last field copied, so reaching this line without an exception
            ' means every range for the chosen field set was found and read.
            RF.AddInfo = CStr(ws.NamedRanges("TeamAddInfo").Range(0, 0).Value)


        Catch ex As Exception
            ' Any exception, whether from loading, a missing sheet or range, or a failed
            ' conversion, ends up here. RF is then left partly filled with whatever was assigned
            ' before the failure, and no other detail of the error reaches the caller.
            ReadError = True
        End Try
    End Sub
End Class
