' Builds a PDF of paddock stable signs for the current competition, with one landscape page per
' unit ID for each copy that the competition type and chosen radio button call for. Each page can
' get national flags and a name line, then a detail block from the matching Print*part helper,
' then optional free-text boxes. Pages are drawn in a first pass, and their XGraphics objects are
' kept in the gfx array. A second pass adds the header, the custom heading and the footer, because
' the footer needs the final page count. The shown helpers take StartY ByRef and move it down, so
' PadTop carries the vertical position from block to block. The document is then saved to the
' print folder and the result is reported in a message box.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports BralaRa.M12

Partial Public Class frm_Label
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When TestPrint is True, only the first page is produced: the inner loop exits after one
    ''' copy, and the jump to AfterPrint skips the remaining units. The header and footer pass then
    ''' runs over that single page.
    ''' </summary>
    Friend Sub PrintSigns(ByVal TestPrint As Boolean)
        'called by btn_PrintSigns_Click

        Dim Team1 As Boolean = False
        Dim Team2 As Boolean = False
        Dim Pair1 As Boolean = False
        Dim Pair2 As Boolean = False
        Dim Ind2 As Boolean = False
        ' Pages printed per unit. Single-sign modes print 1. Pair2 prints 2 and Team2 prints 5,
        ' and the loop index i then selects the pony, rider and flag for each copy.
        Dim NumCopiesEach As Integer
        Dim TotSignsPrinted As Integer
        ' Set from TotNumTPIs here, but overwritten with the real page count before the footer
        ' pass.
        Dim TotSignsNeeded As Integer
        Dim splText1 As String
        Dim splText2 As String

        Dim SignWidth As Integer = 30
        Dim SignMargin As Integer = 50
        ' These Integers double as font sizes: SignWidth 30 is the title font size and SignMargin
        ' 50 the sign font size. 50 * 1.2 gives a 60-point gap below the name line.
        Dim SignYSpace As Integer = SignMargin * 1.2
        Dim spPaperTitleFont As New         XFont(spPaperFontName, SignWidth, XFontStyleEx.BoldItalic)
        Dim SignFont As New                 XFont(spPaperFontName, SignMargin, XFontStyleEx.BoldItalic)
        Dim SignPen As XPen
        SignPen = New XPen(XColor.FromArgb(0, 0, 0))
        SignPen.Width = 1

        ' Only one of the five mode flags becomes True. If the type is Team or Pair and neither
        ' radio button is checked, or the type is unknown, NumCopiesEach stays 0 and the inner
        ' loop never adds a page. "Ind" ignores radio buttons.
        Select Case M3b.Comp.Type
            Case "Team"
                If rbtn_T1.Checked = True Then
                    Team1 = True
                    NumCopiesEach = 1
                    TotSignsNeeded = M3b.Comp.TotNumTPIs
                End If
                If rbtn_T2.Checked = True Then
                    Team2 = True
                    NumCopiesEach = 5
                    TotSignsNeeded = M3b.Comp.TotNumTPIs * 5
                End If
            Case "Pair"
                If rbtn_P1.Checked = True Then
                    Pair1 = True
                    NumCopiesEach = 1
                    TotSignsNeeded = M3b.Comp.TotNumTPIs
                End If
                If rbtn_P2.Checked = True Then
                    Pair2 = True
                    NumCopiesEach = 2
                    TotSignsNeeded = M3b.Comp.TotNumTPIs * 2
                End If
            Case "Ind"
                Ind2 = True
                NumCopiesEach = 1
                TotSignsNeeded = M3b.Comp.TotNumTPIs
            Case Else
                MsgBox("Invalid CompType in 09Label!")
        End Select

        TotSignsPrinted = 0
        Dim dest As PdfDocument = New PdfDocument
        Dim myPage As PdfPage
        ' Indexed by page number from 1. Slot 0 is never filled.
        Dim gfx() As XGraphics            'the graphics page=gfx for xgraphics

        Dim PaperHeight As Integer
        Dim PaperWidth As Integer
        Dim PMargin As Integer

        Dim dummyPrintString As String
        Dim PadTop As Integer
        Dim PadLeft As Integer


        Dim Y As Integer

        Dim Left As Integer
        Dim Right As Integer
        Dim Top As Integer
        Dim Bottom As Integer
        Dim L As Integer
        Dim R As Integer
        Dim T As Integer
        Dim B As Integer


        Dim UnitID As String
        Dim PonyName As String
        Dim PairName As String
        Dim TeamName As String

        Dim x1 As Integer
        Dim nx1 As Integer
        Dim y1 As Integer
        Dim ny1 As Integer
        Dim TextLeft As Integer
        Dim TextWidth As Integer

        Dim FlagWidth As Integer
        Dim FlagHeight As Integer
        Dim NatFlagScale As Double
        Dim LeftFlagFile As XImage
        Dim RightFlagFile As XImage


        Dim ThisFont As XFont
        Dim hfont As XFont

        Dim ShortName As String

        Dim splOK As Boolean

        Dim spPaperTitle As String
        Dim Header1 As Boolean = False
        Dim Header2 As Boolean = False
        Dim HeadingOK As Boolean = False
        Dim HeadingCust As Boolean = False
        Dim NamesLine As Boolean = False
        Dim Atext1 As Boolean = False
        Dim Atext2 As Boolean = False

        spPaperTitle = "Paddock Stable Signs"

        ' Counts pages across all units. Each page's number is its index into gfx and the page
        ' number handed to the footer.
        Dim spPaperPage As Integer = 0

        ' Each unit in AllUnitIDs gets NumCopiesEach consecutive pages, in the order the IDs are
        ' listed.
        For Each UnitID In M3b.Comp.AllUnitIDs                           'Unit ID in ID Array
            For i As Integer = 1 To NumCopiesEach                        'Number of copies for loop

                spPaperPage += 1
                'Add a new page to the pdf doc
                myPage = dest.AddPage                       'add a page to dest doc
                ' ReDim Preserve grows the array by one slot per page and keeps the earlier
                ' XGraphics objects, so the second pass can still draw on every page.
                ReDim Preserve gfx(spPaperPage)
                gfx(spPaperPage) = XGraphics.FromPdfPage(myPage)
                '... then define our paper size in mm services
                DefinePaper2(myPage, "Landscape", PaperWidth, PaperHeight, PMargin, TotSignsPrinted)
                PadLeft = PaperWidth - spPaperMargin - spPaperMargin

                ' Bottom, Top and T get provisional values here. All three are reassigned from
                ' PadTop before the text boxes use them.
                Bottom = TotSignsPrinted - 200
                Top = TotSignsPrinted - 170
                T = TotSignsPrinted - 140

                ' The option flags are only ever set to True and are never cleared inside the
                ' loops. Because one mode stays active for the whole run, every page reads the
                ' same checkboxes and reaches the same settings.
                If Team1 = True Then
                    If chbox_T1_Header.Checked = True Then
                        Header1 = True
                    End If

                    If chbox_T1_Footer.Checked = True Then
                        Header2 = True
                    End If

                    ' The standard and custom heading buttons share one checkbox, so normally only
                    ' one of HeadingOK and HeadingCust is set. The auto-test check after the loops
                    ' reports when both are set.
                    If chbox_T1_Heading.Checked = True Then
                        If rbtn_T1_StdHeading.Checked = True Then
                            HeadingOK = True
                        End If

                    End If

                    If chbox_T1_Heading.Checked = True Then
                        If rbtn_T1_CustHeading.Checked = True Then
                            HeadingCust = True
                        End If

                    End If

                    If chbox_T1_RiderNames.Checked = True Or chbox_T1_PonyNames.Checked = True Then
                        NamesLine = True
                    End If

                    If chbox_T1_AddText1.Checked = True Then
                        Atext1 = True
                    End If

                    If chbox_T1_AddText2.Checked = True Then
                        Atext2 = True
                    End If

                End If

                ' Team2 reads the same kinds of options as Team1, but it has no names-line
                ' checkbox.
                If Team2 = True Then
                    If chbox_T2_Header.Checked = True Then
                        Header1 = True
                    End If

                    If chbox_T2_Footer.Checked = True Then
                        Header2 = True
                    End If

                    If chbox_T2_Heading.Checked = True Then
                        If rbtn_T2_StdHeading.Checked = True Then
                            HeadingOK = True
                        End If

                    End If

                    If chbox_T2_Heading.Checked = True Then
                        If rbtn_T2_CustHeading.Checked = True Then
                            HeadingCust = True
                        End If

                    End If

                    If chbox_T2_AddText1.Checked = True Then
                        Atext1 = True
                    End If

                    If chbox_T2_AddText2.Checked = True Then
                        Atext2 = True
                    End If

                End If

                If Pair1 = True Then

                    If chbox_P1_Header.Checked = True Then
                        Header1 = True
                    End If

                    If chbox_P1_Footer.Checked = True Then
                        Header2 = True
                    End If

                    If chbox_P1_Heading.Checked = True Then
                        If rbtn_P1_StdHeading.Checked = True Then
                            HeadingOK = True
                        End If

                    End If

                    If chbox_P1_Heading.Checked = True Then
                        If rbtn_P1_CustHeading.Checked = True Then
                            HeadingCust = True
                        End If

                    End If

                    If chbox_P1_RiderNames.Checked = True Or chbox_P1_PonyNames.Checked = True Then
                        NamesLine = True
                    End If

                    If chbox_P1_AddText1.Checked = True Then
                        Atext1 = True
                    End If

                    If chbox_P1_AddText2.Checked = True Then
                        Atext2 = True
                    End If

                End If

                If Pair2 = True Then

                    If chbox_P2_Header.Checked = True Then
                        Header1 = True
                    End If

                    If chbox_P2_Footer.Checked = True Then
                        Header2 = True
                    End If

                    If chbox_P2_Heading.Checked = True Then
                        If rbtn_P2_StdHeading.Checked = True Then
                            HeadingOK = True
                        End If

                    End If

                    If chbox_P2_Heading.Checked = True Then
                        If rbtn_P2_CustHeading.Checked = True Then
                            HeadingCust = True
                        End If

                    End If

                    If chbox_P2_AddText1.Checked = True Then
                        Atext1 = True
                    End If

                    If chbox_P2_AddText2.Checked = True Then
                        Atext2 = True
                    End If

                End If

                If Ind2 = True Then

                    If chbox_I2_Header.Checked = True Then
                        Header1 = True
                    End If

                    If chbox_I2_Footer.Checked = True Then
                        Header2 = True
                    End If

                    If chbox_I2_Heading.Checked = True Then
                        If rbtn_I2_StdHeading.Checked = True Then
                            HeadingOK = True
                        End If

                    End If

                    If chbox_I2_Heading.Checked = True Then
                        If rbtn_I2_CustHeading.Checked = True Then
                            HeadingCust = True
                        End If

                    End If

                    If chbox_I2_AddText1.Checked = True Then
                        Atext1 = True
                    End If

                    If chbox_I2_AddText2.Checked = True Then
                        Atext2 = True
                    End If

                End If

                ' First text box: it starts at the left margin and is 200 points wide. Right is
                ' used as a width by the XRect constructor below.
                If Atext1 = True Then
                    Left = spPaperMargin
                    Right = 200
                End If

                ' The second box fills whatever width is left. With both boxes, it starts 30
                ' points after the first box's 200; for example, with a margin of 40 and a width
                ' of 842, L = 270 and R = 532, ending at 802. On its own it spans the full
                ' printable width.
                If Atext2 = True Then

                    If Atext1 = True Then
                        L = spPaperMargin + 200 + 30
                        R = PaperWidth - L - spPaperMargin
                    Else
                        L = spPaperMargin
                        R = PaperWidth - 2 * spPaperMargin
                    End If

                End If


                ' Vertical space taken by the paper header: the margin plus each header font size
                ' times its spacing factor. The name line is placed 30 points below this.
                PadTop = spPaperMargin + (spPaperFontSizeDocType * spPaperDocTypeSpaceFactor) + (spPaperFontSizeCompName * spPaperCompNameSpaceFactor) + (spPaperFontSizeCompPlaceDate * spPaperCompPlaceDateSpaceFactor)

                Y = PadTop + 30


                ' These are reset on every page so that text, fonts and split results from the
                ' previous page cannot carry into SplitTextLine.
                splOK = False
                dummyPrintString = Nothing
                nx1 = 0
                ny1 = 0
                hfont = Nothing
                ThisFont = Nothing
                splText1 = Nothing
                splText2 = Nothing

                ' With flags, the flags sit at the top-left and the name is drawn left-aligned to
                ' their right, split over two lines if needed. Without flags, the name is drawn as
                ' one centered line.
                If M3b.Comp.UseNationalFlags = True Then

                    x1 = spPaperMargin
                    y1 = PadTop

                    'NatFlagScale is used to adjust size of flags without starting from scratch
                    'original size 204 wide 120 high
                    NatFlagScale = 0.8
                    ' 204 * 0.8 = 163.2, stored as 163; 120 * 0.8 = 96. The text column starts 20
                    ' points past the flag.
                    FlagWidth = 204 * NatFlagScale
                    FlagHeight = 120 * NatFlagScale
                    'New format 
                    TextLeft = x1 + FlagWidth + 20
                    TextWidth = PaperWidth - TextLeft - M12.spPaperMargin

                    LeftFlagFile = Nothing
                    RightFlagFile = Nothing
                    ' Individual and team signs use the first nationality. The flag file name is
                    ' the nationality with spaces turned into underscores, plus ".png". A failed
                    ' load leaves LeftFlagFile as Nothing and still goes on to drawing.
                    If Ind2 = True Or Team1 = True Or Team2 = True Then

                        'Next Line: read the left flag name for Ind2 Comps and Team Comps

                        Try
                            LeftFlagFile = XImage.FromFile(spNationalFlagsFolder & Replace(M3b.Comp.Nationality(UnitID, 1), " ", "_") & ".png")
                            GoTo DrawLeftFlag
                        Catch ee As Exception
                            GoTo DrawLeftFlag
                        End Try
                    End If

                    ' Pair1 loads both riders' flags. The second flag is drawn only when the two
                    ' nationalities differ.
                    If Pair1 = True Then

                        'Next 8 lines are because I only need one flag set the same for pair9s comps
                        Try
                            LeftFlagFile = XImage.FromFile(spNationalFlagsFolder & Replace(M3b.Comp.Nationality(UnitID, 1), " ", "_") & ".png")
                        Catch EE As Exception
                        End Try

                        Try
                            RightFlagFile = XImage.FromFile(spNationalFlagsFolder & Replace(M3b.Comp.Nationality(UnitID, 2), " ", "_") & ".png")
                            GoTo DrawLeftFlag
                        Catch ee2 As Exception
                            GoTo DrawLeftFlag
                        End Try

                    End If
                    ' Pair2 prints one sign per copy, so copy i shows the flag for nationality
                    ' index i.
                    If Pair2 = True Then
                        'New condition to allow for pair45 comps need two different flags
                        Try
                            LeftFlagFile = XImage.FromFile(spNationalFlagsFolder & Replace(M3b.Comp.Nationality(UnitID, i), " ", "_") & ".png")
                        Catch EE As Exception
                        End Try


                    End If


' Any exception from DrawImage is swallowed. A flag that could not be loaded therefore leaves just
' the empty border rectangle drawn below.
DrawLeftFlag:
                    '4) Draw the National Flags on the left and right spot
                    '4a) Left Flag

                    Try
                        gfx(spPaperPage).DrawImage(LeftFlagFile, x1, y1, FlagWidth, FlagHeight)
                    Catch ee As Exception
                    End Try

                    'Draw a Black Line around the left flag for easy visual inspection
                    Dim flagBorder As New XRect(x1 - 1, y1 - 1, FlagWidth + 2, FlagHeight + 2)
                    ' The border is drawn 1 point outside the flag on every side, whether or not
                    ' an image was drawn.
                    gfx(spPaperPage).DrawRectangle(SignPen, flagBorder)

                    '4b) Right Flag - (if it exists)
                    If Pair1 = True Then
                        If M3b.Comp.Nationality(UnitID, 1) <> M3b.Comp.Nationality(UnitID, 2) Then
                            ' The second flag goes 10 points to the right of the first, and the
                            ' text column is moved past it so the name does not overlap.
                            x1 = x1 + FlagWidth + 10
                            Try
                                gfx(spPaperPage).DrawImage(RightFlagFile, x1, y1, FlagWidth, FlagHeight)
                            Catch ee As Exception
                            End Try
                            'Draw a Black Line around the right flag for easy visual inspection
                            Dim flagBorder2 As New XRect(x1 - 1, y1 - 1, FlagWidth + 2, FlagHeight + 2)
                            gfx(spPaperPage).DrawRectangle(SignPen, flagBorder2)
                            TextLeft = x1 + FlagWidth + 20
                            TextWidth = PaperWidth - TextLeft - M12.spPaperMargin
                        End If

                    End If

                    ' Both images were reset to Nothing at the start of this page, so Dispose only
                    ' ever touches images loaded for this page.
                    If LeftFlagFile IsNot Nothing Then LeftFlagFile.Dispose()
                    If RightFlagFile IsNot Nothing Then RightFlagFile.Dispose()

                    'Next we need ONE LINE of text: the name of the Pony/Pair/Team 
                    If Ind2 = True Then
                        ' Empty names become a visible placeholder, so the sign never shows a
                        ' blank name line.
                        PonyName = ValPrtTxt(M3b.Comp.PonyName(UnitID, 1))
                        If PonyName = "" Then
                            PonyName = "<pony name is missing>"
                        End If
                        dummyPrintString = PonyName

                    ElseIf Pair1 = True Then
                        PairName = ValPrtTxt(M3b.Comp.UnitName(UnitID))
                        If PairName = "" Then
                            PairName = "<pair name is missing>"
                        End If
                        dummyPrintString = PairName
                        
                    ElseIf Pair2 = True Then
                        PonyName = ValPrtTxt(M3b.Comp.PonyName(UnitID, i))
                        If PonyName = "" Then
                            PonyName = "<pony name is missing>"
                        End If
                        dummyPrintString = PonyName
                    ElseIf Team1 = True Then
                        TeamName = ValPrtTxt(M3b.Comp.UnitName(UnitID))
                        If TeamName = "" Then
                            TeamName = "<team name is missing>"
                        End If
                        dummyPrintString = TeamName
                    ElseIf Team2 = True Then
                        PonyName = ValPrtTxt(M3b.Comp.PonyName(UnitID, i))
                        If PonyName = "" Then
                            PonyName = "<pony name is missing>"
                        End If
                        dummyPrintString = PonyName
                    Else
                        If tpAutoTest = True Then
                            MsgBox("Internal Error in PrintSigns!")
                        End If
                    End If

                    ' ShortName holds only this page's suffix. Page 1 gets ".1"
                    ' and page 3 gets ".3".
                    If tpAutoTest = True Then
                        ' In auto-test runs, the page's suffix is appended to the name so that
                        ' printed pages can be told apart.
                        ShortName = "." & spPaperPage
                        dummyPrintString = dummyPrintString & ShortName
                    End If

                    'I think ThisFont is used to pass the new FontSize or XFont
                    splOK = SplitTextLine(True, dummyPrintString, TextWidth, SignFont, ThisFont, splText1, splText2, 36)
                    If splOK = False Then
                        gfx(spPaperPage).DrawString(splText1, ThisFont, XBrushes.Black, TextLeft, Y, XStringFormats.TopLeft)
                    Else
                        ' The two lines are drawn 20 points above and 20 points below Y, 40 points
                        ' apart and centered on where a single line would go.
                        gfx(spPaperPage).DrawString(splText1, ThisFont, XBrushes.Black, TextLeft, Y - 20, XStringFormats.TopLeft)
                        gfx(spPaperPage).DrawString(splText2, ThisFont, XBrushes.Black, TextLeft, Y + 20, XStringFormats.TopLeft)
                    End If
                    ' The detail block starts 60 points (SignYSpace) below the name line.
                    PadTop = Y + SignYSpace
                Else
                    If M3b.Comp.UseNationalFlags = False Then
                        If Ind2 = True Then
                            PairName = ValPrtTxt(M3b.Comp.PonyName(UnitID, 1))
                            If PairName = "" Then
                                PairName = "<pony name is missing>"
                            End If
                            ' Centered at half the paper width in SignFont, as a single line
                            ' without splitting.
                            gfx(spPaperPage).DrawString(PairName, SignFont, XBrushes.Black, PaperWidth / 2, Y, XStringFormats.TopCenter)
                            PadTop = Y + SignYSpace
                        End If


                        If Pair1 = True Then
                            PairName = ValPrtTxt(M3b.Comp.UnitName(UnitID))
                            If PairName = "" Then
                                PairName = "<pair name is missing>"
                            End If

                            gfx(spPaperPage).DrawString(PairName, SignFont, XBrushes.Black, PaperWidth / 2, Y, XStringFormats.TopCenter)
                            PadTop = Y + SignYSpace

                        End If

                        If Pair2 = True Then
                            PonyName = ValPrtTxt(M3b.Comp.PonyName(UnitID, i))
                            If PonyName = "" Then
                                PonyName = "<pony name is missing>"
                            End If
                            gfx(spPaperPage).DrawString(PonyName, SignFont, XBrushes.Black, PaperWidth / 2, Y, XStringFormats.TopCenter)
                            PadTop = Y + SignYSpace

                        End If

                        If Team1 = True Then

                            gfx(spPaperPage).DrawString(ValPrtTxt(M3b.Comp.UnitName(UnitID)), SignFont, XBrushes.Black, PaperWidth / 2, Y, XStringFormats.TopCenter)
                            PadTop = Y + SignYSpace

                        End If

                        If Team2 = True Then

                            Dim PonyNameT2 As String
                            PonyNameT2 = ValPrtTxt(M3b.Comp.PonyName(UnitID, i))
                            If PonyNameT2 = "" Then
                                PonyNameT2 = "<pony name is missing>"
                            End If
                            gfx(spPaperPage).DrawString(PonyNameT2, SignFont, XBrushes.Black, PaperWidth / 2, Y, XStringFormats.TopCenter)
                            PadTop = Y + SignYSpace

                        End If
                    End If
                End If


                ' Only the helper for the active mode runs. It receives PadTop and leaves the next
                ' free vertical position in it for the text boxes.
                If Team1 = True Then
                    PrintT1part(gfx(spPaperPage), PaperWidth, UnitID, PadTop)

                End If

                If Team2 = True Then
                    PrintT2part(gfx(spPaperPage), i, UnitID, PaperWidth, PadTop)

                End If

                If Pair1 = True Then
                    PrintP1part(gfx(spPaperPage), PaperWidth, UnitID, PadTop)
                End If

                If Pair2 = True Then
                    PrintP2part(gfx(spPaperPage), i, UnitID, PaperWidth, PadTop)
                End If

                If Ind2 = True Then
                    PrintI2part(gfx(spPaperPage), i, UnitID, PaperWidth, PadTop)
                End If


                If Atext1 = True Or Atext2 = True Then

                    ' Both boxes start at the current PadTop so they line up under the detail
                    ' block. Their heights are TotSignsPrinted less that top and 10 points.
                    Top = PadTop
                    T = PadTop
                    Bottom = TotSignsPrinted - Top - 10
                    B = TotSignsPrinted - T - 10

                    If Atext1 = True Then

                        ' XRect takes x, y, width and height, so Right and Bottom are sizes here,
                        ' not edges.
                        Dim Flag1 As New XRect(Left, Top, Right, Bottom)

                        ' XTextFormatter wraps the user's text inside the rectangle. It accepts
                        ' only the TopLeft string format, which is the one passed.
                        Dim tf1 = New PdfSharp.Drawing.Layout.XTextFormatter(gfx(spPaperPage))

                        Dim f1 As New XFont(spPaperFontName, 12, XFontStyleEx.BoldItalic)
                        Dim p1 As New XPen(XColors.Transparent)  'makes border around text box invisible


                        gfx(spPaperPage).DrawRectangle(p1, Flag1)

                        tf1.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left 'makes text align left. Same as FonStlye Right, Left, Justify
                        
                        tf1.DrawString(ValPrtTxt(Me.tbox_AddText1.Text), f1, XBrushes.Black, Flag1, XStringFormats.TopLeft)
                    End If
                    If Atext2 = True Then


                        ' Same layout as the first box, using the L, T, R, B values worked out for
                        ' the second column.
                        Dim Flag3 As New XRect(L, T, R, B)

                        Dim tf3 = New PdfSharp.Drawing.Layout.XTextFormatter(gfx(spPaperPage))

                        Dim f3 As New XFont(spPaperFontName, 12, XFontStyleEx.BoldItalic)
                        Dim p3 As New XPen(XColors.Transparent)  'makes border around text box invisible


                        gfx(spPaperPage).DrawRectangle(p3, Flag3)

                        tf3.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Left 'makes text align left. Same as FonStlye Right, Left, Justify
                        
                        tf3.DrawString(ValPrtTxt(Me.tbox_AddText2.Text), f3, XBrushes.Black, Flag3, XStringFormats.TopLeft)

                    End If

                End If

                ' In a test print, only the first copy of the first unit is drawn.
                If TestPrint = True Then
                    Exit For
                End If
            Next
            ' The jump leaves the outer loop too, so no further units are printed.
            If TestPrint = True Then
                GoTo AfterPrint
            End If
        Next
AfterPrint:
        ' Sanity check used only in auto-test runs.
        If tpAutoTest = True Then
            If HeadingOK = True Then
                If HeadingCust = True Then
                    MsgBox("ERROR: Both Headlines in use!!!!")
                End If
            End If
        End If

        ' The real page count replaces the earlier estimate, so the footer's total matches the
        ' pages actually drawn.
        TotSignsNeeded = spPaperPage

        ' Second pass over all drawn pages. spPaperPage is reused as the loop index. The header
        ' routine is called on every page with the Header1 and HeadingOK flags.
        For spPaperPage = 1 To TotSignsNeeded
            WritePaperHeader5(gfx(spPaperPage), spPaperTitle, Header1, HeadingOK)

            '*********Second Heading Below: Custom User Input****
            If HeadingCust = True Then
                Dim spaceForTitles As Integer        'spacing
                Dim spaceForDocType As Integer  'spacing
                Dim uidBoxHeight As Integer     'uid Box
                Dim HeadFont As XFont       'Font
                Dim uidTop As Integer

                spaceForDocType = spPaperMargin + (spPaperFontSizeDocType * spPaperDocTypeSpaceFactor)
                spaceForTitles = (spPaperFontSizeCompName * spPaperCompNameSpaceFactor) + (spPaperFontSizeCompPlaceDate * spPaperCompPlaceDateSpaceFactor)

                ' The custom heading is placed 40 points below the margin (minus 20 plus 60),
                ' centered across the page in the competition-name font size.
                uidTop = spPaperMargin - 20 + 60
                uidBoxHeight = 40
                HeadFont = New XFont(spPaperFontName, spPaperFontSizeCompName, XFontStyleEx.BoldItalic)

                gfx(spPaperPage).DrawString(ValPrtTxt(Me.tbox_HeadingText.Text), HeadFont, XBrushes.Black, PaperWidth / 2, uidTop, XStringFormats.TopCenter)

            End If


            'E. Write Footer.  Jump to Subroutine

            If Header2 = True Then
                ' The footer gets this page's number and the total, which is only known after the
                ' first pass.
                WritePaperFooter2(gfx(spPaperPage), spPaperPage, TotSignsNeeded, PaperWidth, PaperHeight)
            End If
        Next

        'K.  Save PDF
        Try
            ' CreateDirectory has no effect when the folder already exists. The file name is the
            ' fixed title, so each run writes to the same path.
            Directory.CreateDirectory(spFullPrintFolderName)
            spFullPrintName = spFullPrintFolderName & spPaperTitle & ".pdf"
            dest.Save(spFullPrintName)                  'Save the document...
            DumpLogosToFile(spPaperTitle)

            ' A save failure, such as the file being open elsewhere, shows the exception message
            ' instead of this one.
            MsgBox("The " & spPaperTitle & " has been printed to " & spFullPrintName)
        Catch ee As Exception
            MsgBox(ee.Message)
        End Try
        ' The document is closed and disposed after the Try, whether or not the save succeeded.
        dest.Close()        'new command to prevent internal error
        dest.Dispose()
    End Sub
    ''' <summary>
    ''' Draws the rider line for an individual sign, always using rider index 1, and moves StartY
    ''' below it.
    ''' </summary>
    Private Sub PrintI2part(ByVal gfx As XGraphics, ByVal Y As Integer, ByVal uid As String, ByVal PageWidth As Integer, ByRef StartY As Integer)

        Dim Rider As String

        Dim FontHeight As Integer
        Dim EventHeight As Integer
        Dim TextFont As XFont
        Dim TextFontSize As Integer
        Dim LeftX1 As Integer
        Dim RightX1 As Integer
        Dim TextY1 As Integer


        ' The columns sit at 10% and 70% of the printable width. For example, a width of 842 and
        ' margin of 40 give a printable width of 762, so LeftX1 = 116 and RightX1 = 573.
        LeftX1 = spPaperMargin + (0.1 * (PageWidth - (2 * spPaperMargin)))
        RightX1 = spPaperMargin + (0.7 * (PageWidth - (2 * spPaperMargin)))

        TextFontSize = 20
        ' For any other paper type, EventHeight and FontHeight stay 0, so the rider line lands on
        ' StartY and StartY does not move.
        Select Case GP_PaperType
            Case "A4"
                ' A4: 20 * 1.2 = 24. Letter: 20 * 1.3 = 26.
                EventHeight = TextFontSize * 1.2
                FontHeight = 20
            Case "Letter"
                EventHeight = TextFontSize * 1.3
                FontHeight = 25
        End Select
        TextFont = New XFont(spPaperFontName, TextFontSize, XFontStyleEx.BoldItalic)

        ' On A4 the rider line is 40 points below StartY.
        TextY1 = StartY + (2 * FontHeight)
        'Rider
        If chbox_I2_RiderName.Checked = True Then
            Rider = M3b.Comp.RiderName(uid, 1)
            gfx.DrawString(Rider & " (rider)", TextFont, XBrushes.Black, LeftX1, TextY1, XStringFormats.TopLeft)
            If chbox_I2_RiderPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(M3b.Comp.RiderPhone(uid, 1)), TextFont, XBrushes.Black, RightX1, TextY1, XStringFormats.TopLeft)
            End If
            ' On A4 this moves StartY down by 40 + 24 + 60 = 124. Without the rider line it moves
            ' by 80.
            StartY = TextY1 + EventHeight + (3 * FontHeight)
        Else
            StartY = StartY + (4 * FontHeight)
        End If


    End Sub
    ''' <summary>
    ''' Draws a pair's riders, phones and ponies as two rows: row k holds rider k at the left
    ''' margin, pony k at 40% and phone k at 80% of the printable width. StartY ends up below the
    ''' block.
    ''' </summary>
    Private Sub PrintP1part(ByVal gfx As XGraphics, ByVal PageWidth As Integer, ByVal uid As String, ByRef StartY As Integer)

        Dim Pony As String

        Dim FontHeight As Integer
        Dim EventHeight As Integer
        Dim TextFont As XFont
        Dim LeftX1 As Integer
        Dim vertiposition As Integer
        Dim TextY1 As Integer
        Dim TextFontSize As Integer


        LeftX1 = spPaperMargin + (0 * (PageWidth - (2 * spPaperMargin)))
        vertiposition = spPaperMargin + (0.4 * (PageWidth - (2 * spPaperMargin)))
        Dim RightX1 As Integer = spPaperMargin + (0.8 * (PageWidth - (2 * spPaperMargin)))

        TextFontSize = 20
        Select Case GP_PaperType
            Case "A4"
                ' A4: rows are 30 points apart and FontHeight is 40. Letter: 34 and 60.
                EventHeight = TextFontSize * 1.5
                FontHeight = 40
            Case "Letter"
                EventHeight = TextFontSize * 1.7
                FontHeight = 60
        End Select
        TextFont = New XFont(spPaperFontName, TextFontSize, XFontStyleEx.BoldItalic)
        TextY1 = StartY + (1 * FontHeight)
        ' StartY gets a fallback of 3 FontHeights, which is kept when neither names checkbox is
        ' set. On A4 the final result is then StartY + 160.
        StartY = StartY + (3 * FontHeight)
        ' Riders, phones and ponies all restart from this y, so their columns line up row by row.
        Dim startypair As Integer = TextY1
        'Rider Names First then Pony Names
        'Rider Names and Phones
        If chbox_P1_RiderNames.Checked = True Then
            TextY1 = startypair
            For i = 1 To 2
                gfx.DrawString(ValPrtTxt(M3b.Comp.RiderName(uid, i)), TextFont, XBrushes.Black, LeftX1, TextY1, XStringFormats.TopLeft)
                TextY1 = TextY1 + EventHeight
            Next i
            'Rider Phones
            If chbox_P1_RiderPhones.Checked = True Then
                TextY1 = startypair
                For i = 1 To 2
                    gfx.DrawString(ValPrtTxt(M3b.Comp.RiderPhone(uid, i)), TextFont, XBrushes.Black, RightX1, TextY1, XStringFormats.TopLeft)

                    TextY1 = TextY1 + EventHeight
                Next i

            End If
            ' After two rows on A4, StartY is the block start + 60, that is the original StartY +
            ' 100. It reaches StartY + 140 after the final FontHeight is added.
            StartY = TextY1
        End If

        'Pony Name
        If chbox_P1_PonyNames.Checked = True Then
            TextY1 = startypair
            For i = 1 To 2
                Pony = M3b.Comp.PonyName(uid, i)
                gfx.DrawString(ValPrtTxt(Pony), TextFont, XBrushes.Black, vertiposition, TextY1, XStringFormats.TopLeft)
                TextY1 = TextY1 + EventHeight
            Next i
            ' Same value the rider rows give, since both loops advance two rows from startypair.
            StartY = TextY1
        End If
        StartY = StartY + (1 * FontHeight)

    End Sub
    ''' <summary>
    ''' Y is the copy index, choosing which of the pair's riders this sign shows. The pair name is
    ''' drawn centered in 30 points, and the rider and phone in 20 points at 10% and 70% of the
    ''' printable width.
    ''' </summary>
    Private Sub PrintP2part(ByVal gfx As XGraphics, ByVal Y As Integer, ByVal uid As String, ByVal PageWidth As Integer, ByRef StartY As Integer)
        Dim FontHeight1 As Integer
        Dim EventHeight1 As Integer
        Dim EventHeight2 As Integer
        Dim TextFont1 As XFont
        Dim TextFont2 As XFont
        Dim TextFontSize1 As Integer
        Dim TextFontSize2 As Integer

        Dim CenterX1 As Integer
        Dim LeftX1 As Integer
        Dim RightX1 As Integer

        Dim TextY1 As Integer
        Dim TextY2 As Integer


        CenterX1 = spPaperMargin + (0.5 * (PageWidth - (2 * spPaperMargin)))
        LeftX1 = spPaperMargin + (0.1 * (PageWidth - (2 * spPaperMargin)))
        RightX1 = spPaperMargin + (0.7 * (PageWidth - (2 * spPaperMargin)))

        TextFontSize1 = 30
        TextFontSize2 = 20
        Select Case GP_PaperType
            Case "A4"
                ' A4: 30 * 1.2 = 36 and 20 * 1.2 = 24, with FontHeight1 = 20. Letter uses 1.3 and
                ' 25. Other paper types leave all three at 0.
                EventHeight1 = TextFontSize1 * 1.2
                EventHeight2 = TextFontSize2 * 1.2
                FontHeight1 = 20
            Case "Letter"
                EventHeight1 = TextFontSize1 * 1.3
                EventHeight2 = TextFontSize2 * 1.3
                FontHeight1 = 25
        End Select
        TextFont1 = New XFont(spPaperFontName, TextFontSize1, XFontStyleEx.BoldItalic)
        TextFont2 = New XFont(spPaperFontName, TextFontSize2, XFontStyleEx.BoldItalic)


        TextY1 = StartY + FontHeight1
        ' Both lines start 20 points below StartY on A4. If the pair name is not shown, the rider
        ' line takes its place instead of moving down.
        TextY2 = StartY + FontHeight1
        If chbox_P2_PairName.Checked = True Then
            gfx.DrawString(ValPrtTxt(M3b.Comp.UnitName(uid)), TextFont1, XBrushes.Black, CenterX1, TextY1, XStringFormats.TopCenter)
            ' On A4 the rider line moves to StartY + 20 + 36 + 40 = StartY + 96.
            StartY = TextY1 + EventHeight1 + (2 * FontHeight1)
            TextY2 = StartY
        Else
            StartY = StartY + (3 * FontHeight1)
        End If
        If chbox_P2_RiderName.Checked = True Then
            gfx.DrawString(M3b.Comp.RiderName(uid, Y) & " (rider)", TextFont2, XBrushes.Black, LeftX1, TextY2, XStringFormats.TopLeft)
            If chbox_P2_RiderPhone.Checked = True Then
                gfx.DrawString(ValPrtTxt(M3b.Comp.RiderPhone(uid, Y)), TextFont2, XBrushes.Black, RightX1, TextY2, XStringFormats.TopLeft)
            End If
            ' On A4 StartY ends 24 + 40 = 64 points below the rider line. Without the rider it
            ' moves down 60 from its current value.
            StartY = TextY2 + EventHeight2 + (2 * FontHeight1)
        Else
            StartY = StartY + (3 * FontHeight1)
        End If


    End Sub
End Class
