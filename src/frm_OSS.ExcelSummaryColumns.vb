Imports BralaRa.clsEnumList
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private Sub Print_All_Summerings_Kolonner(ByVal xlWS As ExcelWorksheet, ByVal S As Integer, ByVal X As Integer, ByVal L As Integer, ByVal R As Integer, ByVal I As Integer, ByVal useColor As Boolean, ByVal Text1 As String, ByVal Text2 As String)

        Dim RCounter As Integer
        ' Doubling R gives each R step two columns; for example, R=3 and I=1 give column 2+6+1=9.
        Dim Q As Integer = R * 2

        RCounter = 2 + (Q) + I
        ' The header is one cell in row X. Text wraps inside the fixed width of 6, so long headers
        ' stay in a narrow column.
        With xlWS.Cells(X, 2 + (Q) + I, X + 0, 2 + (Q) + I)
            .Style.Border.Left.Style = ExcelBorderStyle.Thin
            .Style.Border.Right.Style = ExcelBorderStyle.Thin
            .Style.Border.Top.Style = ExcelBorderStyle.Thin
            .Style.Border.Bottom.Style = ExcelBorderStyle.Thin
            .Style.Border.BorderAround(ExcelBorderStyle.Thick)

            .Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
            xlWS.Column(2 + Q + I).Width = 6
            .Style.Font.Size = 8
            .Style.WrapText = True

        End With
        With xlWS.Cells(X, 2 + (Q) + I, X, 2 + (Q) + I)
            .Value = Text1
        End With

        ' The range covers rows X+1 to X+L. With L=0 it would fall back onto the header row, which
        ' the check below prevents.
        With xlWS.Cells(X + 1, 2 + (Q) + I, X + L + 0, 2 + (Q) + I)
            ' Rows X+1 to X+L get borders, width and shading only when there is at least one
            ' result row.
            If L >= 1 Then
                .Style.Border.Left.Style = ExcelBorderStyle.Thin
                .Style.Border.Right.Style = ExcelBorderStyle.Thin
                .Style.Border.Top.Style = ExcelBorderStyle.Thin
                .Style.Border.Bottom.Style = ExcelBorderStyle.Thin
                .Style.Border.BorderAround(ExcelBorderStyle.Thick)

                .Style.HorizontalAlignment = ExcelHorizontalAlignment.Center
                xlWS.Column(2 + (Q) + I).Width = 6
                .Style.Font.Size = 8
                If useColor Then
                    .Style.Fill.PatternType = ExcelFillStyle.Solid
                    .Style.Fill.BackgroundColor.SetColor(System.Drawing.Color.LightBlue)
                End If
            End If
        End With

    End Sub


    Private Sub Print_All_Summerings_Results(ByVal xlWS As ExcelWorksheet, ByVal X As Integer, ByVal S As Integer, ByVal H As Integer, ByVal R As Integer, ByVal L As Integer, ByVal I As Integer, ByVal ValueType As String)

        Dim Q As Integer = R * 2

        ' Row X+n takes entry n for sheet index S and H. An empty string leaves the cell blank,
        ' and any other string goes through CSng, which throws InvalidCastException if the text is
        ' not numeric.
        For n As Integer = 1 To L

            With xlWS.Cells(X + 0 + n, Q + 2 + I, X + 0 + n, Q + 2 + I)

                ' An unrecognised ValueType writes nothing to the cell.
                Select Case ValueType
                    Case "PP"
                        If M3b.Comp.OssPP(S, H, n) <> "" Then .Value = CSng(M3b.Comp.OssPP(S, H, n))
                    Case "Tot"
                        If M3b.Comp.OssTotal(S, H, n) <> "" Then .Value = CSng(M3b.Comp.OssTotal(S, H, n))
                    Case "CF"
                        If M3b.Comp.OssCF(S, H, n) <> "" Then .Value = CSng(M3b.Comp.OssCF(S, H, n))
                    Case "GT"
                        If M3b.Comp.OssGT(S, H, n) <> "" Then .Value = CSng(M3b.Comp.OssGT(S, H, n))
                    Case "Pos"
                        If M3b.Comp.OssPos(S, H, n) <> "" Then .Value = CSng(M3b.Comp.OssPos(S, H, n))
                End Select
            End With
        Next
    End Sub
    ''' <summary>
    ''' The offset here is R, not R*2 as in the routines above, so R=2 merges columns 4 and 5 of row
    ''' X.
    ''' </summary>
    Private Sub Print_All_Merge_Race_Columns(ByVal xlWS As ExcelWorksheet, ByVal S As Integer, ByVal R As Integer, ByVal X As Integer, ByVal L As Integer)
        'Merge First Column D-E
        With xlWS.Cells(X, 2 + R, X, 2 + R + 1)
            .Merge = True
        End With
    End Sub

    Private Sub btn_PrintPSSAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintPSSAll.Click
        CommenPrintPaperScoreSheet("All Sessions and Finals")
        CreateJSON(False)
    End Sub

    Private Sub btn_PrintPSSSemiFinalsOnly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintPSSSemiFinalsOnly.Click
        CommenPrintPaperScoreSheet("SemiFinals Only")
    End Sub

    Private Sub btn_PrintPSSFinalsOnly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintPSSFinalsOnly.Click

        CommenPrintPaperScoreSheet("Finals Only")

    End Sub

    ''' <summary>
    ''' Same print flow as the other buttons, but CreateJSON receives True here, while the
    ''' all-sessions button passes False.
    ''' </summary>
    Private Sub btn_PrintAllResultsPDF_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_PrintAllResultsPDF.Click
        CommenPrintPaperScoreSheet("Including Results")
        CreateJSON(True)
    End Sub

End Class
