' Adds to the form three ways to read one individual competitor's registration form into the
' shared RF object: from an Excel workbook through named ranges, from a delimited text file read
' line by line in a fixed order, and from the same kind of text file loaded first into the keyed
' GPRF store. All three report their outcome through ByRef flags instead of a return value, and
' they only ever set those flags to True, so the caller must pass them in as False. RF can already
' be partly filled when a flag comes back set, because fields are assigned one at a time before a
' later check or exception stops the read.
Imports System.IO
Imports Microsoft
Imports System.Windows.Forms

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each field comes from the top-left cell of a named range, so the sheet layout can move as
    ''' long as the range names stay the same. Any exception, from loading the file or from
    ''' converting a cell, is caught at the end and reported only as ReadError.
    ''' </summary>
    Private Sub Read_One_Ind_RegForm_SpreadSheet(ByVal xlName As String, _
                                                 ByRef ReadError As Boolean, _
                                                 ByRef WrongCompType As Boolean, _
                                                 ByRef NotRegForm As Boolean, _
                                                 ByRef NoUnitName As Boolean)

        ' Open one individual registration spreadsheet and read it.
        ' Mark spreadsheet cells as RegForm and current as required.

        Dim xl As GemBox.Spreadsheet.ExcelFile
        Dim wksRF As GemBox.Spreadsheet.ExcelWorksheet

        Dim IsCurrent As Boolean

        Try
            GemBox.Spreadsheet.SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")

            xl = GemBox.Spreadsheet.ExcelFile.Load(xlName)

            With xl

                ' The sheet name and the marker in A2 are both checked. If IsRegForm accepts them
                ' but the name is not "Individual" or A2 is not "Ind", this is a valid form for
                ' another competitor type, and WrongCompType is set.
                wksRF = .Worksheets("Individual")

                If IsRegForm(wksRF.Name, CStr(wksRF.Cells("A2").Value)) Then
                    If Not wksRF.Name = "Individual" Or _
                        Not CStr(wksRF.Cells("A2").Value) = "Ind" Then
                        WrongCompType = True
                    End If
                Else
                    ReadError = True
                End If

                If WrongCompType Or ReadError Then Exit Sub

                ' Check to see if this is a possibly "current" Registration file
                IsCurrent = False
                ' B1 holds a version marker. Only the value 2 enables the extra fields guarded by
                ' IsCurrent below. For example, with B1 = 1 the club, licence, trainer, groom,
                ' arena party and assistant referee fields are not assigned and keep whatever RF
                ' already held. A non-numeric B1 makes CInt throw, which the Catch turns into
                ' ReadError.
                If CInt(wksRF.Cells("B1").Value) = 2 Then
                    IsCurrent = True
                End If


                ' These are the items common to the RegForm spreadsheets
                RF.UnitName = CStr(wksRF.NamedRanges("IndRiderName").Range(0, 0).Value)
                ' An empty cell gives Nothing from CStr, and VB string equality treats Nothing as
                ' equal to "", so a blank rider name also fails here. RF.UnitName has already been
                ' assigned by then.
                If RF.UnitName = "" Then
                    ReadError = True
                    Exit Sub
                End If

                RF.UnitColor = CStr(wksRF.NamedRanges("IndColor").Range(0, 0).Value)
                If IsCurrent Then RF.UnitClub = CStr(wksRF.NamedRanges("IndRiderClub").Range(0, 0).Value)
                If IsCurrent Then RF.RiderLicence(1) = CStr(wksRF.NamedRanges("IndRiderLicence").Range(0, 0).Value)

                RF.UnitEmail = CStr(wksRF.NamedRanges("IndRiderEmail").Range(0, 0).Value)

                RF.RiderAge(1) = CStr(wksRF.NamedRanges("IndRiderAge").Range(0, 0).Value)

                RF.UnitPhone = CStr(wksRF.NamedRanges("IndRiderPhone").Range(0, 0).Value)
                If IsCurrent Then RF.RiderHeight(1) = CStr(wksRF.NamedRanges("IndRiderHeight").Range(0, 0).Value)
                If IsCurrent Then RF.RiderWeight(1) = CStr(wksRF.NamedRanges("IndRiderWeight").Range(0, 0).Value)

                RF.PonyName(1) = CStr(wksRF.NamedRanges("IndPonyName").Range(0, 0).Value)
                RF.PonyID(1) = CStr(wksRF.NamedRanges("IndPonyID").Range(0, 0).Value)
                RF.PonyAge(1) = CStr(wksRF.NamedRanges("IndPonyYearBorn").Range(0, 0).Value)
                RF.PonyHeight(1) = CStr(wksRF.NamedRanges("IndPonyHeight").Range(0, 0).Value)
                RF.PonySex(1) = CStr(wksRF.NamedRanges("IndPonySex").Range(0, 0).Value)
                If IsCurrent Then RF.PonyOwner(1) = CStr(wksRF.NamedRanges("IndPonyOwner").Range(0, 0).Value)

                RF.GuardianName(1) = CStr(wksRF.NamedRanges("IndSupName").Range(0, 0).Value)
                RF.GuardianPhone(1) = CStr(wksRF.NamedRanges("IndSupPhone").Range(0, 0).Value)
                RF.GuardianEmail(1) = CStr(wksRF.NamedRanges("IndSupEmail").Range(0, 0).Value)

                If IsCurrent Then RF.TrainerName = CStr(wksRF.NamedRanges("TrainerName").Range(0, 0).Value)
                If IsCurrent Then RF.TrainerClub = CStr(wksRF.NamedRanges("TrainerClub").Range(0, 0).Value)
                If IsCurrent Then RF.TrainerLicence = CStr(wksRF.NamedRanges("TrainerLicence").Range(0, 0).Value)
                If IsCurrent Then RF.TrainerEmail = CStr(wksRF.NamedRanges("TrainerEmail").Range(0, 0).Value)
                If IsCurrent Then RF.TrainerAge = CStr(wksRF.NamedRanges("TrainerAge").Range(0, 0).Value)
                If IsCurrent Then RF.TrainerPhone = CStr(wksRF.NamedRanges("TrainerPhone").Range(0, 0).Value)

                If IsCurrent Then RF.GroomName(1) = CStr(wksRF.NamedRanges("IndGroomName").Range(0, 0).Value)
                If IsCurrent Then RF.GroomPhone(1) = CStr(wksRF.NamedRanges("IndGroomPhone").Range(0, 0).Value)
                If IsCurrent Then RF.GroomEmail(1) = CStr(wksRF.NamedRanges("IndGroomEmail").Range(0, 0).Value)

                If IsCurrent Then RF.ArenaPartyName(1) = CStr(wksRF.NamedRanges("IndAP1Name").Range(0, 0).Value)
                If IsCurrent Then RF.ArenaPartyClub(1) = CStr(wksRF.NamedRanges("IndAP1Club").Range(0, 0).Value)
                If IsCurrent Then RF.ArenaPartyName(2) = CStr(wksRF.NamedRanges("IndAP2Name").Range(0, 0).Value)
                If IsCurrent Then RF.ArenaPartyClub(2) = CStr(wksRF.NamedRanges("IndAP2Club").Range(0, 0).Value)

                If IsCurrent Then RF.AssRefName(1) = CStr(wksRF.NamedRanges("IndAR1Name").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefClub(1) = CStr(wksRF.NamedRanges("IndAR1Club").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefLevel(1) = CStr(wksRF.NamedRanges("IndAR1Grade").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefAge(1) = CStr(wksRF.NamedRanges("IndAR1Age").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefName(2) = CStr(wksRF.NamedRanges("IndAR2Name").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefClub(2) = CStr(wksRF.NamedRanges("IndAR2Club").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefLevel(2) = CStr(wksRF.NamedRanges("IndAR2Grade").Range(0, 0).Value)
                If IsCurrent Then RF.AssRefAge(2) = CStr(wksRF.NamedRanges("IndAR2Age").Range(0, 0).Value)

                If IsCurrent Then RF.Nationality(1) = CStr(wksRF.NamedRanges("IndRiderNationality").Range(0, 0).Value)

                RF.AddInfo = CStr(wksRF.NamedRanges("IndAddInfo").Range(0, 0).Value)

            End With

        Catch excError As Exception
            ' The exception is discarded. The caller learns only that the read failed, not why.
            ReadError = True
        Finally

        End Try


    End Sub

    ''' <summary>
    ''' Reads the text format by position: every ReadLine is assumed to be a particular field, so
    ''' adding, removing or reordering lines in the file shifts every later read. Each
    ''' StripGPrfLine2 call is given the label expected on that line and may set ReadError, which is
    ''' checked after every read so reading stops at the first bad line.
    ''' </summary>
    Private Sub Read_Ind_RegForms_GPrf_OLD1(ByVal FileName As String, _
                                           ByRef ReadError As Boolean, _
                                           ByRef WrongCompType As Boolean, _
                                           ByRef NotRegForm As Boolean)

        'Open comp. registration ".grcrf" file and read  registration info into RF object
        Dim reader As StreamReader
        Dim line As String
        Dim str As String
        Dim nint As Integer

        Try
            reader = File.OpenText(FileName)

            'Read the RegForm version and flag if not current version 
            nint = CInt(StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "GPRF version", ReadError))
            If ReadError Then GoTo DoneReading
            ' Versions above 30 are rejected. For example, 31 sets ReadError, while 30 or lower
            ' continues.
            If nint > 30 Then
                ReadError = True
                GoTo DoneReading
            End If

            ' Read the Type of competitor String and return if NOT a proper RegForm
            str = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Competition Type", ReadError)
            If ReadError Then GoTo DoneReading
            ' The same string is passed as both arguments, because this format has a single
            ' competition-type line rather than the sheet name and cell pair used by the
            ' spreadsheet reader.
            If IsRegForm(str, str) Then
                ' And flag if not an individual 
                If str <> "Individual" Then
                    WrongCompType = True
                End If
            Else
                ReadError = True
            End If
            If WrongCompType Or ReadError Then GoTo DoneReading

            ' Old version - Now direct reading of items with no pony associated

            ' Read the next few lines and discard
            line = reader.ReadLine() 'Blank line
            line = reader.ReadLine() 'Comment Line
            line = reader.ReadLine() 'Comment Line

            RF.RiderName(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Rider Name", ReadError)
            If ReadError Then GoTo DoneReading

            RF.UnitColor = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Riding Colour", ReadError)
            If ReadError Then GoTo DoneReading

            ' Read one item to be discarded - name the between line strings accounts for possible changes in order in GPRF file.
            line = reader.ReadLine() 'Rider Club
            RF.RiderEmail(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Rider Email", ReadError)
            If ReadError Then GoTo DoneReading
            RF.RiderAge(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Rider Age", ReadError)
            If ReadError Then GoTo DoneReading
            RF.RiderPhone(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Rider Phone", ReadError)
            If ReadError Then GoTo DoneReading

            RF.PonyName(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Pony Name", ReadError)
            If ReadError Then GoTo DoneReading

            ' Read 4 items to be discarded - name the between line strings accounts for possible changes in order in GPRF file.
            line = reader.ReadLine() 'Pony Born Year
            line = reader.ReadLine() 'Pony Height
            line = reader.ReadLine() 'Pony Sex
            line = reader.ReadLine() 'Pony Owner

            RF.GuardianName(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Parent Name", ReadError)
            If ReadError Then GoTo DoneReading
            RF.GuardianPhone(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Parent Phone", ReadError)
            If ReadError Then GoTo DoneReading
            RF.GuardianEmail(1) = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Parent Email", ReadError)
            If ReadError Then GoTo DoneReading

            RF.AddInfo = StripGPrfLine2(reader.ReadLine(), spGPRFDelimeter, "Additional Info", ReadError)
            If ReadError Then GoTo DoneReading

' Every GoTo jumps here, still inside the Try, so an early exit skips the remaining fields but
' still reaches the close below.
DoneReading:

        Catch excError As Exception
            ReadError = True
        Finally
        End Try

        ' Closing sits in its own Try after the main one, so it runs on every path. Any error from
        ' closing is discarded without touching ReadError.
        Try
            reader.Close()
        Catch excError As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Loads every delimited line into GPRF keyed by its label and then looks fields up by name, so
    ''' the order of lines in the file does not matter. Unlike the spreadsheet reader, every field
    ''' is assigned regardless of version.
    ''' </summary>
    Private Sub Read_One_Ind_RegForm_GPRF(ByVal FileName As String, _
                                          ByRef ReadError As Boolean, _
                                          ByRef WrongCompType As Boolean, _
                                          ByRef NotRegForm As Boolean)

        ' Read one .grcrf file for an Individual competitor and fill in the RF object 
        Dim lines() As String   ' Lines in .grcrf file
        Dim line As String      ' A line from .grcrf file

        Try
            ' GPRF is cleared before this file's lines are stored into it.
            GPRF.ClearAll()

            ' Read all the lines of the file into an array
            lines = File.ReadAllLines(FileName)

            ' Put all the delimited lines into the GPRF object
            For Each line In lines
                ' Only lines containing the delimiter are stored, so blank lines and comment lines
                ' fall through. The delimiter is passed through CStr because Contains is given a
                ' string here.
                If line.Contains(CStr(spGPRFDelimeter)) Then
                    GPRF.GprfInput(GprfKey(line)) = GprfValue(line)
                End If
            Next

            ' Read the RegForm version and flag if not current version 
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If

            ' Read the Type of competitor String and return if NOT a proper RegForm
            If Not GPRF.GprfInput("Competition Type") = "Individual" And _
               Not GPRF.GprfInput("Competition Type") = "Pair" And _
               Not GPRF.GprfInput("Competition Type") = "Team" And _
               Not GPRF.GprfInput("Competition Type") = "" Then
                ReadError = True
                Exit Sub
            End If

            If IsRegForm(GPRF.GprfInput("Competition Type"), GPRF.GprfInput("Competition Type")) Then
                ' And flag if not an individual 
                If Not GPRF.GprfInput("Competition Type") = "Individual" Then
                    WrongCompType = True
                End If
            Else
                ReadError = True
            End If
            If WrongCompType Or ReadError Then Exit Sub

            ' These are the items common to both current and older RegForms. 
            RF.UnitName = GPRF.GprfInput("Rider Name")
            ' As in the spreadsheet reader, a blank rider name rejects the form after RF.UnitName
            ' has already been overwritten.
            If RF.UnitName = "" Then
                ReadError = True
                Exit Sub
            End If

            RF.UnitColor = GPRF.GprfInput("Riding Colour")
            RF.UnitClub = GPRF.GprfInput("Rider Club")
            RF.UnitPhone = GPRF.GprfInput("Rider Phone")
            RF.UnitEmail = GPRF.GprfInput("Rider Email")

            RF.RiderAge(1) = GPRF.GprfInput("Rider Age")
            RF.RiderLicence(1) = GPRF.GprfInput("Rider Licence")
            RF.RiderHeight(1) = GPRF.GprfInput("Rider Height")
            RF.RiderWeight(1) = GPRF.GprfInput("Rider Weight")

            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")

            RF.PonyName(1) = GPRF.GprfInput("Pony Name")
            RF.PonyAge(1) = GPRF.GprfInput("Pony Born Year")
            RF.PonyID(1) = GPRF.GprfInput("Pony ID")
            RF.PonyHeight(1) = GPRF.GprfInput("Pony Height")
            RF.PonySex(1) = GPRF.GprfInput("Pony Sex")
            RF.PonyOwner(1) = GPRF.GprfInput("Pony Owner")

            RF.GuardianName(1) = GPRF.GprfInput("Parent Name")
            RF.GuardianPhone(1) = GPRF.GprfInput("Parent Phone")
            RF.GuardianEmail(1) = GPRF.GprfInput("Parent Email")

            RF.GroomName(1) = GPRF.GprfInput("Groom Name")
            RF.GroomPhone(1) = GPRF.GprfInput("Groom Phone")
            RF.GroomEmail(1) = GPRF.GprfInput("Groom Email")

            RF.ArenaPartyName(1) = GPRF.GprfInput("Arena Party 1 Name")
            RF.ArenaPartyClub(1) = GPRF.GprfInput("Arena Party 1 Club")
            RF.ArenaPartyName(2) = GPRF.GprfInput("Arena Party 2 Name")
            RF.ArenaPartyClub(2) = GPRF.GprfInput("Arena Party 2 Club")

            RF.AssRefName(1) = GPRF.GprfInput("Assistant Referee 1 Name")
            RF.AssRefClub(1) = GPRF.GprfInput("Assistant Referee 1 Club")
            RF.AssRefLevel(1) = GPRF.GprfInput("Assistant Referee 1 Grade")
            RF.AssRefAge(1) = GPRF.GprfInput("Assistant Referee 1 Age")
            RF.AssRefName(2) = GPRF.GprfInput("Assistant Referee 2 Name")
            RF.AssRefClub(2) = GPRF.GprfInput("Assistant Referee 2 Club")
            RF.AssRefLevel(2) = GPRF.GprfInput("Assistant Referee 2 Grade")
            RF.AssRefAge(2) = GPRF.GprfInput("Assistant Referee 2 Age")

            ' Both nationality slots are filled here, whereas the spreadsheet reader fills only
            ' slot 1.
            RF.Nationality(1) = GPRF.GprfInput("Nationality 1")
            RF.Nationality(2) = GPRF.GprfInput("Nationality 2")

            RF.AddInfo = GPRF.GprfInput("Additional Info")

        Catch excError As Exception
            ' Errors from the file read, a version conversion, or a lookup all end here as
            ' ReadError, with the fields assigned before the failure left in RF.
            ReadError = True
        End Try

    End Sub

End Class
