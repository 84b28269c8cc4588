' Reads a team registration form saved as text lines of the form key, delimiter, value. Each key
' and value goes into GPRF's input store, and then the version and competition type are checked.
' Only a Team form that passes these checks has its fields copied into RF's team, rider, pony,
' guardian, groom, official and nationality slots. GprfKey and GprfValue split each line at the
' first match of M12.spGPRFDelimeter, and IsRegForm decides whether a type string is a known
' competition type. The failure flags are ByRef outputs that the caller inspects afterwards.
Imports OfficeOpenXml

Partial Public Class frm_TPI
    Inherits Form

    ''' <summary>
    ''' Results come back only through the flags: ReadError for an unreadable or invalid file, and
    ''' WrongCompType for a valid form that is not a Team form. When both stay False, RF holds the
    ''' team's data.
    ''' </summary>
    Private Sub Read_One_Team_RegForm_GPRF(ByVal FileName As String, ByRef ReadError As Boolean,
                                           ByRef WrongCompType As Boolean, ByRef NotRegForm As Boolean)
        Dim Lines() As String
        Dim oneLine As String
        Try
            ' Clearing first keeps keys from a previously read file from surviving into this one.
            GPRF.ClearAll()
            Lines = System.IO.File.ReadAllLines(FileName)

            ' Lines without the delimiter are ignored. If a key appears twice, the later line's
            ' value overwrites the earlier one.
            For Each oneLine In Lines
                If oneLine.Contains(M12.spGPRFDelimeter) Then
                    GPRF.GprfInput(GprfKey(oneLine)) = GprfValue(oneLine)
                End If
            Next oneLine
            ' A version text that is not numeric makes CInt throw, and the Catch below then sets
            ' ReadError.
            If CInt(GPRF.GprfInput("GPRF version")) > 30 Then
                ReadError = True
                Exit Sub
            End If
            ' This comparison is case-sensitive, so "team" is rejected here even though IsRegForm
            ' would accept it. An empty type passes this test but fails the next one.
            If GPRF.GprfInput("Competition Type") <> "Individual" And
                GPRF.GprfInput("Competition Type") <> "Pair" And
                GPRF.GprfInput("Competition Type") <> "Team" And
                GPRF.GprfInput("Competition Type") <> "" Then
                ReadError = True
                Exit Sub
            End If

            ' The same value is passed as both arguments. An empty type makes IsRegForm return
            ' False, so it ends in ReadError. Individual and Pair pass but set WrongCompType.
            If IsRegForm(GPRF.GprfInput("Competition Type"),
                      GPRF.GprfInput("Competition Type")) = True Then
                If GPRF.GprfInput("Competition Type") <> "Team" Then
                    WrongCompType = True
                End If
            Else
                ReadError = True
            End If

            ' The flags are only ever set to True in this method and never cleared, so the caller
            ' must pass them in as False.
            If WrongCompType = True Or ReadError = True Then
                Exit Sub
            End If
            ' A team name is the one required field. Every field after it is copied without any
            ' check.
            RF.UnitName = GPRF.GprfInput("Team Name")
            If RF.UnitName = "" Then
                ReadError = True
                Exit Sub
            End If
            RF.UnitColor = GPRF.GprfInput("Riding Colour")
            RF.UnitClub = GPRF.GprfInput("Team Club")
            RF.UnitPhone = GPRF.GprfInput("Team Phone")
            RF.UnitEmail = GPRF.GprfInput("Team Email")
            RF.TrainerName = GPRF.GprfInput("Trainer Name")
            RF.TrainerEmail = GPRF.GprfInput("Trainer Email")
            RF.TrainerAge = GPRF.GprfInput("Trainer Age")
            RF.TrainerPhone = GPRF.GprfInput("Trainer Phone")
            RF.TrainerClub = GPRF.GprfInput("Trainer Club")
            RF.TrainerLicence = GPRF.GprfInput("Trainer Licence")

            ' Rider, pony, parent, groom slots 1 to 5 are filled in the same pattern, with each
            ' number in the key matching the array index.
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
            ' PonyAge receives the "Born Year" text unchanged. No age is calculated from it.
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

            RF.RiderName(3) = GPRF.GprfInput("Rider 3 Name")
            RF.RiderEmail(3) = GPRF.GprfInput("Rider 3 Email")
            RF.RiderAge(3) = GPRF.GprfInput("Rider 3 Age")
            RF.RiderPhone(3) = GPRF.GprfInput("Rider 3 Phone")
            RF.RiderClub(3) = GPRF.GprfInput("Rider 3 Club")
            RF.RiderLicence(3) = GPRF.GprfInput("Rider 3 Licence")
            RF.RiderHeight(3) = GPRF.GprfInput("Rider 3 Height")
            RF.RiderWeight(3) = GPRF.GprfInput("Rider 3 Weight")

            RF.PonyName(3) = GPRF.GprfInput("Pony 3 Name")
            RF.PonySex(3) = GPRF.GprfInput("Pony 3 Sex")
            RF.PonyAge(3) = GPRF.GprfInput("Pony 3 Born Year")
            RF.PonyID(3) = GPRF.GprfInput("Pony 3 ID")
            RF.PonyHeight(3) = GPRF.GprfInput("Pony 3 Height")
            RF.PonyOwner(3) = GPRF.GprfInput("Pony 3 Owner")

            RF.GuardianName(3) = GPRF.GprfInput("Parent 3 Name")
            RF.GuardianPhone(3) = GPRF.GprfInput("Parent 3 Phone")
            RF.GuardianEmail(3) = GPRF.GprfInput("Parent 3 Email")

            RF.GroomName(3) = GPRF.GprfInput("Groom 3 Name")
            RF.GroomPhone(3) = GPRF.GprfInput("Groom 3 Phone")
            RF.GroomEmail(3) = GPRF.GprfInput("Groom 3 Email")

            RF.RiderName(4) = GPRF.GprfInput("Rider 4 Name")
            RF.RiderEmail(4) = GPRF.GprfInput("Rider 4 Email")
            RF.RiderAge(4) = GPRF.GprfInput("Rider 4 Age")
            RF.RiderPhone(4) = GPRF.GprfInput("Rider 4 Phone")
            RF.RiderClub(4) = GPRF.GprfInput("Rider 4 Club")
            RF.RiderLicence(4) = GPRF.GprfInput("Rider 4 Licence")
            RF.RiderHeight(4) = GPRF.GprfInput("Rider 4 Height")
            RF.RiderWeight(4) = GPRF.GprfInput("Rider 4 Weight")

            RF.PonyName(4) = GPRF.GprfInput("Pony 4 Name")
            RF.PonySex(4) = GPRF.GprfInput("Pony 4 Sex")
            RF.PonyAge(4) = GPRF.GprfInput("Pony 4 Born Year")
            RF.PonyID(4) = GPRF.GprfInput("Pony 4 ID")
            RF.PonyHeight(4) = GPRF.GprfInput("Pony 4 Height")
            RF.PonyOwner(4) = GPRF.GprfInput("Pony 4 Owner")

            RF.GuardianName(4) = GPRF.GprfInput("Parent 4 Name")
            RF.GuardianPhone(4) = GPRF.GprfInput("Parent 4 Phone")
            RF.GuardianEmail(4) = GPRF.GprfInput("Parent 4 Email")

            RF.GroomName(4) = GPRF.GprfInput("Groom 4 Name")
            RF.GroomPhone(4) = GPRF.GprfInput("Groom 4 Phone")
            RF.GroomEmail(4) = GPRF.GprfInput("Groom 4 Email")

            RF.RiderName(5) = GPRF.GprfInput("Rider 5 Name")
            RF.RiderEmail(5) = GPRF.GprfInput("Rider 5 Email")
            RF.RiderAge(5) = GPRF.GprfInput("Rider 5 Age")
            RF.RiderPhone(5) = GPRF.GprfInput("Rider 5 Phone")
            RF.RiderClub(5) = GPRF.GprfInput("Rider 5 Club")
            RF.RiderLicence(5) = GPRF.GprfInput("Rider 5 Licence")
            RF.RiderHeight(5) = GPRF.GprfInput("Rider 5 Height")
            RF.RiderWeight(5) = GPRF.GprfInput("Rider 5 Weight")

            RF.PonyName(5) = GPRF.GprfInput("Pony 5 Name")
            RF.PonySex(5) = GPRF.GprfInput("Pony 5 Sex")
            RF.PonyAge(5) = GPRF.GprfInput("Pony 5 Born Year")
            RF.PonyID(5) = GPRF.GprfInput("Pony 5 ID")
            RF.PonyHeight(5) = GPRF.GprfInput("Pony 5 Height")
            RF.PonyOwner(5) = GPRF.GprfInput("Pony 5 Owner")

            RF.GuardianName(5) = GPRF.GprfInput("Parent 5 Name")
            RF.GuardianPhone(5) = GPRF.GprfInput("Parent 5 Phone")
            RF.GuardianEmail(5) = GPRF.GprfInput("Parent 5 Email")

            RF.GroomName(5) = GPRF.GprfInput("Groom 5 Name")
            RF.GroomPhone(5) = GPRF.GprfInput("Groom 5 Phone")
            RF.GroomEmail(5) = GPRF.GprfInput("Groom 5 Email")


            ' Arena party, assistant referee and nationality each have exactly two slots, indexes
            ' 1 and 2.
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


            RF.Nationality(1) = GPRF.GprfInput("Nationality 1")
            RF.Nationality(2) = GPRF.GprfInput("Nationality 2")
            RF.AddInfo = GPRF.GprfInput("Additional Info")

        Catch e As Exception
            ' Any exception, from reading the file, from CInt or from a lookup, becomes ReadError.
            ' RF may already be partly filled when this happens.
            ReadError = True
        End Try
    End Sub


    ''' <summary>
    ''' Returns the text before the first delimiter match, trimmed. For example, with the delimiter
    ''' at position 11, InStr gives 11, so characters 1 to 10 are kept.
    ''' </summary>
    Private Function GprfKey(ByVal textLine As String) As String
        Dim KeyStart As Integer
        Dim Thiskey As String
        KeyStart = InStr(textLine, M12.spGPRFDelimeter)
        KeyStart = (KeyStart - 1)

        ' LTrim and RTrim remove spaces only, so tabs around the key are kept.
        Thiskey = LTrim(RTrim(RTrim(Strings.Left(textLine, KeyStart))))
        If Not String.IsNullOrEmpty(Thiskey) Then
            Return Thiskey
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns everything after the first character of the delimiter match, trimmed. For example, a
    ''' 20-character line with the delimiter at position 11 gives Right(line, 9), which is
    ''' characters 12 to 20. Any later delimiters stay inside the value.
    ''' </summary>
    Private Function GprfValue(ByVal textLine As String) As String
        Dim ValueStart As Integer
        Dim ThisValue As String
        ValueStart = InStr(textLine, M12.spGPRFDelimeter)
        ThisValue = LTrim(RTrim(Strings.Right(textLine, Len(textLine) - ValueStart)))
        If Not String.IsNullOrEmpty(ThisValue) Then
            Return ThisValue
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Returns True when either argument equals Ind, Individual, Pair or Team, ignoring case. The
    ''' first argument is tested before the second.
    ''' </summary>
    Private Function IsRegForm(ThisType1 As String, ThisType2 As String) As Boolean
        Dim RetBool As Boolean = False


        If ThisType1.ToLower = "Ind".ToLower Then
            RetBool = True
        ElseIf ThisType1.ToLower = "Individual".ToLower Then
            RetBool = True
        ElseIf ThisType1.ToLower = "Pair".ToLower Then
            RetBool = True
        ElseIf ThisType1.ToLower = "Team".ToLower Then
            RetBool = True
        ElseIf ThisType2.ToLower = "Ind".ToLower Then
            RetBool = True
        ElseIf ThisType2.ToLower = "Individual".ToLower Then
            RetBool = True
        ElseIf ThisType2.ToLower = "Pair".ToLower Then
            RetBool = True
        ElseIf ThisType2.ToLower = "Team".ToLower Then
            RetBool = True
        End If

        Return RetBool
    End Function

    ''' <summary>
    ''' Expects the line to hold LeadingText, then one character, then the delimiter, and returns
    ''' the text starting two characters after the delimiter. The line must contain the delimiter:
    ''' without it the length becomes -2 and Strings.Left throws.
    ''' </summary>
    Private Function StripGPrfLine2(ByVal InLine As String, ByVal Delimeter As Char,
                                    ByVal LeadingText As String, ByRef ReadError As Boolean) As String
        Dim TestInt As Integer
        Dim RetText As String
        ' For example, in "Name : Bob" with ':' at position 6, this gives 4, so "Name" is compared
        ' with LeadingText.
        TestInt = InStr(InLine, Delimeter) - 2
        If Strings.Left(InLine, TestInt) <> LeadingText Then
            ReadError = True
            ' On a mismatch the function sets ReadError and returns Nothing.
            Exit Function
        End If

        ' Continuing the example, 4 + 4 = 8, so Mid starts at the "B" of "Bob". This skips the
        ' space, the delimiter and the space after it.
        TestInt = TestInt + 4

        RetText = Mid(InLine, TestInt)

        Return RetText
    End Function

    Private Function ReadCellValueBasic(ByVal xlWB As ExcelWorkbook, ByVal cellName As String,
                                        ByVal cellNotFound As Boolean) As String
        cellNotFound = False
        Dim result As String = Nothing
        Return result
    End Function

    Private Function ReadCell(ByVal xlWB As ExcelWorkbook, ByVal oldName As String, ByVal newName As String) As String
        Dim result As String = Nothing
        Return result
    End Function

    ''' <summary>
    ''' Removes every carriage return (13) and replaces each line feed (10) with two bell characters
    ''' (7). For example, "A" CR LF "B" becomes "A", BEL, BEL, "B".
    ''' </summary>
    Private Function LineFeedToBells(ByVal inText As String) As String
        Dim charArray() As Char = inText.ToCharArray() 'holds the existing Entry Form word in char format
        Dim oneChar As Char 'holds each character from Entry Form while it is read
        Dim stringBuilder As String = Nothing 'final string with Bells added if any
        For Each oneChar In charArray
            ' Carriage returns are skipped without being copied, so a Windows line break produces
            ' exactly one pair of bells.
            If Convert.ToInt32(oneChar) <> 13 Then
                If Convert.ToInt32(oneChar) = 10 Then
                    stringBuilder &= ChrW(7) & ChrW(7)
                Else
                    stringBuilder &= oneChar
                End If
            End If
        Next oneChar
        ' An empty input never enters the loop, so the result is Nothing rather than an empty
        ' string.
        Return stringBuilder
    End Function
End Class
