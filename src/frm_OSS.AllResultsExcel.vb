' Exports every session, semifinal and final held in Comp to one xlsx workbook through EPPlus,
' with one worksheet per stage index, and reports where the file was saved. The click handler
' stacks one block per heat down each sheet: a heading, the entrants' names in column B, a
' two-column pair per race, and then the summary columns. The row cursor X is moved up and down by
' one between helper calls, because each helper writes at the row it is given. The race headers
' need the row above the entrants, while names and results share the same rows.
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Drawing.Printing
Imports System.Runtime.CompilerServices
Imports OfficeOpenXml


Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexed by heat number H, from 1 upward, to build each heading on a final sheet as the
    ''' letter followed by " Final".
    ''' </summary>
    Private FinalLetter() As String

#Region "Print All Results"


    ''' <summary>
    ''' Builds the whole workbook in memory and saves it once at the end. Stage indices come from
    ''' Comp: sessions run from 1 to LastSession, then come the semifinal range and the final range.
    ''' Each stage index is also its worksheet index.
    ''' </summary>
    Private Sub btn_PrintAllResultsExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_PrintAllResultsExcel.Click
        Dim xlRow(32) As String

        Dim S, H, R, X, i, j As Integer
        Dim FinalName As String
        Dim FilInfo As FileInfo
        Dim sType As String

        i = 1
        FinalName = "Race Results"

        Try
            sType = "xlsx"

            ' M12.spFullPrintFolderName is joined to the file name without a separator, so it must
            ' already end with one. A failure here is shown and the export stops.
            Directory.CreateDirectory(M12.spFullPrintFolderName)
            M12.spFullPrintName = M12.spFullPrintFolderName & FinalName & "." & sType

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' FileInfo caches whether the file exists, so a fresh object is made after the delete. The
        ' package then treats the path as a new, empty workbook instead of opening the old file.
        FilInfo = New System.IO.FileInfo(M12.spFullPrintName)
        If FilInfo.Exists Then
            FilInfo.Delete()
            FilInfo = New System.IO.FileInfo(M12.spFullPrintName)
        End If

        ' Using disposes the package even if a helper throws. Nothing reaches the disk until
        ' pck.Save below.
        Using pck As New ExcelPackage(FilInfo)
            Dim rngtmp As ExcelRange

            ' Sized to LastFinal, with index 0 unused. Every session, semifinal and final index
            ' must therefore lie in 1..LastFinal.
            Dim xlWS(Comp.LastFinal) As ExcelWorksheet

            For S = 1 To Comp.LastFinal
                ' The Integer S becomes the sheet's initial name as text. Sheets are added in
                ' index order, so the tab order follows the stage order. The loops below replace
                ' the names.
                xlWS(S) = pck.Workbook.Worksheets.Add(S)
            Next S

            For i = 1 To Comp.LastSession
                xlWS(i).Name = "Session " & i

                ' A solid white fill on every cell hides Excel's gridlines, so only the borders
                ' drawn by the helpers show.
                xlWS(i).Cells.Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                xlWS(i).Cells.Style.Fill.BackgroundColor.SetColor(Color.White)

                ' Cells(2, 2, 2, 2) is the single cell B2. The same form is used below for B4,
                ' which holds location and duration.
                rngtmp = xlWS(i).Cells(2, 2, 2, 2)
                rngtmp.Value = Comp.Name
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                rngtmp = xlWS(i).Cells(4, 2, 4, 2)
                rngtmp.Value = Comp.Location & ", " & Comp.Duration
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                ' Row 10 holds the first heat heading, leaving rows 5 to 9 empty under the title
                ' lines.
                X = 10

                For H = 1 To Comp.OssNumHeats(i)
                    Call Print_All_Heading(xlWS(i), X, "Session " & i & ", Heat " & H)
                    ' With the heading on row 10, the entrants start on row 13.
                    X = X + 3

                    Call Print_All_Partisipants(xlWS(i), i, H, X, Comp.OssNumLines(i, H))
                    ' Moves back one row so the race header cells sit on row 12, directly above
                    ' the first entrant.
                    X = X - 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_One_Race(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    ' Returns to the first entrant row, where the results for each race go into
                    ' the same column pairs.
                    X = X + 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_Race_Results(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    ' Back to the header row again, so the summary captions line up with the race
                    ' headers.
                    X = X - 1

                    ' j numbers the summary columns. Session 1 without penalty points gives Total
                    ' 1 and Pos 2. Session 2 with penalty points gives PP 1, Total 2, Carried
                    ' Forward 3, Grand Total 4 and Pos 5.
                    j = 1
                    If Comp.OssUsePP(i, H) Then
                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, False, "Penalty Points", "XpointsX")
                        j += 1
                    End If

                    Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Total", "XTotalX")
                    j += 1

                    ' Only sessions after the first get Carried Forward and Grand Total columns.
                    If i > 1 Then
                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Carried Forward", "XForwrdX")
                        j += 1

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Grand Total", "XTotalX")
                        j += 1
                    End If

                    Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Pos.", "XPos.X")
                    j += 1


                    ' The value pass restarts j at 1 and tests the same conditions in the same
                    ' order as the caption pass. Each code (PP, Tot, CF, GT, Pos) therefore gets
                    ' the same column number as its caption. Changing one pass without the other
                    ' would shift the values under the wrong headers.
                    j = 1
                    If Comp.OssUsePP(i, H) Then
                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "PP")
                        j += 1
                    End If

                    Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Tot")
                    j += 1

                    If i > 1 Then
                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "CF")
                        j += 1

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "GT")
                        j += 1
                    End If

                    Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Pos")
                    j += 1

                    ' X is the header row here. With X = 12 and 8 entrants on rows 13 to 20, the
                    ' next heading goes on row 25, leaving rows 21 to 24 blank.
                    X = X + Comp.OssNumLines(i, H) + 5
                Next H
            Next i

            ' Every sheet in the semifinal range is named "Semifinal". Its heats get only the
            ' penalty points, Total and Pos summary columns.
            For i = Comp.FirstSemiFinal To Comp.LastSemiFinal
                xlWS(i).Name = "Semifinal"

                xlWS(i).Cells.Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                xlWS(i).Cells.Style.Fill.BackgroundColor.SetColor(Color.White)


                rngtmp = xlWS(i).Cells(2, 2, 2, 2)
                rngtmp.Value = Comp.Name
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                rngtmp = xlWS(i).Cells(4, 2, 4, 2)
                rngtmp.Value = Comp.Location & ", " & Comp.Duration
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                X = 10

                For H = 1 To Comp.OssNumHeats(i)
                    Call Print_All_Heading(xlWS(i), X, "Semifinal " & H)
                    X = X + 3

                    Call Print_All_Partisipants(xlWS(i), i, H, X, Comp.OssNumLines(i, H))
                    X = X - 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_One_Race(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    X = X + 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_Race_Results(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    X = X - 1

                    j = 1
                    If Comp.OssUsePP(i, H) Then
                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, False, "Penalty Points", "XpointsX")
                        j += 1
                    End If

                    Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Total", "XTotalX")
                    j += 1

                    Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Pos.", "XPos.X")
                    j += 1


                    j = 1
                    If Comp.OssUsePP(i, H) Then
                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "PP")
                        j += 1
                    End If

                    Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Tot")
                    j += 1

                    Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Pos")
                    j += 1

                    X = X + Comp.OssNumLines(i, H) + 5
                Next H
            Next i

            For i = Comp.FirstFinal To Comp.LastFinal
                ' Without a double final every final sheet is "Finals". Otherwise isFirstDblFinal
                ' decides between the first and second set.
                If Not (Comp.hasDoubleFinal) Then
                    xlWS(i).Name = "Finals"
                ElseIf Comp.isFirstDblFinal(i) Then
                    xlWS(i).Name = "1st finals"
                Else
                    xlWS(i).Name = "2nd finals"
                End If

                xlWS(i).Cells.Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
                xlWS(i).Cells.Style.Fill.BackgroundColor.SetColor(Color.White)

                rngtmp = xlWS(i).Cells(2, 2, 2, 2)
                rngtmp.Value = Comp.Name
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                rngtmp = xlWS(i).Cells(4, 2, 4, 2)
                rngtmp.Value = Comp.Location & ", " & Comp.Duration
                rngtmp.Style.Font.Bold = True
                rngtmp.Style.Font.Italic = True
                rngtmp.Style.Font.Size = 24

                X = 10

                For H = 1 To Comp.OssNumHeats(i)
                    Call Print_All_Heading(xlWS(i), X, FinalLetter(H) & " Final")
                    ' The heading is on row 10, so X becomes 12. That is the same row that later
                    ' carries the race headers.
                    X = X + 2

                    ' The note lands in column B of the race header row. Print_All_One_Race sets
                    ' that row to height 50, so the wrapped red text has room.
                    If Comp.LowerFinals And (H = Comp.B_FinalNum) Then
                        Call Print_DerivedFromSF(xlWS(i), X)
                    End If
                    ' Completes the same three-row step used on session and semifinal sheets,
                    ' putting the entrants on row 13.
                    X = X + 1

                    Call Print_All_Partisipants(xlWS(i), i, H, X, Comp.OssNumLines(i, H))
                    X = X - 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_One_Race(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    X = X + 1

                    For R = 1 To Comp.OsxNumRaces(i, H)
                        Call Print_All_Race_Results(xlWS(i), i, H, R, X, Comp.OssNumLines(i, H))
                    Next R
                    X = X - 1

                    ' Single finals and the first of a double final share this layout. On these
                    ' sheets, Carried Forward and Grand Total appear only when hasCF or hasGT is
                    ' set for the stage.
                    If (Comp.isFinal(i) And Not (Comp.hasDoubleFinal)) Or Comp.isFirstDblFinal(i) Then
                        j = 1
                        If Comp.OssUsePP(i, H) Then
                            Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, False, "Penalty Points", "XPointsX")
                            j += 1
                        End If

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Total", "XTotalX")
                        j += 1

                        If Comp.hasCF(i) Then
                            Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Carried Forward", "XForwrdX")
                            j += 1
                        End If

                        If Comp.hasGT(i) Then
                            Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Grand Total", "XTotalX")
                            j += 1
                        End If

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Pos.", "XPos.X")
                        j += 1


                        j = 1
                        If Comp.OssUsePP(i, H) Then
                            Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "PP")
                            j += 1
                        End If

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Tot")
                        j += 1

                        If Comp.hasCF(i) Then
                            Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "CF")
                            j += 1
                        End If

                        If Comp.hasGT(i) Then
                            Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "GT")
                            j += 1
                        End If

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Pos")
                        j += 1
                    End If

                    ' The second of a double final always gets Carried Forward and Grand Total, in
                    ' both the caption pass and the value pass.
                    If Comp.isSecondDblFinal(i) Then
                        j = 1
                        If Comp.OssUsePP(i, H) Then
                            Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, False, "Penalty Points", "XPointsX")
                            j += 1
                        End If

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Total", "XTotalX")
                        j += 1

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Carried Forward", "XForwrdX")
                        j += 1

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Grand Total", "XTotalX")
                        j += 1

                        Call Print_All_Summerings_Kolonner(xlWS(i), i, X, Comp.OssNumLines(i, H), Comp.OsxNumRaces(i, H), j, True, "Pos.", "XPos.X")
                        j += 1


                        j = 1
                        If Comp.OssUsePP(i, H) Then
                            Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "PP")
                            j += 1
                        End If

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Tot")
                        j += 1

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "CF")
                        j += 1

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "GT")
                        j += 1

                        Call Print_All_Summerings_Results(xlWS(i), X, i, H, Comp.OsxNumRaces(i, H), Comp.OssNumLines(i, H), j, "Pos")
                        j += 1
                    End If
                    ' Advances past this heat's entrants plus a gap, as on the session sheets.
                    X = X + Comp.OssNumLines(i, H) + 5
                Next H
            Next i

            ' A failed save, such as the file being open in another program, is shown to the user.
            ' The Using block still disposes the package.
            Try
                pck.Save()
                MsgBox("The " & FinalName & " has been printed to " & M12.spFullPrintName)

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Writes a heat heading into column B of row X, in a larger font than the entrant names.
    ''' </summary>
    Private Sub Print_All_Heading(ByVal xlWS As ExcelWorksheet, _
                         ByVal X As Integer, _
                         ByVal Heading As String)

        Dim rngtmp As ExcelRange

        rngtmp = xlWS.Cells(X, 2, X, 2)
        rngtmp.Value = Heading
        rngtmp.Style.Font.Bold = True
        rngtmp.Style.Font.Italic = True
        rngtmp.Style.Font.Size = 20
    End Sub

    ''' <summary>
    ''' Writes the red "Derived from the Semi-Finals" note into column B of row X. It wraps within
    ''' the width of column B.
    ''' </summary>
    Private Sub Print_DerivedFromSF(ByVal xlWS As ExcelWorksheet, _
                         ByVal X As Integer)

        Dim rngtmp As ExcelRange

        rngtmp = xlWS.Cells(X, 2, X, 2)
        rngtmp.Value = "Derived from the Semi-Finals"
        rngtmp.Style.Font.Bold = True
        rngtmp.Style.Font.Italic = True
        rngtmp.Style.Font.Size = 14
        rngtmp.Style.WrapText = True
        rngtmp.Style.Font.Color.SetColor(Color.Red)
    End Sub

    ''' <summary>
    ''' Lists the L entrants of stage S, heat H in column B, starting at row X. The rows it fills
    ''' are the rows the race and summary helpers use for the same entrants.
    ''' </summary>
    Private Sub Print_All_Partisipants(ByVal xlWS As ExcelWorksheet, _
                            ByVal S As Integer, _
                            ByVal H As Integer, _
                            ByVal X As Integer, _
                            ByVal L As Integer)

        Dim Y, j As Integer
        Dim rngtmp As ExcelRange

        ' Y is the last entrant row. With X = 13 and L = 8, the block covers B13 to B20.
        Y = X + L - 1

        rngtmp = xlWS.Cells(X, 2, Y, 2)
        ' Borders, widths and fonts are set for one entrant or more; the names below are
        ' written in every case, and nothing is written when L is 0.
        If L >= 1 Then
            rngtmp.Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            ' The thin borders mark each cell, and the medium outline applied after them gives the
            ' block a heavier frame.
            rngtmp.Style.Border.BorderAround(OfficeOpenXml.Style.ExcelBorderStyle.Medium)

            xlWS.Column(2).Width = 30

            ' tpAutoTest switches to taller rows and a larger bold font; otherwise the rows are 15
            ' high with a 12-point normal font.
            If Not tpAutoTest Then
                For j = X To Y
                    xlWS.Row(j).Height = 15
                Next j
                rngtmp.Style.Font.Size = 12
                rngtmp.Style.Font.Bold = False
            Else
                For j = X To Y
                    xlWS.Row(j).Height = 20
                Next j
                rngtmp.Style.Font.Size = 14
                rngtmp.Style.Font.Bold = True
            End If
        End If

        ' Entrant j goes on row X + j - 1, in the order of Comp.OssUnitName.
        For j = 1 To L
            rngtmp = xlWS.Cells(X + j - 1, 2, X + j - 1, 2)
            rngtmp.Value = Comp.OssUnitName(S, H, j)
        Next j

    End Sub

    ''' <summary>
    ''' Draws race R's column pair: a merged header at row X and a bordered body on rows X + 1 to X
    ''' + L. The caller passes X as the row above the first entrant, so the body covers exactly the
    ''' entrant rows.
    ''' </summary>
    Private Sub Print_All_One_Race(ByVal xlWS As ExcelWorksheet, _
                                   ByVal S As Integer, _
                                   ByVal H As Integer, _
                                   ByVal R As Integer, _
                                   ByVal X As Integer, _
                                   ByVal L As Integer)

        Dim C As Integer
        Dim LI As Integer
        Dim rngtmp As ExcelRange

        ' Race R uses columns 2R + 1 and 2R + 2. Race 1 takes C and D, and race 3 takes G and H.
        ' Column B is left for the names.
        LI = 2 * R
        C = LI + 1

        rngtmp = xlWS.Cells(X, (LI + 1), X, (LI + 2))
        rngtmp.Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
        rngtmp.Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
        rngtmp.Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
        rngtmp.Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
        rngtmp.Style.Border.BorderAround(OfficeOpenXml.Style.ExcelBorderStyle.Medium)
        rngtmp.Style.WrapText = True
        ' Height 50 gives room for the wrapped race name. The same row also holds the final
        ' sheets' note in column B.
        xlWS.Row(X).Height = 50

        If Not tpAutoTest Then
            rngtmp.Style.Font.Size = 8
            rngtmp.Style.Font.Bold = False
        Else
            rngtmp.Style.Font.Size = 14
            rngtmp.Style.Font.Bold = True
        End If

        ' The name is written to the left cell before the merge, because a merged range shows its
        ' top-left value.
        rngtmp = xlWS.Cells(X, LI + 1, X, LI + 1)
        rngtmp.Value = Comp.OsxRaces(S, H, R)
        rngtmp = xlWS.Cells(X, (LI + 1), X, (LI + 2))
        rngtmp.Merge = True

        If L >= 1 Then
            ' The body is styled only when there is at least one entrant. The yellow fill below is
            ' applied without that check.
            rngtmp = xlWS.Cells(X + 1, LI + 1, X + L + 0, LI + 2)
            rngtmp.Style.Border.Left.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Right.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Top.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.Bottom.Style = OfficeOpenXml.Style.ExcelBorderStyle.Thin
            rngtmp.Style.Border.BorderAround(OfficeOpenXml.Style.ExcelBorderStyle.Medium)
            rngtmp.Style.HorizontalAlignment = OfficeOpenXml.Style.ExcelHorizontalAlignment.Center

            ' The right column of each pair is 6 wide. The left column is 4 wide normally and 6
            ' under tpAutoTest.
            xlWS.Column(LI + 2).Width = 6
            If Not tpAutoTest Then
                xlWS.Column(LI + 1).Width = 4
                rngtmp.Style.Font.Size = 8
                rngtmp.Style.Font.Bold = False
            Else
                xlWS.Column(LI + 1).Width = 6
                rngtmp.Style.Font.Size = 12
                rngtmp.Style.Font.Bold = True
            End If
        End If

        ' Light yellow marks the right column of each race, the one Print_All_Race_Results fills
        ' from OssRRS.
        rngtmp = xlWS.Cells(X + 1, LI + 2, X + L + 0, LI + 2)
        rngtmp.Style.Fill.PatternType = OfficeOpenXml.Style.ExcelFillStyle.Solid
        rngtmp.Style.Fill.BackgroundColor.SetColor(Color.LightYellow)

        ' Under tpAutoTest the right column gets a white fill and white font, so its values stay
        ' in the cells but are not visible.
        If tpAutoTest Then
            rngtmp.Style.Fill.BackgroundColor.SetColor(Color.White)
            rngtmp.Style.Font.Color.SetColor(Color.White)
        End If

    End Sub

    ''' <summary>
    ''' Fills race R's pair on the entrant rows starting at X. The left column gets Comp.OssRRE and
    ''' the right column gets Comp.OssRRS, one row per entrant.
    ''' </summary>
    Private Sub Print_All_Race_Results(ByVal xlWS As ExcelWorksheet, _
                                       ByVal S As Integer, _
                                       ByVal H As Integer, _
                                       ByVal R As Integer, _
                                       ByVal X As Integer, _
                                       ByVal L As Integer)
        Dim i, LI As Integer
        Dim rngtmp As ExcelRange

        LI = R * 2

        For i = 1 To L
            rngtmp = xlWS.Cells(X + i - 1, LI + 1, X + i - 1, LI + 1)
            ' An empty string leaves the cell blank. Any other text goes through CSng, which
            ' parses with the current culture and throws on text it can't read.
            If Comp.OssRRE(S, H, R, i) <> "" Then
                rngtmp.Value = CSng(Comp.OssRRE(S, H, R, i))
            End If
        Next i

        For i = 1 To L
            rngtmp = xlWS.Cells(X + i - 1, LI + 2, X + i - 1, LI + 2)
            ' The same rules apply to the second column: empty stays blank and other text is
            ' stored as a Single.
            If Comp.OssRRS(S, H, R, i) <> "" Then
                rngtmp.Value = CSng(Comp.OssRRS(S, H, R, i))
            End If
        Next i
    End Sub

#End Region


End Class
