' Fills, shows and lays out the race-selection combo boxes of the race form, and can write their
' screen positions to a text file for automated tests. ReLoadRaceBoxItems reads one race list file
' and copies it into every race box and into the three tie-break boxes. Sett_RaceBokser_Visible
' decides which of those boxes are shown and where the tie-break group sits. Both walk columns 1
' to NumSessions + NumSemiFinals + NumFinals of Comp, and ReLoadRaceBoxItems also walks rows 1 to
' sp_MaxNumRaces of cbox_Race, so the control arrays must be at least that large. The tie-break
' layout reads the Location of the last visible race boxes, so those boxes must already be placed
' when it runs.
Imports System.IO
Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one fixed-width line per probed control: the name in columns 1–70, the screen X of
    ''' the control's centre in the next 10, then the screen Y. It runs only when tpAutoTest is set
    ''' and tpAutoTestNumber equals "912"; otherwise no file is created.
    ''' </summary>
    Private Sub DumpControlCoordinates()
        'Brukt til automatisk testing
        Dim s1 As String
        Dim X As Integer, Y As Integer
        Dim pointCenter As Point
        If Not tpAutoTest Then Exit Sub
        If tpAutoTestNumber <> "912" Then Exit Sub


        ' The Using block closes the writer even when the Catch below swallows an error, so the
        ' file keeps every line written before the failure.
        Using sw As New IO.StreamWriter("D:\AutoTestTemp\ControlCoordinatesFormRace.txt")

            Try
                ' Centre in client coordinates. Here / is floating division and CInt rounds half
                ' to even, so a width of 101 gives 50.5 and then 50, while 103 gives 51.5 and then
                ' 52. PointToScreen then turns the point into screen pixels.
                pointCenter = New Point(CInt(cbox_Race(1, 1).Width / 2),
                                        CInt(cbox_Race(1, 1).Height / 2))
                X = cbox_Race(1, 1).PointToScreen(pointCenter).X
                Y = cbox_Race(1, 1).PointToScreen(pointCenter).Y
                ' PadRight never shortens a string, so Left cuts the name to 70 characters and
                ' Left(…,80) trims the X field to 10, keeping Y at column 81 even for long names
                ' or wide numbers.
                s1 = "cbox_Race(1_1)".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                pointCenter = New Point(CInt(cbox_Race(2, 6).Width / 2),
                                        CInt(cbox_Race(2, 6).Height / 2))
                X = cbox_Race(2, 6).PointToScreen(pointCenter).X
                Y = cbox_Race(2, 6).PointToScreen(pointCenter).Y
                s1 = "cbox_Race(2_6)".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                pointCenter = New Point(CInt(cbox_Race(4, 1).Width / 2),
                                        CInt(cbox_Race(4, 1).Height / 2))
                X = cbox_Race(4, 1).PointToScreen(pointCenter).X
                Y = cbox_Race(4, 1).PointToScreen(pointCenter).Y
                s1 = "cbox_Race(4_1)".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                pointCenter = New Point(CInt(cbox_Race(5, 8).Width / 2),
                                        CInt(cbox_Race(5, 8).Height / 2))
                X = cbox_Race(5, 8).PointToScreen(pointCenter).X
                Y = cbox_Race(5, 8).PointToScreen(pointCenter).Y
                s1 = "cbox_Race(5_8)".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                '--------------------------------------------------------------------------------------------------------
                pointCenter = New Point(CInt(cbox_NumRaceSes.Width / 2),
                                        CInt(cbox_NumRaceSes.Height / 2))
                X = cbox_NumRaceSes.PointToScreen(pointCenter).X
                Y = cbox_NumRaceSes.PointToScreen(pointCenter).Y
                s1 = "cbox_NumRaceSes".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                pointCenter = New Point(CInt(cbox_NumRaceSemiFin.Width / 2),
                                        CInt(cbox_NumRaceSemiFin.Height / 2))
                X = cbox_NumRaceSemiFin.PointToScreen(pointCenter).X
                Y = cbox_NumRaceSemiFin.PointToScreen(pointCenter).Y
                s1 = "cbox_NumRaceSemiFin".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                pointCenter = New Point(CInt(cbox_NumRaceFin.Width / 2),
                                        CInt(cbox_NumRaceFin.Height / 2))
                X = cbox_NumRaceFin.PointToScreen(pointCenter).X
                Y = cbox_NumRaceFin.PointToScreen(pointCenter).Y
                s1 = "cbox_NumRaceFin".PadRight(70, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                sw.WriteLine(s1)

                ' One line per column of the race grid, using the same column count as the race
                ' boxes elsewhere, so cbox_NumRacesIndividualy must hold at least that many
                ' entries.
                For n = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
                    pointCenter = New Point(CInt(cbox_NumRacesIndividualy(n).Width / 2),
                                            CInt(cbox_NumRacesIndividualy(n).Height / 2))
                    X = cbox_NumRacesIndividualy(n).PointToScreen(pointCenter).X
                    Y = cbox_NumRacesIndividualy(n).PointToScreen(pointCenter).Y
                    s1 = ("cbox_NumRacesIndividualy(" & n & ")").PadRight(70, " ")
                    s1 = Microsoft.VisualBasic.Left(s1, 70) & X.ToString.PadRight(10, " ")
                    s1 = Microsoft.VisualBasic.Left(s1, 80) & Y.ToString
                    sw.WriteLine(s1)
                Next

            Catch ex As Exception

            End Try
        End Using

    End Sub

    Public Function SubfixString(InString As String, NewLength As Integer) As String

    End Function

    ''' <summary>
    ''' Rebuilds the item lists of the race boxes and the three tie-break boxes from
    ''' Races_&lt;Comp.Type&gt;_&lt;RaceType&gt;.dat in spRacesFolder. The file's first line is
    ''' skipped, the second holds the race count N, and the next N lines are the race names; every
    ''' column shares the same list.
    ''' </summary>
    Public Sub ReLoadRaceBoxItems(RaceType As String)
        Dim aLine As String, n As Integer
        Dim RaceCount As Integer
        Dim sr As IO.StreamReader
        Dim RaceArray(1) As String      ' Bruker bare RaceArray(1) si

        ' Text is blanked for every box up to sp_MaxNumRaces, hidden ones included, so no box
        ' keeps a choice from the previous race list.
        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For rn = 1 To sp_MaxNumRaces
                cbox_Race(s, rn).Text = ""
            Next
        Next

        ' OpenText throws if the file is missing, before any items are touched, so the boxes are
        ' left blanked but still hold their old lists.
        sr = File.OpenText(spRacesFolder &
                            "Races_" & Comp.Type & "_" & RaceType & ".dat")
        Try
        aLine = sr.ReadLine
        ' A count that is not a number makes CInt throw; Finally still closes the reader and the
        ' exception leaves the method. A count of 0 leaves only the blank item in each box.
        RaceCount = CInt(sr.ReadLine)
        ' Races are stored from index 1 and index 0 stays unused. For example, a count of 3 gives
        ' RaceArray(0..3) with the names in 1..3.
        ReDim Preserve RaceArray(RaceCount)
        For n = 1 To RaceCount
            ' If the file ends early, ReadLine returns Nothing, and the later ToString call on
            ' that entry throws.
            RaceArray(n) = sr.ReadLine
        Next
        Finally
            sr.Close()
        End Try


        For s = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For rn = 1 To sp_MaxNumRaces
                cbox_Race(s, rn).Items.Clear()
                For n = 1 To RaceCount
                    cbox_Race(s, rn).Items.Add(RaceArray(n).ToString)
                Next
                ' The empty entry is added last so a user can clear a box by choosing it;
                ' MaxDropDownItems lets up to 30 entries show without scrolling.
                cbox_Race(s, rn).Items.Add("".ToString)
                cbox_Race(s, rn).MaxDropDownItems = 30
            Next
        Next

        ' The tie-break boxes get the same list and the same trailing blank entry as the race
        ' boxes.
        cbox_TieBreakRace(1).Items.Clear()
        cbox_TieBreakRace(2).Items.Clear()
        cbox_TieBreakRace(3).Items.Clear()
        For n = 1 To RaceCount
            cbox_TieBreakRace(1).Items.Add(RaceArray(n).ToString)
            cbox_TieBreakRace(2).Items.Add(RaceArray(n).ToString)
            cbox_TieBreakRace(3).Items.Add(RaceArray(n).ToString)
        Next
        cbox_TieBreakRace(1).Items.Add("".ToString)
        cbox_TieBreakRace(2).Items.Add("".ToString)
        cbox_TieBreakRace(3).Items.Add("".ToString)
        cbox_TieBreakRace(1).MaxDropDownItems = 30
        cbox_TieBreakRace(2).MaxDropDownItems = 30
        cbox_TieBreakRace(3).MaxDropDownItems = 30

    End Sub


    ''' <summary>
    ''' Shows race boxes 1..Comp.NumRaces(cr) in each column and hides the rest up to
    ''' sp_MaxNumRaces. It then places and sizes the tie-break group for a Comp.NumTBRaces of 1 to
    ''' 3.
    ''' </summary>
    Public Sub Sett_RaceBokser_Visible()
        Dim Distance13 As Integer = 25, TieBraker2XPos As Integer, TieBreakerlabelXPos As Integer
        Dim YPos As Integer

        ' An out-of-range count only raises a message. The method carries on, and the Select below
        ' matches no case, so the tie-break boxes are left as they were.
        If Comp.NumTBRaces < 0 Or Comp.NumTBRaces > 3 Then
            MsgBox("Internal Error in Sett_RaceBokser_Visible. NumTBRaces = " & Comp.NumTBRaces)
        End If

        For cr = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals   'These are the colums
            lbl_RaceColumnHeading(cr).Visible = True
            For rr = 1 To Comp.NumRaces(cr)     'Ok, so we set the number of the boxes needed for the column 
                cbox_Race(cr, rr).Visible = True
                ' Not every cell has an A-final-only check box, so empty slots are skipped.
                If Not chbox_AfinalOnly(cr, rr) Is Nothing Then
                    chbox_AfinalOnly(cr, rr).Visible = True
                End If
            Next
            For rr = Comp.NumRaces(cr) + 1 To sp_MaxNumRaces
                cbox_Race(cr, rr).Visible = False
                If Not chbox_AfinalOnly(cr, rr) Is Nothing Then
                    chbox_AfinalOnly(cr, rr).Visible = False
                End If
            Next
        Next

        TieBraker2XPos = 30
        ' The tie-break boxes sit one race-box width plus the interval to the right, less 30,
        ' which leaves room for the sub-labels that start at x 30.
        TieBreakerlabelXPos = RaceBoxLength + RaceBoxInterval - 30
        lbl_TieBreakRace.Visible = False
        If Comp.NumTBRaces > 0 Then
            gbox_TBRaces.Visible = True
            ' Her må tie-break bokser plasseres. Det må gjøres vekk-fra der de befinner seg. 
            YPos = cbox_Race(1, Comp.NumRaces(1)).Location.Y
            ' The group goes 60 pixels below the lower of the last visible race boxes in columns 1
            ' and 2; column 2 is read only when it exists. For example, last boxes at Y 300 and
            ' 340 put the group at Y 400.
            If Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals > 1 Then
                If cbox_Race(2, Comp.NumRaces(2)).Location.Y > YPos Then YPos = cbox_Race(2, Comp.NumRaces(2)).Location.Y
            End If

            gbox_TBRaces.Location = New Point(FirstRaceBoxIndentX, YPos + 60)
        Else
            gbox_TBRaces.Visible = False
        End If

        ' Rows start 40 from the group top and are Distance13 (25) apart, so three boxes sit at Y
        ' 40, 65 and 90; the height adds 20 below the last box.
        Select Case Comp.NumTBRaces
            Case 1
                gbox_TBRaces.Text = txtF02T370
                cbox_TieBreakRace(1).Visible = True
                cbox_TieBreakRace(1).Location = New Point(TieBraker2XPos, 40)
                ' With one box, the width is the box plus 30 on each side, so a 150-wide box gives
                ' 210.
                gbox_TBRaces.Width = 30 + cbox_TieBreakRace(1).Width + 30
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + 20

                lbl_TieBreakRaceSub(1).Visible = False
                lbl_TieBreakRaceSub(2).Visible = False
                lbl_TieBreakRaceSub(3).Visible = False
                cbox_TieBreakRace(2).Visible = False
                cbox_TieBreakRace(3).Visible = False

            Case 2
                gbox_TBRaces.Text = txtF02T371
                cbox_TieBreakRace(1).Location = New Point(TieBreakerlabelXPos, 40)
                cbox_TieBreakRace(1).Visible = True
                lbl_TieBreakRaceSub(1).Location = New Point(TieBraker2XPos, 40)
                lbl_TieBreakRaceSub(1).Visible = True
                lbl_TieBreakRaceSub(1).Text = txtF02T372
                cbox_TieBreakRace(2).Location = New Point(TieBreakerlabelXPos, cbox_TieBreakRace(1).Location.Y + Distance13)
                cbox_TieBreakRace(2).Visible = True
                ' The x here is 30, the same value as TieBraker2XPos, so this label lines up with
                ' the first one.
                lbl_TieBreakRaceSub(2).Location = New Point(30, cbox_TieBreakRace(2).Location.Y)
                lbl_TieBreakRaceSub(2).Visible = True
                lbl_TieBreakRaceSub(2).Text = txtF02T375
                gbox_TBRaces.Width = RaceBoxLength + RaceBoxInterval + RaceBoxLength
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + Distance13 + 20
                lbl_TieBreakRaceSub(3).Visible = False
                cbox_TieBreakRace(3).Visible = False
            Case 3
                gbox_TBRaces.Text = txtF02T371
                cbox_TieBreakRace(1).Location = New Point(TieBreakerlabelXPos, 40)
                cbox_TieBreakRace(1).Visible = True
                lbl_TieBreakRaceSub(1).Location = New Point(TieBraker2XPos, 40)
                lbl_TieBreakRaceSub(1).Visible = True
                lbl_TieBreakRaceSub(1).Text = txtF02T373
                cbox_TieBreakRace(2).Location = New Point(TieBreakerlabelXPos, cbox_TieBreakRace(1).Location.Y + Distance13)
                cbox_TieBreakRace(2).Visible = True
                lbl_TieBreakRaceSub(2).Location = New Point(TieBraker2XPos, cbox_TieBreakRace(2).Location.Y)
                lbl_TieBreakRaceSub(2).Visible = True
                lbl_TieBreakRaceSub(2).Text = txtF02T374
                cbox_TieBreakRace(3).Location = New Point(TieBreakerlabelXPos, cbox_TieBreakRace(2).Location.Y + Distance13)
                cbox_TieBreakRace(3).Visible = True
                lbl_TieBreakRaceSub(3).Location = New Point(TieBraker2XPos, cbox_TieBreakRace(3).Location.Y)
                lbl_TieBreakRaceSub(3).Visible = True
                lbl_TieBreakRaceSub(3).Text = txtF02T375
                gbox_TBRaces.Width = RaceBoxLength + RaceBoxInterval + RaceBoxLength
                gbox_TBRaces.Height = 40 + cbox_TieBreakRace(1).Height + Distance13 + Distance13 + 20
        End Select
    End Sub
    ''' <summary>
    ''' Reads the race files for CompType with the matching equipment file: domestic, international
    ''' and every print language, or custom, or pony. It sets Compatible to False when their lengths
    ''' disagree, and any mismatch ends in a single message. A message box is shown before any of
    ''' this runs.
    ''' </summary>
    Private Sub ReLoadRaceEquipmentTables(CompType As String,
                                          RaceType As String)
        MsgBox("Do not use6")
        Dim DoNotSort As Boolean
        Dim NumCRaces As Integer, NumDRaces As Integer, NumPRaces As Integer
        Dim Compatible As Boolean = True
        Dim i As Integer, l As Integer     ' Brukes i pl løkkene
        Dim RType As String    ' RaceType vil kunne inneholde "Dom" "Int" "Cust" "Pony"
        Dim tempPLRaces() As String

        ' I denne Subrutine ønsker jeg og sjekke at alle arrayed er av lik størrelse og riktige
        ' Jeg velger å sjekke relasjonene mellom disse arrayne:
        ' Races_KA_Int.dat - Equipment_KA_ID.dat 
        ' Races_KA_Dom.dat - Equipment_KA_ID.dat  og PL-verdiene i Races_KA_Dom
        ' Races_KA_Cust.dat - Equipment_KA_Cust.dat 
        ' Races_KA_Pony.dat - Equipment_KA_Pony.dat 
        ' Vi burde og hatt en sjekkdum for international race vs customrace.

        ' Dersom det finnes avvik vil Compatible falle til False.

        RType = RaceType
        Select Case RType
            Case "Int", "Dom"
                ReadAllRaces("Races_" & CompType & "_" & "Dom.dat", RT.Domestic, DoNotSort)
                NumDRaces = RT.Domestic.Length
                ReadAllRaces("Races_" & CompType & "_" & "Int.dat", RT.International, DoNotSort)
                If RT.International.Length <> NumDRaces Then Compatible = False
                ReDim RT.PrintLanguage(spNumPrintLanguages, NumDRaces)
                ReDim tempPLRaces(0)

                For l = 1 To spNumPrintLanguages
                    ReadAllRaces("Races_" & CompType & "_PL_" & PL(l).LanguageName & ".dat", tempPLRaces, DoNotSort)
                    If tempPLRaces.Length <> NumDRaces Then Compatible = False
                    ' Copies indexes 1 up to the shorter length minus one. A 10-entry domestic
                    ' list with an 8-entry language list fills indexes 1..7 and leaves the rest
                    ' unset.
                    For i = 1 To Math.Min(NumDRaces, tempPLRaces.Length) - 1
                        RT.PrintLanguage(l, i) = tempPLRaces(i)
                    Next
                Next

                ReadAllEquipment("Equipment_" & CompType & "_ID.dat")
                ' The lengths match only when Arena holds four entries per race. With 10 races,
                ' Arena must hold 40 entries; 41 gives 10.25 and fails the test.
                If EL.Arena.Length / 4 <> NumDRaces Then Compatible = False

            Case "Cust"
                ReadAllRaces("Races_" & CompType & "_Cust.dat", RT.Custom, DoNotSort)
                NumCRaces = RT.Custom.Length
                ReadAllEquipment("Equipment_" & CompType & "_Cust.dat")
                If EL.Arena.Length / 4 <> NumCRaces Then Compatible = False

            Case "Pony"
                ReadAllRaces("Races_" & CompType & "_Pony.dat", RT.PonyClub, DoNotSort)
                NumPRaces = RT.PonyClub.Length
                ReadAllEquipment("Equipment_" & CompType & "_Pony.dat")
                If EL.Arena.Length / 4 <> NumPRaces Then Compatible = False
        End Select

        If Compatible = False Then MsgBox("Feil i Races og Equipment")
    End Sub

    ''' <summary>
    ''' Forwards the click to PrintRaces with True.
    ''' </summary>
    Private Sub btn_PrintRaces_Click(sender As Object, e As EventArgs) Handles btn_PrintRaces.Click
        Call PrintRaces(True)
    End Sub

End Class
