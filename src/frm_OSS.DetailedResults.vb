' Builds a plain-text report of every heat's results for the current competition and uploads it
' from a background worker. CreateDetailedResults walks all sessions, semifinals and finals and
' writes one value per CRLF-terminated line in three parts: counts first, then a block of headers
' and columns for each heat, then a fixed closing note. Finals heats are written in descending
' heat order throughout, and the caller's heat number is mirrored to match that order. DoWork
' turns the report into bytes and sends it through UpdateDetailedResults or FtpUpload, depending
' on the shared CountryCompHasBeenValidated flag. RunWorkerCompleted then shows any error or
' result message.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports GemBox.Spreadsheet
Imports GemBox.Spreadsheet.WebExtensions
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the whole report, using the function's own name as the accumulator. It starts as
    ''' Nothing, which string concatenation treats as empty. thisS picks a stage and thisH a heat
    ''' within it; together they decide which heats get their lines reordered by position.
    ''' </summary>
    Private Function CreateDetailedResults(ByVal thisS As Integer, ByVal thisH As Integer) As String
        Dim i As Integer
        Dim j As Integer
        Dim z As String
        Dim zz As String
        Dim TieBreak As Boolean
        Dim line1 As Integer
        Dim line2 As Integer

        Dim NumHeatsThisS As Integer = Comp.OssNumHeats(thisS)
        ' For finals, the heat number is mirrored to fit the descending order used below. For
        ' example, with NumHeatsThisS = 4, a thisH of 1 becomes 4 - 1 + 1 = 4.
        If Comp.isSession(thisS) Or Comp.isSemiFinal(thisS) Then
            thisH = thisH
        Else
            thisH = NumHeatsThisS - thisH + 1
        End If

        Dim NumHeatsAllSD As Integer
        Dim NumLinesAll As Integer
        Dim HeatRev As Integer

        Dim AllRRE(,) As String
        Dim AllPP() As String
        Dim AllTotal() As String
        Dim AllCF() As String
        Dim AllGT() As String
        Dim AllPos() As String
        Dim AllUnitName() As String

        ' Later loops assume stages are numbered consecutively: sessions first, then semifinals,
        ' then finals, from 1 to this total.
        NumHeatsAllSD = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        NumLinesAll = 0
        ' NumLinesAll ends up as the largest heat count of any stage, not a line count. It sizes
        ' the second dimension of numMR; for heat counts 3, 5 and 2 it becomes 5.
        For i = 1 To NumHeatsAllSD
            If NumLinesAll < Comp.OssNumHeats(i) Then NumLinesAll = Comp.OssNumHeats(i)
        Next

        Dim numMR(,) As Integer
        ReDim numMR(NumHeatsAllSD, NumLinesAll)

        ' numMR holds the number of extra result columns per heat. The base of 2 matches the
        ' always-written Totals and Pos. columns, and each optional column adds one. A heat with
        ' penalty points and grand totals but no carried-forward gets 4.
        For i = 1 To NumHeatsAllSD
            For j = 1 To Comp.OssNumHeats(i)
                numMR(i, j) = 2
                If Comp.OssUsePP(i, j) Then numMR(i, j) += 1
                If Comp.hasCF(i) Then numMR(i, j) += 1
                If Comp.hasGT(i) Then numMR(i, j) += 1
            Next
        Next

        ' The version/release text is always the first line of the report.
        CreateDetailedResults += sp_thisGP_VersionReleaseFix & vbCrLf

        '******************** Z1 *********************
        CreateDetailedResults += "Part 1 **********" & vbCrLf
        ' Session and heat are joined with no separator, so 2 and 3 give "23". For finals, the
        ' heat written here is the mirrored value.
        CreateDetailedResults += thisS & thisH & vbCrLf
        CreateDetailedResults += Comp.NumSessions & vbCrLf
        '************** Number of T2/Phases Z4 ***************
        ' --------------------------------------------------------------
        CreateDetailedResults += Comp.NumSemiFinals & vbCrLf
        '************** Number of T3/Phases Z5 ***************
        ' --------------------------------------------------------------
        CreateDetailedResults += Comp.NumFinals & vbCrLf
        '************** Number of Heats for T1 ***************
        ' --------------------------------------------------------------
        For i = 1 To NumHeatsAllSD
            ' One heat count per stage, in stage order.
            CreateDetailedResults += Comp.OssNumHeats(i) & vbCrLf
        Next
        '************** Number of races for session 1 ***************
        ' --------------------------------------------------------------
        For i = 1 To Comp.LastSession
            ' Race counts per heat come in the same stage order as above. Session and semifinal
            ' heats ascend, and final heats descend.
            For j = 1 To Comp.OssNumHeats(i)
                CreateDetailedResults += Comp.OsxNumRaces(i, j) & vbCrLf
            Next
        Next
        '************** Number of races for semifinals ***************
        ' --------------------------------------------------------------
        For i = Comp.FirstSemiFinal To Comp.LastSemiFinal
            For j = 1 To Comp.OssNumHeats(i)
                CreateDetailedResults += Comp.OsxNumRaces(i, j) & vbCrLf
            Next
        Next
        '************** Number of races for finals ***************
        ' --------------------------------------------------------------
        For i = Comp.FirstFinal To Comp.LastFinal
            ' Final heats are written from the highest heat number down, the same order used for
            ' every finals section below.
            For j = Comp.OssNumHeats(i) To 1 Step -1
                CreateDetailedResults += Comp.OsxNumRaces(i, j) & vbCrLf
            Next
        Next

        '************** Any number of race sno one heat and class. ***************
        ' --------------------------------------------------------------
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals
            ' Column counts follow the same stage and heat order as the race counts, so a reader
            ' can pair the two lists by position.
            For j = 1 To Comp.OssNumHeats(i)
                CreateDetailedResults += numMR(i, j) & vbCrLf
            Next
        Next

        For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For j = Comp.OssNumHeats(i) To 1 Step -1
                CreateDetailedResults += numMR(i, j) & vbCrLf
            Next
        Next
        '************** Any number of lines for each heat and class ***************
        ' --------------------------------------------------------------
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For j = 1 To Comp.OssNumHeats(i)
                ' Line counts per heat follow the same order. They tell a reader how many values
                ' each column in Part 2 holds.
                CreateDetailedResults += Comp.OssNumLines(i, j) & vbCrLf
            Next
        Next
        For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For j = Comp.OssNumHeats(i) To 1 Step -1
                CreateDetailedResults += Comp.OssNumLines(i, j) & vbCrLf
            Next
        Next

        ' Part 2 has one block per heat: the header rows, then the data columns one after another.
        CreateDetailedResults += "Part 2 **********" & vbCrLf
        '************************************************************************************
        '******************** Z2 ************************************************************
        '************************************************************************************
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For j = 1 To Comp.OssNumHeats(i)
                ' The header rows are the stage description, the heat description, each race name,
                ' and then labels for optional columns. The labels are written under the same
                ' conditions as the data columns further down, so labels and columns stay paired.
                CreateDetailedResults += Comp.SessionDesc(i, False, False) & vbCrLf
                CreateDetailedResults += Comp.HeatDesc(i, j, Comp.OssNumHeats(i), True, False, True, False) & vbCrLf
                For k = 1 To Comp.OsxNumRaces(i, j)
                    CreateDetailedResults += Comp.OsxRaces(i, j, k) & vbCrLf
                Next
                If Comp.OssUsePP(i, j) Then CreateDetailedResults += "Penalty Points" & vbCrLf
                CreateDetailedResults += "Totals" & vbCrLf
                If Comp.hasCF(i) Then CreateDetailedResults += "Carried Forward" & vbCrLf
                If Comp.hasGT(i) Then CreateDetailedResults += "Grand Totals" & vbCrLf
                CreateDetailedResults += "Pos." & vbCrLf

                ' Each ReDim drops the previous heat's data and sizes arrays for this heat. Index
                ' 0 stays unused because every loop starts at 1.
                ReDim AllUnitName(Comp.OssNumLines(i, j))

                ReDim AllRRE(Comp.OsxNumRaces(i, j), Comp.OssNumLines(i, j))

                ReDim AllPP(Comp.OssNumLines(i, j))
                ReDim AllTotal(Comp.OssNumLines(i, j))

                ReDim AllCF(Comp.OssNumLines(i, j))
                ReDim AllGT(Comp.OssNumLines(i, j))
                ReDim AllPos(Comp.OssNumLines(i, j))

                ' Values are copied into local arrays so the sort below reorders only this report,
                ' not the data in Comp.
                For thisL = 1 To Comp.OssNumLines(i, j)

                    AllUnitName(thisL) = Comp.OssUnitName(i, j, thisL)
                    For qR = 1 To Comp.OsxNumRaces(i, j)
                        AllRRE(qR, thisL) = Comp.OssRRE(i, j, qR, thisL)
                    Next

                    AllPP(thisL) = Comp.OssPP(i, j, thisL)
                    AllTotal(thisL) = Comp.OssTotal(i, j, thisL)
                    AllCF(thisL) = Comp.OssCF(i, j, thisL)
                    AllGT(thisL) = Comp.OssGT(i, j, thisL)
                    AllPos(thisL) = Comp.OssPos(i, j, thisL)
                Next
                'TieBreak | Tie Break

                If i < thisS Or (i = thisS And j <= thisH) Then
                    ' Only heats up to the target are sorted: heats in an earlier stage, or in the
                    ' target stage with a heat number at or below thisH. Later heats are written
                    ' in stored order.
                    Dim TieB As Boolean = False
                    ' This is a bubble sort by ascending position. Passes repeat until one makes
                    ' no swap. Lines with equal positions are never swapped, so they keep their
                    ' stored order. For positions 3,1,2, the first pass gives 1,3,2 and then
                    ' 1,2,3; the second pass makes no swap and the loop ends.
                    Do Until TieB
                        TieB = True
                        ' With zero or one line this loop has no iterations, so TieB stays True
                        ' and the sort finishes after one pass.
                        For line1 = 1 To Comp.OssNumLines(i, j) - 1
                            If M4.GPC_StrToInt(AllPos(line1)) > M4.GPC_StrToInt(AllPos(line1 + 1)) Then
                                TieB = False
                                z = AllUnitName(line1)
                                zz = AllUnitName(line1 + 1)
                                AllUnitName(line1) = zz
                                AllUnitName(line1 + 1) = z

                                ' Every column of a line is swapped together, so names, race
                                ' results, totals and positions stay on the same line.
                                For qR = 1 To Comp.OsxNumRaces(i, j)
                                    z = AllRRE(qR, line1)
                                    zz = AllRRE(qR, line1 + 1)
                                    AllRRE(qR, line1) = zz
                                    AllRRE(qR, line1 + 1) = z
                                Next

                                z = AllPP(line1)
                                zz = AllPP(line1 + 1)
                                AllPP(line1) = zz
                                AllPP(line1 + 1) = z

                                z = AllTotal(line1)
                                zz = AllTotal(line1 + 1)
                                AllTotal(line1) = zz
                                AllTotal(line1 + 1) = z

                                z = AllCF(line1)
                                zz = AllCF(line1 + 1)
                                AllCF(line1) = zz
                                AllCF(line1 + 1) = z

                                z = AllGT(line1)
                                zz = AllGT(line1 + 1)
                                AllGT(line1) = zz
                                AllGT(line1 + 1) = z

                                z = AllPos(line1)
                                zz = AllPos(line1 + 1)
                                AllPos(line1) = zz
                                AllPos(line1 + 1) = z

                            End If
                        Next
                    Loop
                End If

                ' Output is column by column: all unit names first, then each race's results for
                ' all lines, then the optional and fixed columns.
                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllUnitName(line2) & vbCrLf
                Next

                ' Races form the outer loop, so each race's results for all lines appear together,
                ' in the sorted line order.
                For qR = 1 To Comp.OsxNumRaces(i, j)
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllRRE(qR, line2) & vbCrLf
                    Next
                Next

                ' Penalty points are written only when the "Penalty Points" label was written for
                ' this heat, keeping labels and columns matched.
                If Comp.OssUsePP(i, j) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllPP(line2) & vbCrLf
                    Next
                End If

                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllTotal(line2) & vbCrLf
                Next

                ' Carried-forward values depend on the stage, not the heat, like their label
                ' above.
                If Comp.hasCF(i) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllCF(line2) & vbCrLf
                    Next
                End If

                If Comp.hasGT(i) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllGT(line2) & vbCrLf
                    Next
                End If

                ' Positions always come last. For sorted heats they ascend.
                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllPos(line2) & vbCrLf
                Next

            Next
        Next
        ' Finals use the same block layout, with heats visited from highest to lowest.
        For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For j = Comp.OssNumHeats(i) To 1 Step -1
                CreateDetailedResults += Comp.SessionDesc(i, False, False) & vbCrLf
                CreateDetailedResults += Comp.HeatDesc(i, j, Comp.OssNumHeats(i), True, False, True, False) & vbCrLf
                For k = 1 To Comp.OsxNumRaces(i, j)
                    CreateDetailedResults += Comp.OsxRaces(i, j, k) & vbCrLf
                Next
                If Comp.OssUsePP(i, j) Then CreateDetailedResults += "Penalty Points" & vbCrLf
                CreateDetailedResults += "Totals" & vbCrLf
                If Comp.hasCF(i) Then CreateDetailedResults += "Carried Forward" & vbCrLf
                If Comp.hasGT(i) Then CreateDetailedResults += "Grand Totals" & vbCrLf
                CreateDetailedResults += "Pos." & vbCrLf

                ReDim AllUnitName(Comp.OssNumLines(i, j))

                ' Arrays are resized per final heat, just as for the earlier stages.
                ReDim AllRRE(Comp.OsxNumRaces(i, j), Comp.OssNumLines(i, j))

                ReDim AllPP(Comp.OssNumLines(i, j))
                ReDim AllTotal(Comp.OssNumLines(i, j))

                ReDim AllCF(Comp.OssNumLines(i, j))
                ReDim AllGT(Comp.OssNumLines(i, j))
                ReDim AllPos(Comp.OssNumLines(i, j))

                For thisL = 1 To Comp.OssNumLines(i, j)

                    AllUnitName(thisL) = Comp.OssUnitName(i, j, thisL)
                    For qR = 1 To Comp.OsxNumRaces(i, j)
                        AllRRE(qR, thisL) = Comp.OssRRE(i, j, qR, thisL)
                    Next

                    AllPP(thisL) = Comp.OssPP(i, j, thisL)
                    AllTotal(thisL) = Comp.OssTotal(i, j, thisL)
                    AllCF(thisL) = Comp.OssCF(i, j, thisL)
                    AllGT(thisL) = Comp.OssGT(i, j, thisL)
                    AllPos(thisL) = Comp.OssPos(i, j, thisL)
                Next
                'TieBreak | Tie Break

                HeatRev = NumHeatsThisS - j + 1
                ' HeatRev mirrors j using the target stage's heat count and is compared with thisH
                ' as adjusted at the top. When i equals thisS, that count equals this stage's own,
                ' so with 4 heats, j = 4 gives HeatRev = 1. When i is below thisS, HeatRev has no
                ' effect.
                If i < thisS Or (i = thisS And HeatRev <= thisH) Then
                    ' This is the same ascending bubble sort as for sessions and semifinals,
                    ' moving whole lines.
                    TieBreak = False
                    Do Until TieBreak
                        TieBreak = True
                        For line1 = 1 To Comp.OssNumLines(i, j) - 1
                            If M4.GPC_StrToInt(AllPos(line1)) > M4.GPC_StrToInt(AllPos(line1 + 1)) Then
                                TieBreak = False
                                z = AllUnitName(line1)
                                zz = AllUnitName(line1 + 1)
                                AllUnitName(line1) = zz
                                AllUnitName(line1 + 1) = z

                                For qR = 1 To Comp.OsxNumRaces(i, j)
                                    z = AllRRE(qR, line1)
                                    zz = AllRRE(qR, line1 + 1)
                                    AllRRE(qR, line1) = zz
                                    AllRRE(qR, line1 + 1) = z
                                Next

                                z = AllPP(line1)
                                zz = AllPP(line1 + 1)
                                AllPP(line1) = zz
                                AllPP(line1 + 1) = z

                                z = AllTotal(line1)
                                zz = AllTotal(line1 + 1)
                                AllTotal(line1) = zz
                                AllTotal(line1 + 1) = z

                                z = AllCF(line1)
                                zz = AllCF(line1 + 1)
                                AllCF(line1) = zz
                                AllCF(line1 + 1) = z

                                z = AllGT(line1)
                                zz = AllGT(line1 + 1)
                                AllGT(line1) = zz
                                AllGT(line1 + 1) = z

                                z = AllPos(line1)
                                zz = AllPos(line1 + 1)
                                AllPos(line1) = zz
                                AllPos(line1 + 1) = z

                            End If
                        Next
                    Loop
                End If

                ' The column output order matches the session and semifinal blocks exactly.
                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllUnitName(line2) & vbCrLf
                Next

                ' Race results are again grouped by race, with lines in sorted order.
                For qR = 1 To Comp.OsxNumRaces(i, j)
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllRRE(qR, line2) & vbCrLf
                    Next
                Next

                If Comp.OssUsePP(i, j) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllPP(line2) & vbCrLf
                    Next
                End If

                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllTotal(line2) & vbCrLf
                Next

                If Comp.hasCF(i) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllCF(line2) & vbCrLf
                    Next
                End If

                If Comp.hasGT(i) Then
                    For line2 = 1 To Comp.OssNumLines(i, j)
                        CreateDetailedResults += AllGT(line2) & vbCrLf
                    Next
                End If

                ' Final positions close each heat block.
                For line2 = 1 To Comp.OssNumLines(i, j)
                    CreateDetailedResults += AllPos(line2) & vbCrLf
                Next

            Next
        Next

        ' Part 3 is fixed text, and its last line has no trailing CRLF.
        CreateDetailedResults += "Part 3 **********" & vbCrLf

        '************************************************************************************
        '******************** Z3 - Tiebreak results not uploaded!**************
        '************************************************************************************
        CreateDetailedResults += "Tie-Break info not uploaded for this version/release"

    End Function


    ''' <summary>
    ''' Runs on the worker thread. e.Argument must be a DetailedResultsArgs carrying the session and
    ''' heat to report up to.
    ''' </summary>
    Private Sub bgw_UpdateDetailedResults_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw_UpdateDetailedResults.DoWork
        'all the detailed results are stored in a byte array and transmitted here - and the client created from these data.
        Dim args As DetailedResultsArgs = e.Argument
        ' Competition info is built as bytes up front, but only the FtpUpload path uses it.
        Dim CountryWebCompInfoByte() As Byte = String2ByteArray(CreateWebCompInfo(1))

        Dim clientArr As String
        Dim LatestVersion As Boolean
        Dim sql_string_updateID As String
        Dim rsql_string As String

        ' The whole report is built here, before any upload, and converted to bytes with
        ' String2ByteArray.
        Dim ClientDetailedResultsByte() As Byte = String2ByteArray(CreateDetailedResults(args.ThisSession, args.ThisHeat))
        clientArr = "DetailedResults"
        ' LatestVersion starts False and is passed only to UpdateDetailedResults. If it is still
        ' False afterwards, the upload is treated as accepted.
        LatestVersion = False
        rsql_string = ""
        sql_string_updateID = "NoPdfFile"

        ' A validated competition takes the update path. Otherwise FtpUpload also receives the
        ' competition info and the "NoPdfFile" marker in place of an update ID.
        If CountryCompHasBeenValidated Then
            UpdateDetailedResults(GP_Country, Comp.ID, ClientDetailedResultsByte, clientArr, LatestVersion, rsql_string)
        Else
            FtpUpload(False, 1, GP_Country, Comp.ID, CountryWebCompInfoByte, ClientDetailedResultsByte, sql_string_updateID, clientArr)
        End If

        ' Setting the shared flag here sends later runs down the UpdateDetailedResults path. On
        ' this path e.Result stays Nothing, so no message is shown.
        If LatestVersion = False Then
            CountryCompHasBeenValidated = True
        Else 'LatestVersion = True - i.e. there is already a newer version in the web
            ' This message is only shown to the user, by RunWorkerCompleted.
            e.Result = "It is currently not possible to connect to the web. Detaild Results including the last heat was not updated!"
        End If


    End Sub

    ''' <summary>
    ''' Shows the exception message if DoWork threw, otherwise the result text if DoWork set one. A
    ''' successful upload shows nothing.
    ''' </summary>
    Private Sub bgw_UpdateDetailedResults_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw_UpdateDetailedResults.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            System.Windows.Forms.MessageBox.Show(e.Error.Message)
        ElseIf e.Result IsNot Nothing Then
            System.Windows.Forms.MessageBox.Show(e.Result.ToString())
        End If
    End Sub


End Class
