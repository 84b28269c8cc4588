' Builds the race-list PDF for the current competition, writing one file for each print language
' that is switched on. PrintRaces first sets language 0 (the default labels) as the only active
' language. When the competition allows multi-language prints, it opens frm_MLP and loads a
' race-name table for each chosen language. For each active language it then creates a one-page
' PdfSharp document and works out how many heading rows and race lines the combination of
' sessions, semi-finals and finals needs. It picks or shrinks fonts and spacing to fit, and draws
' the rows from top to bottom through Print1Column and Print2Columns, which share one running
' vertical position. Finally it adds the tie-break line, header and footer and saves the file.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    Private UseMultiLguPrints As Boolean

    '============================================================================================
    Friend Sub PrintRaces(ByVal UserMsg As Boolean)

        Dim LguSuffix() As String
        Dim lgu As Integer
        Dim LguNames() As String
        Dim l As Integer
        ' Holds one race-name table per print language, indexed like PL, with index 0 for the
        ' default file; MLPRaceName later receives the whole array together with the language
        ' index.
        Dim xRTPL(spNumPrintLanguages) As xOriginalRaces
        ' VB array bounds are inclusive, so both arrays have slots 0 to spNumPrintLanguages,
        ' matching the language loop below.
        LguSuffix = New String(spNumPrintLanguages) {}
        LguNames = New String(spNumPrintLanguages) {}
        Dim fMLP As frm_MLP
        Dim ReadOK As Boolean
        Dim BottomMargin, TopMargin As Integer
        Dim RaceFont, SectionFont As XFont
        Dim FontSizeRacename, FontSizeSectionHeading As Integer
        Dim gfx As XGraphics
        Dim SpaceBottomTB, NumSections As Integer
        Dim page As PdfPage
        Dim CenterX As Double
        Dim PageHeight, PageWidth As Integer
        Dim PrintTitle As String
        Dim document As PdfDocument
        Dim SpaceAfterRaceLine, SpaceAfterSectionHeading, SpaceBeforeSectionHeading, SpaceHCounter, StartHC As Integer
        Dim TBText As String = ""
        Dim SessionCombo As String
        Dim MaxRaceLines As Integer
        Dim ScaleFactor As Double
        Dim TooHigh As Boolean
        Dim BaseFontSizeRacename, BaseFontSizeSectionHeading, BaseSpaceBottomTB, BaseSpaceAfterRaceLine,
            BaseSpaceAfterSectionHeading, BaseSpaceBeforeSectionHeading, TotalHeight As Integer
        Dim RaceSize, SectionSize As XSize

        'remember language names
        For l = 1 To spNumPrintLanguages
            LguNames(l) = PL(l).LanguageName
        Next

        'default language only
        spUseThisLanguage(0) = True
        For l = 1 To spNumPrintLanguages
            spUseThisLanguage(l) = False
        Next

        ' Language 0 always uses these fixed English labels, and its empty name keeps any language
        ' part out of the saved file name.
        PL(0).LanguageName = ""
        PL(0).RL_RaceList = "Race List"
        PL(0).RL_Session = "Session"
        PL(0).RL_SemiFinal = "SemiFinal"
        PL(0).RL_Final = "Final"
        PL(0).RL_1Final = "1st. Final"
        PL(0).RL_2Final = "2nd. Final"
        PL(0).RL_TieBreak = "Tie break"
        ' With an empty suffix and an empty language name, the default file is named from the
        ' title alone, e.g. "Race List.pdf".
        LguSuffix(0) = ""

        'multi language prints
        If Comp.RaceType = "Int" And Comp.UseMultiLguPrints Then
            fMLP = New frm_MLP
            ' Cancel abandons the whole print before any document is created, so no file is
            ' written for any language.
            Select Case fMLP.ShowDialog()
                Case DialogResult.OK
                    For l = 1 To spNumPrintLanguages
                        ' After OK, a single space separates the translated title from the
                        ' language name, e.g. a title plus " " plus the name, then ".pdf".
                        LguSuffix(l) = " "
                    Next
                Case DialogResult.Cancel
                    fMLP.Dispose()
                    Exit Sub
                Case Else
                    MsgBox("Invalid return from frm_MLP")
            End Select
            fMLP.Dispose()

            ' The default race table comes from a file named after the competition type and race
            ' type, e.g. type T with race type Int gives "Races_T_Int.dat"; it fills slot 0.
            xReadAllRaces("Races_" & Comp.Type & "_" & Comp.RaceType & ".dat", xRTPL(0), ReadOK)
            ' Each language whose flag is still set here gets its own table from
            ' "Races_<type>_PL_<language name>.dat", placed in the slot with the same index.
            For l = 1 To spNumPrintLanguages
                If spUseThisLanguage(l) Then
                    xReadAllRaces("Races_" & Comp.Type & "_PL_" & PL(l).LanguageName & ".dat", xRTPL(l), ReadOK)
                End If
            Next
        End If

        ' Each pass is independent and ends with its own saved and disposed document, so turning
        ' on n languages yields n separate PDFs.
        For lgu = 0 To spNumPrintLanguages
            If spUseThisLanguage(lgu) Then

                ' The title comes from the current language's labels, so it is translated in the
                ' header, in the file name and in the name passed to DumpLogosToFile.
                PrintTitle = PL(lgu).RL_RaceList
                SpaceHCounter = 0
                ' A fresh document with a single page is made for each language; the whole race
                ' list must fit on that one page.
                document = New PdfDocument
                page = document.AddPage()
                gfx = XGraphics.FromPdfPage(page)

                'find number of sections and max number of race lines
                SessionCombo = CStr(Comp.NumSessions) & CStr(Comp.NumSemiFinals) & CStr(Comp.NumFinals)
                ' MaxRaceLines counts the lines of each printed row, taking the longer column
                ' where two groups share a row, and NumSections counts the heading rows. For "202"
                ' with session races 8 and 6 and final races 2 and 3, the result is max(8,6) +
                ' max(2,3) = 11 lines in 2 rows.
                Select Case SessionCombo
                    Case "100"
                        NumSections = 1
                        MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                    Case "101"
                        NumSections = 2
                        MaxRaceLines = Comp.NumRaces(Comp.FirstSession()) + Comp.NumRaces(Comp.FirstFinal())
                    Case "102"
                        NumSections = 2
                        MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        If Comp.NumRaces(Comp.FirstFinal()) > Comp.NumRaces(Comp.LastFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastFinal())
                        End If
                    ' Session, semi-final and final each print as a single column on its own row,
                    ' so every group adds its full count and there are three rows.
                    Case "111"
                        NumSections = 3
                        MaxRaceLines = Comp.NumRaces(Comp.FirstSession()) + Comp.NumRaces(Comp.FirstSemiFinal()) + Comp.NumRaces(Comp.FirstFinal())
                    Case "200"
                        NumSections = 1
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(Comp.LastSession())
                        End If
                    Case "201"
                        NumSections = 2
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession()) + Comp.NumRaces(Comp.FirstFinal())
                        Else
                            MaxRaceLines = Comp.NumRaces(Comp.LastSession()) + Comp.NumRaces(Comp.FirstFinal())
                        End If
                    Case "202"
                        NumSections = 2
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(Comp.LastSession())
                        End If
                        If Comp.NumRaces(Comp.FirstFinal()) > Comp.NumRaces(Comp.LastFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastFinal())
                        End If
                    Case "211"
                        NumSections = 3
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(Comp.LastSession())
                        End If
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstSemiFinal())
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                    ' Sessions 1 and 2 share the first row and session 3 stands alone in the
                    ' second, giving max(N1, N2) + N3.
                    Case "300"
                        NumSections = 2
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                    ' Session 3 is printed beside the single final in the second row, so that row
                    ' adds the larger of the two counts.
                    Case "301"
                        NumSections = 2
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        If Comp.NumRaces(Comp.LastSession()) > Comp.NumRaces(Comp.FirstFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        End If
                    ' Session 3 takes the second row alone and the two finals share a third row,
                    ' hence three sections.
                    Case "302"
                        NumSections = 3
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        If Comp.NumRaces(Comp.FirstFinal()) > Comp.NumRaces(Comp.LastFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastFinal())
                        End If
                    ' Session 3 has its own row and the semi-final sits beside the final in the
                    ' third row. For counts 6, 7, 5, 2, 1 this gives max(6,7) + 5 + max(2,1) = 14.
                    Case "311"
                        NumSections = 3
                        If Comp.NumRaces(1) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(1)
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        If Comp.NumRaces(Comp.FirstSemiFinal()) > Comp.NumRaces(Comp.FirstFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstSemiFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        End If
                    ' Sessions 1 and 2 form the first row and sessions 3 and 4 the second, each
                    ' adding its longer column.
                    Case "400"
                        NumSections = 2
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        If Comp.NumRaces(3) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(3)
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        End If
                    Case "401"
                        NumSections = 3
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        If Comp.NumRaces(3) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(3)
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        End If
                        MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                    Case "402"
                        NumSections = 3
                        If Comp.NumRaces(Comp.FirstSession()) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(Comp.FirstSession())
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        If Comp.NumRaces(3) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(3)
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        End If
                        If Comp.NumRaces(Comp.FirstFinal()) > Comp.NumRaces(Comp.LastFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastFinal())
                        End If
                    Case "411"
                        NumSections = 3
                        If Comp.NumRaces(1) > Comp.NumRaces(2) Then
                            MaxRaceLines = Comp.NumRaces(1)
                        Else
                            MaxRaceLines = Comp.NumRaces(2)
                        End If
                        If Comp.NumRaces(3) > Comp.NumRaces(Comp.LastSession()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(3)
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.LastSession())
                        End If
                        If Comp.NumRaces(Comp.FirstSemiFinal()) > Comp.NumRaces(Comp.FirstFinal()) Then
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstSemiFinal())
                        Else
                            MaxRaceLines = MaxRaceLines + Comp.NumRaces(Comp.FirstFinal())
                        End If
                    ' An unknown combination stops the method, so languages later in the loop are
                    ' not printed; files already saved for earlier languages stay on disk.
                    Case Else
                        MsgBox("Invalid combination of Sessions, SemiFinals and Finals: " & SessionCombo)
                        Exit Sub
                End Select

                ' The page width and height and the top and bottom margins used for centring, for
                ' the fit test and for the tie-break position come from this call.
                DefinePaper2(page, "Portrait", PageWidth, PageHeight, TopMargin, BottomMargin)

                'set font sizes and spacing
                Select Case NumSections
                    ' The one-row and two-row layouts use fixed sizes; only the three-row layout
                    ' below is measured against the page.
                    Case 1
                        SpaceBeforeSectionHeading = 100
                        FontSizeSectionHeading = 24
                        SpaceAfterSectionHeading = 20
                        FontSizeRacename = 14
                        SpaceAfterRaceLine = 6
                        SpaceBottomTB = 125
                    Case 2
                        SpaceBeforeSectionHeading = 50
                        FontSizeSectionHeading = 18
                        SpaceAfterSectionHeading = 10
                        FontSizeRacename = 12
                        SpaceAfterRaceLine = 3
                        SpaceBottomTB = 40
                    Case 3
                        BaseSpaceBeforeSectionHeading = 30
                        BaseFontSizeSectionHeading = 18
                        BaseSpaceAfterSectionHeading = 10
                        BaseFontSizeRacename = 12
                        BaseSpaceAfterRaceLine = 3
                        BaseSpaceBottomTB = 30
                        ' Starting at 1.01 makes the first pass use the base sizes unchanged
                        ' (scale 1.00). Each later pass lowers the scale by 0.01 and rounds each
                        ' value with CInt; at 0.90 the race font is CInt(10.8) = 11 and the gap
                        ' after a race line is CInt(2.7) = 3.
                        ScaleFactor = 1.01
                        TooHigh = True
                        'shrink until everything fits on the page
                        While TooHigh
                            ScaleFactor = ScaleFactor - 0.01
                            SpaceBeforeSectionHeading = CInt(ScaleFactor * BaseSpaceBeforeSectionHeading)
                            FontSizeSectionHeading = CInt(ScaleFactor * BaseFontSizeSectionHeading)
                            SpaceAfterSectionHeading = CInt(ScaleFactor * BaseSpaceAfterSectionHeading)
                            FontSizeRacename = CInt(ScaleFactor * BaseFontSizeRacename)
                            SpaceAfterRaceLine = CInt(ScaleFactor * BaseSpaceAfterRaceLine)
                            SpaceBottomTB = CInt(ScaleFactor * BaseSpaceBottomTB)
                            SectionFont = New XFont(spPaperFontName, FontSizeSectionHeading, XFontStyleEx.BoldItalic)
                            RaceFont = New XFont(spPaperFontName, FontSizeRacename, XFontStyleEx.BoldItalic)
                            ' The sample strings only supply a line height for each font. The
                            ' width of the measured size is not used.
                            SectionSize = gfx.MeasureString("Session 1", SectionFont, XStringFormats.Default)
                            RaceSize = gfx.MeasureString("Founders Race", RaceFont, XStringFormats.Default)
                            ' The estimate is three rows of (space before + heading height + space
                            ' after) plus each race line's height and gap. For instance, 20 lines
                            ' with a heading height of 21 and a race height of 14 at full scale
                            ' give 3*(30+21+10) + 20*(14+3) = 523.
                            TotalHeight = CInt(3 * SpaceBeforeSectionHeading + 3 * SectionSize.Height + 3 * SpaceAfterSectionHeading + MaxRaceLines * RaceSize.Height + MaxRaceLines * SpaceAfterRaceLine)
                            ' The loop ends only when the estimate is strictly smaller than the
                            ' printable height between the two margins. The tie-break line and
                            ' SpaceBottomTB are not part of this sum.
                            If TotalHeight < BottomMargin - TopMargin Then
                                TooHigh = False
                            End If
                        End While
                    Case Else
                        MsgBox("Wrong section input value: " & CStr(NumSections))
                End Select

                ' The one-row and two-row cases never create fonts, so the fonts are built here
                ' for every layout from the final sizes chosen above.
                SectionFont = New XFont(spPaperFontName, FontSizeSectionHeading, XFontStyleEx.BoldItalic)
                RaceFont = New XFont(spPaperFontName, FontSizeRacename, XFontStyleEx.BoldItalic)

                CenterX = PageWidth / 2
                ' SpaceHCounter is passed ByRef to every column call and each call pushes it down.
                ' The row blocks must therefore run in this top-to-bottom order, and each starts
                ' where the previous one stopped.
                StartHC = TopMargin
                SpaceHCounter = StartHC

                'sessions
                Select Case Comp.NumSessions
                    ' A single session is drawn as one centred column of race group 1.
                    Case 1
                        Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 1, SpaceHCounter, PL(lgu).RL_Session,
                                     SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                    ' With two or more sessions, sessions 1 and 2 always share the first row, with
                    ' race group 1 as the first group passed.
                    Case 2, 3, 4
                        Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 1, SpaceHCounter, PL(lgu).RL_Session & " 1", PL(lgu).RL_Session & " 2",
                                      SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                    Case Else
                        MsgBox("Invalid number of sessions!")
                End Select

                'second row
                Select Case Comp.NumSemiFinals
                    ' The second row depends on all three counts. With one or two sessions it
                    ' holds whatever follows the sessions, and with three or four sessions it
                    ' holds session 3, possibly beside session 4 or the final.
                    Case 0
                        Select Case Comp.NumSessions
                            Case 1, 2
                                Select Case Comp.NumFinals
                                    Case 0
                                    Case 1
                                        ' The final's race group comes right after the sessions,
                                        ' e.g. group 3 when there are two sessions.
                                        Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_Final,
                                                     SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 2
                                        Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_1Final, PL(lgu).RL_2Final,
                                                      SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 3
                                Select Case Comp.NumFinals
                                    ' With three sessions and no finals, session 3 takes the
                                    ' second row alone.
                                    Case 0
                                        Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3",
                                                     SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 1
                                        ' With three sessions and one final, session 3 and the
                                        ' final share the second row, which is why the third-row
                                        ' block below prints nothing for this case.
                                        Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3", PL(lgu).RL_Final,
                                                      SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 2
                                        ' With three sessions and two finals, session 3 stands
                                        ' alone here and both finals move to the third row.
                                        Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3",
                                                     SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 4
                                Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3", PL(lgu).RL_Session & " 4",
                                              SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case 1
                        Select Case Comp.NumSessions
                            Case 1, 2
                                ' With one or two sessions the semi-final takes the second row
                                ' alone, at the group right after the sessions, and the final
                                ' follows in the third row.
                                Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_SemiFinal,
                                             SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case 3
                                ' With three or four sessions the second row still shows the
                                ' remaining sessions, and the semi-final is pushed to the third
                                ' row.
                                Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3",
                                             SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case 4
                                Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, 3, SpaceHCounter, PL(lgu).RL_Session & " 3", PL(lgu).RL_Session & " 4",
                                              SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of Sessions!")
                        End Select
                    Case Else
                        MsgBox("Invalid number of SemiFinals!")
                End Select

                'third row
                Select Case Comp.NumSemiFinals
                    ' The third row is needed only where the second row could not hold everything.
                    ' The cases for one or two sessions without semi-finals are left empty because
                    ' their finals were already drawn in the second row.
                    Case 0
                        Select Case Comp.NumSessions
                            Case 1, 2
                            Case 3
                                Select Case Comp.NumFinals
                                    Case 0
                                    Case 1
                                    Case 2
                                        ' Group NumSessions + 1 is group 4 here, the first of the
                                        ' two finals.
                                        Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_1Final, PL(lgu).RL_2Final,
                                                      SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case 4
                                Select Case Comp.NumFinals
                                    Case 0
                                    Case 1
                                        ' With four sessions, the single final is race group 5 and
                                        ' is printed alone under the two session rows.
                                        Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_Final,
                                                     SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case 2
                                        Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_1Final, PL(lgu).RL_2Final,
                                                      SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                                    Case Else
                                        MsgBox("Invalid number of finals!")
                                End Select
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case 1
                        Select Case Comp.NumSessions
                            Case 1, 2
                                ' The final comes after the sessions and the one semi-final, e.g.
                                ' group 4 when there are two sessions.
                                Print1Column(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + Comp.NumSemiFinals + 1, SpaceHCounter, PL(lgu).RL_Final,
                                             SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case 3, 4
                                ' The semi-final at group NumSessions + 1 is printed beside the
                                ' final in one row.
                                Print2Columns(lgu, xRTPL, page, gfx, SectionFont, RaceFont, Comp.NumSessions + 1, SpaceHCounter, PL(lgu).RL_SemiFinal, PL(lgu).RL_Final,
                                              SpaceBeforeSectionHeading, SpaceAfterSectionHeading, SpaceAfterRaceLine, FontSizeSectionHeading, FontSizeRacename)
                            Case Else
                                MsgBox("Invalid number of sessions!")
                        End Select
                    Case Else
                        MsgBox("Invalid number of SemiFinals!")
                End Select

                'tie break races
                Select Case Comp.NumTBRaces
                    Case 0
                        ' TBText is declared outside the language loop, so it is reset here for
                        ' each language to keep a previous language's text out of a print without
                        ' tie-break races.
                        TBText = ""
                    Case 1
                        ' The race name is taken from the tie-break combo box and passed through
                        ' MLPRaceName with this language's index and tables, as for the race rows.
                        TBText = PL(lgu).RL_TieBreak & ": " & MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(1).Text)
                    Case 2
                        ' With two tie-break races, the first is labelled with the session word
                        ' and the second with the final word of the current language.
                        TBText = PL(lgu).RL_TieBreak & ": " & MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(1).Text) & " (" & PL(lgu).RL_Session & "),  " & MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(2).Text) & " (" & PL(lgu).RL_Final & ")"
                    Case 3
                        ' A print language file holds no semi-final word, so the semi-final keeps "SF".
                        TBText = PL(lgu).RL_TieBreak & ": " & MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(1).Text) & " (" & PL(lgu).RL_Session & "),  " & MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(2).Text) & " (SF),  " &
                                 MLPRaceName(lgu, xRTPL, cbox_TieBreakRace(3).Text) & " (" & PL(lgu).RL_Final & ")"
                End Select
                ' The tie-break line ignores SpaceHCounter. It is drawn centred at a fixed
                ' distance above the bottom margin, e.g. a bottom margin of 800 and SpaceBottomTB
                ' of 40 put its top at 760.
                gfx.DrawString(TBText, RaceFont, XBrushes.Black, CenterX, BottomMargin - SpaceBottomTB, XStringFormats.TopCenter)

                WritePaperHeader5(gfx, PrintTitle, True, True)
                ' The list is always a single page, so the footer is given page 1 of 1.
                WritePaperFooter2(gfx, 1, 1, PageWidth, PageHeight)

                'save the document
                Try
                    ' CreateDirectory also succeeds when the folder already exists, so the print
                    ' folder is created on first use and reused afterwards.
                    Directory.CreateDirectory(spFullPrintFolderName)
                    ' spFullPrintName keeps the path of the latest saved file after the method
                    ' returns, so with several languages it ends up naming the last one.
                    spFullPrintName = spFullPrintFolderName & PrintTitle & LguSuffix(lgu) & PL(lgu).LanguageName & ".pdf"
                    document.Save(spFullPrintName)
                    DumpLogosToFile(PrintTitle)
                    If UserMsg Then
                        MsgBox("The " & PrintTitle & " has been printed to " & spFullPrintName)
                    End If
                Catch ex As Exception
                    ' A failure to save shows only the exception text; the loop goes on with the
                    ' next language, and this document is still closed below.
                    MsgBox(ex.Message)
                End Try

                ' Each language's document is closed and disposed at the end of its own pass,
                ' since a new one is created on the next pass.
                document.Close()
                document.Dispose()
            End If
        Next

    End Sub

    '============================================================================================
    Public Sub Print1Column(ByVal lgux As Integer, ByVal xRTPL() As xOriginalRaces,
                            ByVal page As PdfSharp.Pdf.PdfPage, ByVal gfx As XGraphics,
                            ByVal SectionFont As XFont, ByVal RaceFont As XFont,
                            ByVal Session As Integer, ByRef SpaceHCounter As Integer,
                            ByVal SectionHeading As String,
                            ByVal SpaceBeforeSectionHeading As Integer,
                            ByVal SpaceAfterSectionHeading As Integer,
                            ByVal SpaceAfterRaceLine As Integer,
                            ByVal FontSizeSectionHeading As Integer,
                            ByVal FontSizeRacename As Integer)

        ' Draws one centred column for race group Session: a heading unless it is suppressed, then
        ' one line per race slot from 1 to Comp.NumRaces(Session), using the text of
        ' cbox_Race(Session, r) converted through MLPRaceName for language lgux. SpaceHCounter is
        ' ByRef, so the caller gets back the position just below the last race line. Font sizes in
        ' points stand in for line heights instead of measured sizes.
        Dim LeftRace As String

        'calculate center of page
        Dim x1 As Integer = page.Width / 2


        'skip down
        SpaceHCounter = SpaceHCounter + SpaceBeforeSectionHeading
        ' The heading is left out only when the competition has exactly one session and no finals,
        ' so such a race list shows the race names directly under the page title.
        If ((Comp.NumSessions = 1) And (Comp.NumFinals = 0)) Then
        Else
            'print section heading
            gfx.DrawString(ValPrtTxt(SectionHeading), SectionFont, XBrushes.Black,
                           x1, SpaceHCounter, XStringFormats.TopCenter)
            ' Moves down by the heading font size plus the gap, e.g. 18 + 10 = 28 points in the
            ' two-row layout, before the first race line.
            SpaceHCounter = SpaceHCounter + FontSizeSectionHeading + SpaceAfterSectionHeading
        End If

        'print all series
        For r = 1 To Comp.NumRaces(Session)

            'find left race
            LeftRace = MLPRaceName(lgux, xRTPL, cbox_Race(Session, r).Text)

            'print race
            gfx.DrawString(ValPrtTxt(LeftRace), RaceFont, XBrushes.Black, x1,
                           SpaceHCounter, XStringFormats.TopCenter)

            'skip down
            SpaceHCounter = SpaceHCounter + FontSizeRacename + SpaceAfterRaceLine

        Next

    End Sub


End Class
