' Builds line-per-value text snapshots of the competition held in Comp and hands them as byte
' arrays to upload routines running on BackgroundWorker threads. AutoUploadCurrentHeat packs a
' session and heat into an ArgumentType and starts bgw_UploadLastRace. That worker's DoWork turns
' the heat into a LastHeat table and a LiveStream2 table, both with lines sorted by position.
' bgw_UploadLiveStream1 sends the whole competition layout instead, and bgw_UpdateWideScreen sends
' a one-character status. The upload workers share CountryCompHasBeenValidated: until an upload
' reports no error they take the FtpUpload route with competition info attached, and afterwards
' they send only the table through UploadLastHeat.
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts False for each form instance. A worker sets it True after an upload that reports no
    ''' error, which switches later uploads from FtpUpload (which also receives the
    ''' CreateWebCompInfo bytes) to UploadLastHeat (table only). Nothing here sets it back to False.
    ''' </summary>
    Private CountryCompHasBeenValidated As Boolean
#Region "Display, save and create oss document"

#Region "Live Stream 1"
    'Upload LiveStream1 --------------------------------------------------------

    Private Function CreateWebLiveStream1() As String
        ' Writes the full competition layout one value per line, section by section. The sections
        ' are version, type, session count, heats per session, races per heat, lines per heat, the
        ' CF flags, all race names, then per-line unit details shaped by Comp.Type. Every section
        ' walks sessions, then heats, then races or lines, in ascending order.
        Dim c As String
        Dim S, H, RC, L, RR As Integer

        ' c starts as Nothing, which the & operator treats as an empty string, so the first append
        ' needs no initialisation.
        c = c & sp_thisGP_VersionReleaseFix & vbCrLf
        c = c & Comp.Type & vbCrLf

        ' A reader must rebuild the counts from the earlier sections to know how long the later
        ' ones are. For example, 2 sessions with 3 and 2 heats give "2", then "3" and "2", then 5
        ' race counts and 5 line counts, one per heat.
        c = c & TotNumSessions & vbCrLf

        For S = 1 To TotNumSessions
            c = c & Comp.OssNumHeats(S) & vbCrLf
        Next
        For S = 1 To TotNumSessions
            For H = 1 To Comp.OssNumHeats(S)
                c = c & Comp.OsxNumRaces(S, H) & vbCrLf
            Next
        Next
        For S = 1 To TotNumSessions
            For H = 1 To Comp.OssNumHeats(S)
                c = c & Comp.OssNumLines(S, H) & vbCrLf
            Next
        Next
        c = c & Comp.CFtoFinals.ToString & vbCrLf
        ' hasCF is looked up per session but written once per heat, so a session with 3 heats
        ' repeats its value 3 times. This section therefore has as many lines as the race-count
        ' and line-count sections.
        For S = 1 To TotNumSessions
            For H = 1 To Comp.OssNumHeats(S)
                c = c & Comp.hasCF(S).ToString & vbCrLf
            Next
        Next

        'Race Names
        For S = 1 To TotNumSessions
            For H = 1 To Comp.OssNumHeats(S)
                For RC = 1 To Comp.OsxNumRaces(S, H)
                    c = c & Comp.OsxRaces(S, H, RC) & vbCrLf
                Next
            Next
        Next

        ' The unit blocks differ in size by type. Ind writes 3 lines per unit (name, colour, pony
        ' 1), Pair writes 2 + 2×2 = 6, and Team writes 3 + 5×2 = 13.
        If Comp.Type = "Ind" Then
            For S = 1 To TotNumSessions
                For H = 1 To Comp.OssNumHeats(S)
                    For L = 1 To Comp.OssNumLines(S, H)
                        c = c & Comp.OssUnitName(S, H, L) & vbCrLf
                        c = c & Comp.OssRidingColor(S, H, L) & vbCrLf
                        c = c & Comp.OssPonyName(S, H, L, 1) & vbCrLf
                    Next
                Next
            Next
        ElseIf Comp.Type = "Pair" Then
            For S = 1 To TotNumSessions
                For H = 1 To Comp.OssNumHeats(S)
                    For L = 1 To Comp.OssNumLines(S, H)
                        c = c & Comp.OssUnitName(S, H, L) & vbCrLf
                        c = c & Comp.OssRidingColor(S, H, L) & vbCrLf
                        For RR = 1 To 2
                            c = c & Comp.OssRiderName(S, H, L, RR) & vbCrLf
                            c = c & Comp.OssPonyName(S, H, L, RR) & vbCrLf
                        Next
                    Next
                Next
            Next
        ElseIf Comp.Type = "Team" Then
            For S = 1 To TotNumSessions
                For H = 1 To Comp.OssNumHeats(S)
                    For L = 1 To Comp.OssNumLines(S, H)
                        c = c & Comp.OssUnitName(S, H, L) & vbCrLf
                        c = c & Comp.OssRidingColor(S, H, L) & vbCrLf
                        c = c & Comp.OssTrainerName(S, H, L) & vbCrLf
                        For RR = 1 To 5
                            c = c & Comp.OssRiderName(S, H, L, RR) & vbCrLf
                            c = c & Comp.OssPonyName(S, H, L, RR) & vbCrLf
                        Next
                    Next
                Next
            Next
        Else
            ' For any other Comp.Type, a message box is shown and no unit section is appended, but
            ' the layout built so far is still returned.
            MsgBox("Error")
        End If

        Return c

    End Function

    ''' <summary>
    ''' Runs on a worker thread. It builds the competition-info and LiveStream1 tables and sends
    ''' them by the route that CountryCompHasBeenValidated selects.
    ''' </summary>
    Private Sub bgw_UploadLiveStream1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UploadLiveStream1.DoWork
        'Upload LiveStream1
        Dim c, b As Byte()
        Dim TextMessage, PdfName, TableName As String
        Dim HasErrors As Boolean

        ' c (competition info) is used only by the FtpUpload branch; b is the table sent by either
        ' branch.
        c = String2ByteArray(CreateWebCompInfo(1))
        b = String2ByteArray(CreateWebLiveStream1)
        PdfName = "NoPdfFile"
        TableName = "LiveStream1"
        HasErrors = False
        TextMessage = ""

        ' Only UploadLastHeat is given HasErrors. On the FtpUpload branch HasErrors stays False,
        ' so the flag below is set True whatever FtpUpload did.
        If CountryCompHasBeenValidated = False Then
            FtpUpload(False, 1, GP_Country, Comp.ID, c, b, PdfName, TableName)
        Else
            UploadLastHeat(GP_Country, Comp.ID, b, TableName, HasErrors, TextMessage)
        End If

        If HasErrors = False Then
            CountryCompHasBeenValidated = True
            ' e.Result is filled only when tpAutoTest is True; otherwise the worker finishes with
            ' no result message.
            If tpAutoTest = True Then
                e.Result = "LiveStream1.txt was successfully uploded...."
            End If
        Else
            If tpAutoTest = True Then
                e.Result = "It is currently not possible to connect to the web. LiveStream1.txt was NOT uploded!"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Queues an upload of one heat's results. It skips the upload when the competition keeps
    ''' totals only, when auto-upload mode is off, or when no country is set.
    ''' </summary>
    Private Sub AutoUploadCurrentHeat(ByVal S As Integer, ByVal H As Integer)
        If Comp.TotalsOnly = True Then Exit Sub
        If Comp.OSSAutoUploadMode = True Then
            If GP_Country = "" Then
                MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.")
                Exit Sub
            End If
            Try

                ' Session and heat travel in one object because RunWorkerAsync takes a single
                ' argument.
                Dim T1 As New ArgumentType
                T1._S = S ' thisSession
                T1._H = H ' ThisHeat

                ' RunWorkerAsync throws InvalidOperationException if bgw_UploadLastRace is still
                ' busy. The empty Catch drops that request, so this heat is not queued and no
                ' message appears.
                bgw_UploadLastRace.RunWorkerAsync(T1)

            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#Region "Upload Last Heat"

    ''' <summary>
    ''' Builds the LastHeat table for one session and heat. It copies each line's values into local
    ''' arrays, sorts them by position, picks a heat name, then writes a header, the column titles
    ''' and the data columns.
    ''' </summary>
    Private Function CreateWebLastHeat(ByVal S As Integer, ByVal H As Integer) As String
        Dim c As String
        Dim L As Integer
        Dim re As Boolean
        Dim RC As Integer
        Dim HeatName As String

        Dim Adjust As Integer
        ' Arrays are declared with the count as upper bound, so index 0 is unused and lines and
        ' races run from 1. RRE is indexed race first, line second.
        Dim UnitName(Comp.OssNumLines(S, H)) As String
        Dim RRE(Comp.OsxNumRaces(S, H), Comp.OssNumLines(S, H)) As String
        Dim CF(Comp.OssNumLines(S, H)) As String
        Dim PP(Comp.OssNumLines(S, H)) As String
        Dim Total(Comp.OssNumLines(S, H)) As String
        Dim GT(Comp.OssNumLines(S, H)) As String
        Dim Pos(Comp.OssNumLines(S, H)) As String

        Dim TempStr1 As String
        Dim TempStr2 As String

        For L = 1 To Comp.OssNumLines(S, H)
            UnitName(L) = Comp.OssUnitName(S, H, L)
            For RC = 1 To Comp.OsxNumRaces(S, H)
                RRE(RC, L) = Comp.OssRRE(S, H, RC, L)
            Next
            PP(L) = Comp.OssPP(S, H, L)
            Total(L) = Comp.OssTotal(S, H, L)
            CF(L) = Comp.OssCF(S, H, L)
            GT(L) = Comp.OssGT(S, H, L)
            Pos(L) = Comp.OssPos(S, H, L)

        Next

        ' Bubble sort on Pos, repeated until a full pass makes no swap. For positions 3,1,2: pass
        ' one swaps to 1,3,2 and then 1,2,3; pass two swaps nothing and ends the loop.
        re = False
        Do Until re = True

            re = True
            For L = 1 To Comp.OssNumLines(S, H) - 1
                ' CInt needs every Pos to convert to an integer. Equal positions are never
                ' swapped, so tied lines keep their original order.
                If CInt(Pos(L)) > CInt(Pos(L + 1)) Then
                    re = False
                    ' Every per-line array is swapped together, so a row's name, race results, PP,
                    ' total, CF, GT and position stay aligned.
                    TempStr1 = UnitName(L)
                    TempStr2 = UnitName(L + 1)
                    UnitName(L) = TempStr2
                    UnitName(L + 1) = TempStr1
                    For RC = 1 To Comp.OsxNumRaces(S, H)
                        TempStr1 = RRE(RC, L)
                        TempStr2 = RRE(RC, L + 1)
                        RRE(RC, L) = TempStr2
                        RRE(RC, L + 1) = TempStr1
                    Next
                    TempStr1 = PP(L)
                    TempStr2 = PP(L + 1)
                    PP(L) = TempStr2
                    PP(L + 1) = TempStr1
                    TempStr1 = Total(L)
                    TempStr2 = Total(L + 1)
                    Total(L) = TempStr2
                    Total(L + 1) = TempStr1
                    TempStr1 = CF(L)
                    TempStr2 = CF(L + 1)
                    CF(L) = TempStr2
                    CF(L + 1) = TempStr1
                    TempStr1 = GT(L)
                    TempStr2 = GT(L + 1)
                    GT(L) = TempStr2
                    GT(L + 1) = TempStr1
                    TempStr1 = Pos(L)
                    TempStr2 = Pos(L + 1)
                    Pos(L) = TempStr2
                    Pos(L + 1) = TempStr1
                End If
            Next
        Loop

        ' Names come out as, for example, "Session 2, Heat 3" for S=2 and H=3, "Semi-final 2", or
        ' the final letter followed by "Final", with " 1" or " 2" added when there is a double
        ' final. The first session always reads "Session 1".
        If Comp.isSession(S) Then
            If Comp.isFirstSession(S) Then
                HeatName = "Session 1, Heat " & H
            Else
                HeatName = "Session " & S & ", Heat " & H
            End If
        ElseIf Comp.isSemiFinal(S) Then
            HeatName = "Semi-final " & H
        Else
            If Comp.hasDoubleFinal() = False Then
                HeatName = FinalLetter(H) & " Final"
            Else
                If Comp.isFirstDblFinal(S) Then
                    HeatName = FinalLetter(H) & " Final 1"
                Else
                    HeatName = FinalLetter(H) & " Final 2"
                End If
            End If
        End If

        ' Adjust counts the columns after the race columns: Totals and Pos always, plus one for
        ' each of penalty points, carried forward and grand totals when present.
        Adjust = 2
        If Comp.OssUsePP(S, H) = True Then Adjust = Adjust + 1
        If Comp.hasCF(S) = True Then Adjust = Adjust + 1
        If Comp.hasGT(S) = True Then Adjust = Adjust + 1

        c = c & "452" & vbCrLf
        c = c & Comp.OssNumLines(S, H) & vbCrLf 'Number of lines
        c = c & HeatName & vbCrLf 'HeatName
        ' The extra 1 is the unit-name column. With 3 races, penalty points and carried forward
        ' but no grand totals: 1 + 3 + 4 = 8 columns.
        c = c & 1 + Comp.OsxNumRaces(S, H) + Adjust & vbCrLf 'Number of columns
        c = c & vbCrLf

        ' Titles follow the order of the data columns below. The unit-name column has no title
        ' line, so there is one title fewer than the column count.
        For RC = 1 To Comp.OsxNumRaces(S, H)
            c = c & Comp.OsxRaces(S, H, RC) & vbCrLf
        Next
        If Comp.OssUsePP(S, H) = True Then
            c = c & "Penalty Points" & vbCrLf
        End If
        c = c & "Totals" & vbCrLf
        If Comp.hasCF(S) = True Then
            c = c & "Carried Forward" & vbCrLf
        End If
        If Comp.hasGT(S) = True Then
            c = c & "Grand Totals" & vbCrLf
        End If
        c = c & "Pos." & vbCrLf

        ' Data goes out column by column in sorted order. With 3 lines and 2 races that is 3 unit
        ' names, then 6 race results (race 1 for all lines, then race 2), then the optional and
        ' total columns, ending with 3 positions.
        For L = 1 To Comp.OssNumLines(S, H)
            c = c & UnitName(L) & vbCrLf
        Next
        For RC = 1 To Comp.OsxNumRaces(S, H)
            For L = 1 To Comp.OssNumLines(S, H)
                c = c & RRE(RC, L) & vbCrLf
            Next
        Next
        If Comp.OssUsePP(S, H) = True Then
            For L = 1 To Comp.OssNumLines(S, H)
                c = c & PP(L) & vbCrLf
            Next
        End If
        For L = 1 To Comp.OssNumLines(S, H)
            c = c & Total(L) & vbCrLf
        Next
        If Comp.hasCF(S) = True Then
            For L = 1 To Comp.OssNumLines(S, H)
                c = c & CF(L) & vbCrLf
            Next
        End If
        If Comp.hasGT(S) = True Then
            For L = 1 To Comp.OssNumLines(S, H)
                c = c & GT(L) & vbCrLf
            Next
        End If
        For L = 1 To Comp.OssNumLines(S, H)
            c = c & Pos(L) & vbCrLf
        Next

        Return c

    End Function


#End Region

#Region "Create LiveStream2"
    'Update WideScreen while a heat is in progress ------------------

    Private Function CreateWebLiveStream2(ByVal cS As Integer, ByVal cH As Integer) As String
        ' Builds the LiveStream2 table for a heat. It uses the same copying and position sort as
        ' CreateWebLastHeat, but writes the output in three parts, each opened by a "Part n
        ' **********" line.
        Dim c As String
        Dim L As Integer 'Line, For loop
        Dim re As Boolean 'Re-evaluate sort order condition
        Dim RC As Integer 'Race number
        Dim HeatName As String
        Dim Adjust As Integer

        Dim UnitName(Comp.OssNumLines(cS, cH)) As String
        Dim RRE(Comp.OsxNumRaces(cS, cH), Comp.OssNumLines(cS, cH)) As String
        Dim CF(Comp.OssNumLines(cS, cH)) As String
        Dim GT(Comp.OssNumLines(cS, cH)) As String
        Dim PP(Comp.OssNumLines(cS, cH)) As String
        Dim Total(Comp.OssNumLines(cS, cH)) As String
        Dim Pos(Comp.OssNumLines(cS, cH)) As String
        Dim TempStr1 As String
        Dim TempStr2 As String


        For L = 1 To Comp.OssNumLines(cS, cH)
            UnitName(L) = Comp.OssUnitName(cS, cH, L)
            For RC = 1 To Comp.OsxNumRaces(cS, cH)
                RRE(RC, L) = Comp.OssRRE(cS, cH, RC, L)
            Next
            ' PP, CF and GT are copied, and swapped below, only when that column is in use.
            ' Otherwise their entries stay Nothing and the writing loops skip them.
            If Comp.OssUsePP(cS, cH) = True Then
                PP(L) = Comp.OssPP(cS, cH, L)
            End If
            Total(L) = Comp.OssTotal(cS, cH, L)
            If Comp.hasCF(cS) = True Then
                CF(L) = Comp.OssCF(cS, cH, L)
            End If
            If Comp.hasGT(cS) = True Then
                GT(L) = Comp.OssGT(cS, cH, L)
            End If
            Pos(L) = Comp.OssPos(cS, cH, L)
        Next

        re = False
        Do Until re = True
            'Sort lines if necessary
            'If re = True, there have been a change and all lines must be re-evaluated
            re = True    'Set - go out of loop - if two lines are not swapped
            For L = 1 To Comp.OssNumLines(cS, cH) - 1
                If CInt(Pos(L)) > CInt(Pos(L + 1)) Then
                    re = False 'not sorted yet
                    TempStr1 = UnitName(L)
                    TempStr2 = UnitName(L + 1)
                    UnitName(L) = TempStr2
                    UnitName(L + 1) = TempStr1
                    For RC = 1 To Comp.OsxNumRaces(cS, cH)
                        TempStr1 = RRE(RC, L)
                        TempStr2 = RRE(RC, L + 1)
                        RRE(RC, L) = TempStr2
                        RRE(RC, L + 1) = TempStr1
                    Next
                    If Comp.OssUsePP(cS, cH) = True Then
                        TempStr1 = PP(L)
                        TempStr2 = PP(L + 1)
                        PP(L) = TempStr2
                        PP(L + 1) = TempStr1
                    End If
                    TempStr1 = Total(L)
                    TempStr2 = Total(L + 1)
                    Total(L) = TempStr2
                    Total(L + 1) = TempStr1
                    If Comp.hasCF(cS) = True Then
                        TempStr1 = CF(L)
                        TempStr2 = CF(L + 1)
                        CF(L) = TempStr2
                        CF(L + 1) = TempStr1
                    End If
                    If Comp.hasGT(cS) = True Then
                        TempStr1 = GT(L)
                        TempStr2 = GT(L + 1)
                        GT(L) = TempStr2
                        GT(L + 1) = TempStr1
                    End If
                    TempStr1 = Pos(L)
                    TempStr2 = Pos(L + 1)
                    Pos(L) = TempStr2
                    Pos(L + 1) = TempStr1
                End If
            Next
        Loop


        c = c & sp_thisGP_VersionReleaseFix & vbCrLf

        c = c & "Part 1 **********" & vbCrLf

        c = c & cS & vbCrLf
        c = c & cH & vbCrLf
        c = c & Comp.OsxNumRaces(cS, cH) & vbCrLf
        c = c & Comp.OssNumLines(cS, cH) & vbCrLf

        ' These are Booleans, so concatenation writes "True" or "False". They state which optional
        ' columns appear in Part 2.
        c = c & Comp.OssUsePP(cS, cH) & vbCrLf
        c = c & Comp.hasCF(cS) & vbCrLf
        c = c & Comp.hasGT(cS) & vbCrLf

        ' Here L counts races, giving one OssRS line per race.
        For L = 1 To Comp.OsxNumRaces(cS, cH)
            c = c & Comp.OssRS(cS, cH, L).ToString & vbCrLf
        Next

        c = c & "Part 2 **********" & vbCrLf

        'Race Names
        For L = 1 To Comp.OsxNumRaces(cS, cH)
            c = c & Comp.OsxRaces(cS, cH, L) & vbCrLf
        Next
        'Unit names
        For L = 1 To Comp.OssNumLines(cS, cH)
            c = c & UnitName(L) & vbCrLf
        Next
        For RC = 1 To Comp.OsxNumRaces(cS, cH)
            For L = 1 To Comp.OssNumLines(cS, cH)
                c = c & RRE(RC, L) & vbCrLf
            Next
        Next
        If Comp.OssUsePP(cS, cH) = True Then
            For L = 1 To Comp.OssNumLines(cS, cH)
                c = c & PP(L) & vbCrLf
            Next
        End If
        For L = 1 To Comp.OssNumLines(cS, cH)
            c = c & Total(L) & vbCrLf
        Next

        If Comp.hasCF(cS) = True Then
            For L = 1 To Comp.OssNumLines(cS, cH)
                c = c & CF(L) & vbCrLf
            Next
        End If
        If Comp.hasGT(cS) = True Then
            For L = 1 To Comp.OssNumLines(cS, cH)
                c = c & GT(L) & vbCrLf
            Next
        End If
        For L = 1 To Comp.OssNumLines(cS, cH)
            c = c & Pos(L) & vbCrLf
        Next

        ' The Part 3 marker is the last line; nothing follows it.
        c = c & "Part 3 **********" & vbCrLf

        Return c
    End Function

#End Region

    ''' <summary>
    ''' Runs two uploads in turn for the heat in e.Argument. LastHeat goes first, by the same
    ''' validation-dependent route as LiveStream1; LiveStream2 follows.
    ''' </summary>
    Private Sub bgw_UploadLastRace_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UploadLastRace.DoWork
        Dim T1 As ArgumentType = CType(e.Argument, ArgumentType)
        Dim c, b As Byte()
        Dim TextMessage, PdfName, TableName As String
        Dim HasErrors As Boolean


        'Upload lastHeat
        c = String2ByteArray(CreateWebCompInfo(1))
        b = String2ByteArray(CreateWebLastHeat(T1._S, T1._H))
        PdfName = "NoPdfFile"
        TableName = "LastHeat"
        HasErrors = False
        TextMessage = ""
        ' As in the LiveStream1 worker, only the UploadLastHeat branch can report HasErrors.
        If CountryCompHasBeenValidated = False Then
            FtpUpload(False, 1, GP_Country, Comp.ID, c, b, PdfName, TableName)
        Else
            UploadLastHeat(GP_Country, Comp.ID, b, TableName, HasErrors, TextMessage)
        End If
        If HasErrors = False Then
            CountryCompHasBeenValidated = True
        Else
            ' Unlike the LiveStream1 worker, this message is set regardless of tpAutoTest. It is
            ' the only e.Result this worker sets.
            e.Result = "It is currently not possible to connect to the web. Results for the last race was NOT uploded!"
        End If


        'Upload LiveStream2
        b = String2ByteArray(CreateWebLiveStream2(T1._S, T1._H))
        ' LiveStream2 always goes through UploadLastHeat, even before validation. Its HasErrors is
        ' not read afterwards, so its outcome changes neither the flag nor e.Result.
        PdfName = "NoPdfFile"
        TableName = "LiveStream2"
        HasErrors = False
        TextMessage = ""
        UploadLastHeat(GP_Country, Comp.ID, b, TableName, HasErrors, TextMessage)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. e.Error is checked first because reading e.Result after DoWork threw
    ''' raises an exception. A run with no failure leaves e.Result as Nothing and shows nothing.
    ''' </summary>
    Private Sub bgw_UploadLastRace_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_UploadLastRace.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message)
        ElseIf e.Result IsNot Nothing Then
            MsgBox(e.Result)
        End If
    End Sub
#End Region

#Region "Upload status for Wide Screen"


    Private Sub AutoUpdateWideScreen(ByVal HeatInProgress As Boolean)

    End Sub

    ''' <summary>
    ''' Maps the in-progress flag to "1" or "0", the one-character status sent to the WideScreen
    ''' table.
    ''' </summary>
    Private Function CreateNewStatus(ByVal HeatInProgress As Boolean) As String
        Dim c As String
        If HeatInProgress = True Then
            c = "1"
        Else
            c = "0"
        End If
        Return c
    End Function


    ''' <summary>
    ''' Unlike the other upload workers, this one calls UpdateWideScreen directly without checking
    ''' CountryCompHasBeenValidated. It sets a message for both success and failure.
    ''' </summary>
    Private Sub bgw_UpdateWideScreen_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UpdateWideScreen.DoWork
        Dim T1 As WSArguments = CType(e.Argument, WSArguments)
        Dim NewStatus As Byte()
        Dim TableName As String
        Dim HasErrors As Boolean
        Dim TextMessage As String

        NewStatus = String2ByteArray(CreateNewStatus(T1.HeatInProgress))
        TableName = "WideScreen"
        HasErrors = False
        TextMessage = ""

        UpdateWideScreen(GP_Country, Comp.ID, NewStatus, TableName, HasErrors, TextMessage)

        If HasErrors = False Then
            e.Result = "WideScreen successfully updated with new status...."
        Else
            e.Result = "It is currently not possible to connect to the web. WideScreen was not updated with the latest status!"
        End If

    End Sub

    Private Sub bgw_UpdateWideScreen_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_UpdateWideScreen.RunWorkerCompleted
        ' Shows on the UI thread whichever message DoWork left in e.Result.
        MsgBox(e.Result, MsgBoxStyle.Information, "Wide Screen update status...")
    End Sub
#End Region

#Region "Test automatic upload of tables to web"

    ''' <summary>
    ''' Uploads detailed results for the session and heat the form currently displays.
    ''' </summary>
    Private Sub btn_TestUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_TestUpload.Click
        AutoUploadDetailedResults(CurrentlyDisplayedSession, CurrentlyDisplayedHeat)
    End Sub

    ''' <summary>
    ''' Unlike AutoUploadCurrentHeat, this does not check TotalsOnly or OSSAutoUploadMode.
    ''' </summary>
    Private Sub AutoUploadDetailedResults(ByVal thisS As Integer, ByVal thisH As Integer)

        ' Like AutoUploadCurrentHeat, this stops when no country is set.
        If GP_Country = "" Then
            MsgBox("Area/Country is not set. Please close this competition and choose 'File - Start-up Parameters' from the main menu. Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        Try
            Dim args As New DetailedResultsArgs
            args.ThisSession = thisS
            args.ThisHeat = thisH
            ' If the worker is still busy, RunWorkerAsync throws, and the Catch shows that message
            ' instead of dropping the request silently.
            bgw_UpdateDetailedResults.RunWorkerAsync(args)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
