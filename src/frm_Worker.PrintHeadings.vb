' Draws session and heat heading rows onto PDF pages with PdfSharp, and handles a few form events.
' Both printing routines pick a page from the gfx array by PageNumber. They write text at the
' column x positions C1st, C2st and C3st and at the current y, AvailablePageHStart. Then they
' advance that ByRef y by the spacing passed in, so callers must print rows top to bottom and
' reuse the updated y for the next row. PageType selects which headings are drawn, and NumCol
' limits how many columns get one. The label clicks only report values when tpAutoTest is set.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf


Partial Public Class frm_Worker
    Inherits System.Windows.Forms.Form

#Region "LocalVariables"
#End Region

#Region "Printing"
    ''' <summary>
    ''' The font size is the row spacing minus 10, so FontSpaceSession 24 gives 14-point bold italic
    ''' text, and the spacing must exceed 10 to give a positive size. A PageType other than the four
    ''' cases below draws nothing, but the y position still advances by FontSpaceSession.
    ''' </summary>
    Private Sub PrintSessionHeading(ByVal gfx() As XGraphics, ByVal FontSpaceSession As Integer, ByVal BrushColour As XSolidBrush, ByVal PageNumber As Integer, ByRef AvailablePageHStart As Integer, ByVal PageType As String, _
                                        ByVal NumCol As Integer, ByVal C1st As Integer, ByVal C2st As Integer, ByVal C3st As Integer)

        Dim FontSizet As Integer                'Size of the font used to print the text
        Dim FontInsideText As XFont             'Font used to print the text

        'Initialise the variables
        FontSizet = FontSpaceSession - 10
        ' Every heading is drawn in black whatever brush is passed. Because the parameter is
        ' ByVal, the caller's own brush variable is left unchanged.
        BrushColour = XBrushes.Black
        FontInsideText = New XFont(M12.spPaperFontName, FontSizet, XFontStyleEx.BoldItalic)

        'Print the Session Headings
        '----------------------
        Select Case PageType
            ' One label is drawn per used column. For example, NumCol 2 prints "Session 1" at C1st
            ' and "Session 2" at C2st, and C3st is not used.
            Case "p1"
                'Print Session Headings for columns
                If NumCol > 0 Then
                    gfx(PageNumber).DrawString("Session 1", FontInsideText, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)
                End If
                If NumCol > 1 Then
                    gfx(PageNumber).DrawString("Session 2", FontInsideText, BrushColour, C2st, AvailablePageHStart, XStringFormats.TopLeft)
                End If
                If NumCol > 2 Then
                    gfx(PageNumber).DrawString("Session 3", FontInsideText, BrushColour, C3st, AvailablePageHStart, XStringFormats.TopLeft)
                End If

            ' Both labels are drawn whatever NumCol is, and the third column is never used on this
            ' page type.
            Case "p2"
                'Print Session Headings for columns
                gfx(PageNumber).DrawString("Session 3", FontInsideText, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)
                gfx(PageNumber).DrawString("Session 4", FontInsideText, BrushColour, C2st, AvailablePageHStart, XStringFormats.TopLeft)

            ' A single final gives one "Finals" heading, drawn only when there is at least one
            ' column. Any other NumFinals value gives two headings in the first two columns,
            ' whatever NumCol is.
            Case "p3"
                'Print Session Heading for last page
                If M3b.Comp.NumFinals = 1 Then
                    If NumCol > 0 Then
                        gfx(PageNumber).DrawString("Finals", FontInsideText, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)
                    End If
                Else
                    gfx(PageNumber).DrawString("1st finals", FontInsideText, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)
                    gfx(PageNumber).DrawString("2nd finals", FontInsideText, BrushColour, C2st, AvailablePageHStart, XStringFormats.TopLeft)
                End If

            ' Only one heading is drawn, in the first column, with no NumCol check.
            Case "p4"
                'Print Session Heading for last page
                gfx(PageNumber).DrawString("Semi-Finals", FontInsideText, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)
        End Select
        '-------------------

        AvailablePageHStart += FontSpaceSession

    End Sub

    ''' <summary>
    ''' Each used column gets three pieces of text: the title at its start x, "OK" at start plus
    ''' Cpart1, and "comments" at start plus Cpart1 plus Cpart2. With C1st 40, Cpart1 60 and Cpart2
    ''' 30, these land at 40, 100 and 130. All columns show the same heat number H.
    ''' </summary>
    Private Sub PrintHeatHeading(ByVal gfx() As XGraphics, ByVal FontSpaceHeat As Integer, ByVal BrushColour As XSolidBrush, ByVal PageNumber As Integer, ByRef AvailablePageHStart As Integer, ByVal PageType As String, ByVal H As Integer, _
                                        ByVal NumCol As Integer, ByVal C1st As Integer, ByVal C2st As Integer, ByVal C3st As Integer, ByVal Cpart1 As Integer, ByVal Cpart2 As Integer)

        Dim FontSizet As Integer                'Size of font bing used to print text
        Dim FontSizet2 As Integer
        Dim FontInsideTextBiggerBold As XFont
        Dim FontInsideTextSmallerBold As XFont
        Dim tmpFinal As String

        'Initialise the Variables
        FontSizet = FontSpaceHeat - 3
        ' The title font is 3 below the spacing and the column label font is 5 below it. For
        ' example, FontSpaceHeat 16 gives 13-point titles and 11-point labels. The spacing must
        ' exceed 5 for both sizes to be positive.
        FontSizet2 = FontSpaceHeat - 5
        FontInsideTextBiggerBold = New XFont(M12.spPaperFontName, FontSizet, XFontStyleEx.BoldItalic)
        FontInsideTextSmallerBold = New XFont(M12.spPaperFontName, FontSizet2, XFontStyleEx.BoldItalic)
        ' As in PrintSessionHeading, the brush passed in is replaced by black.
        BrushColour = XBrushes.Black

        'Print the Heat Headings
        '-------------------
        Select Case PageType
            ' Both page types use the same layout, with up to three columns depending on NumCol.
            Case "p1", "p2"                                                      'Print the Heat Headings 
                If NumCol > 0 Then
                    gfx(PageNumber).DrawString("Heat " & H, FontInsideTextBiggerBold, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)            'Heat Number, 
                    ' The smaller column labels are drawn 2 units lower than the title on the same
                    ' row.
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If
                If NumCol > 1 Then
                    gfx(PageNumber).DrawString("Heat " & H, FontInsideTextBiggerBold, BrushColour, C2st, AvailablePageHStart, XStringFormats.TopLeft)
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C2st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C2st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If
                If NumCol > 2 Then
                    gfx(PageNumber).DrawString("Heat " & H, FontInsideTextBiggerBold, BrushColour, C3st, AvailablePageHStart, XStringFormats.TopLeft)
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C3st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C3st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If

            ' The title is the text from FinalLetter(H) followed by " Final", passed through
            ' ValPrtTxt before drawing. Only the first two columns are used, so NumCol 3 still
            ' prints two.
            Case "p3"
                'Print last page, Final Heat Headings, and Session Heading
                tmpFinal = FinalLetter(H) & " Final"
                If NumCol > 0 Then
                    gfx(PageNumber).DrawString(ValPrtTxt(tmpFinal), FontInsideTextBiggerBold, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)            'Final Group on First Row
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If
                If NumCol > 1 Then
                    gfx(PageNumber).DrawString(ValPrtTxt(tmpFinal), FontInsideTextBiggerBold, BrushColour, C2st, AvailablePageHStart, XStringFormats.TopLeft)            'Final Group on First Row
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C2st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C2st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If

            ' Only the first column is drawn. For example, H = 1 gives "Semi-Final 1", and C2st
            ' and C3st are ignored.
            Case "p4"
                'Print last page, Final Heat Headings, and Session Heading
                If NumCol > 0 Then
                    gfx(PageNumber).DrawString("Semi-Final " & H, FontInsideTextBiggerBold, BrushColour, C1st, AvailablePageHStart, XStringFormats.TopLeft)            'Final Group on First Row
                    gfx(PageNumber).DrawString("OK", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Heat OK column heading
                    gfx(PageNumber).DrawString("comments", FontInsideTextSmallerBold, BrushColour, C1st + Cpart1 + Cpart2, AvailablePageHStart + 2, XStringFormats.TopLeft)            'Comments column heading
                End If
        End Select

        '--------------------

        AvailablePageHStart += FontSpaceHeat

    End Sub
#End Region

#Region "Form Controls"
    Private Sub frm_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SetThisFormToNothing(FormNum)                           'When the form closes set its reference to nothing so that its variable is cleared for the next form.
    End Sub

    ''' <summary>
    ''' Only in auto-test mode does clicking the competition name show the data panel's top y
    ''' position. Otherwise the click does nothing.
    ''' </summary>
    Private Sub lbl_CompName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompName.Click
        If tpAutoTest Then
            MsgBox("pnl_FormData.Location.Y = " & pnl_FormData.Location.Y)
        End If
    End Sub

    ''' <summary>
    ''' In auto-test mode this shows this form's entry in spFormPanelsResetCounter, indexed by
    ''' FormNum.
    ''' </summary>
    Private Sub lbl_CompPlaceDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest Then
            MsgBox(spFormPanelsResetCounter(FormNum))
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to MouseWheel, so the coordinates are dumped on each
    ''' wheel scroll over the panel rather than on mouse movement.
    ''' </summary>
    Private Sub pnl_FormData_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnl_FormData.MouseWheel
        'Allows the Display of the End point of the pnl_FormData panel control
        DumpControlCoordinates()
    End Sub
#End Region

End Class
