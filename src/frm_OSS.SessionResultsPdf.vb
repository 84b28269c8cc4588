' Builds one PDF of session results, either for a single session chosen by PrintInfo or for every
' session from 1 to Comp.SesPreResCreated, and saves it under the heading's name. For each session
' it walks the entrants in result order, adds a page whenever TitlePrt is set, and draws on that
' page the column headings, a rank or heat number, an optional flag, the names and the total
' columns. The graphics for every page are kept in myView, indexed by session and by page within
' that session, and PageOnNum counts the pages of each session. Headers and footers are written
' only after all sessions are drawn, because the footer needs the total page count.
Option Strict Off
Option Explicit On

Imports BralaRa.M12
Imports BralaRa.M14
Imports BralaRa.M3b
Imports PdfSharp.Drawing


Partial Public Class frm_OSS
	Inherits System.Windows.Forms.Form

		''' <summary>
		''' Draws on PrintDoc and saves it; UserMsg only controls the final confirmation box, which
		''' appears only when a single session was printed. With useSeparateLines each entrant takes
		''' two rider rows instead of one unit row, and with useNationalFlags a flag column is
		''' placed before the names.
		''' </summary>
		Friend Sub PrintSessionResults4(ByVal UserMsg As Boolean, ByVal PrintInfo As String, ByVal useSeparateLines As Boolean, ByVal useNationalFlags As Boolean)

			Dim CurrentSes As Integer = 1
			Dim TitleText(6) As String
			Dim ctr As Integer
			Dim startSes As Integer
			Dim endSes As Integer
			Dim PrintAllFinals As String

			' "All" prints sessions 1 through Comp.SesPreResCreated; a digit from "1" to "6"
			' prints only that session, which Option Strict Off converts from the string. The
			' arrays sized 6 below assume session numbers no higher than 6.
			Select Case PrintInfo
				Case "All"
					startSes = 1
					endSes = Comp.SesPreResCreated
					PrintAllFinals = "All"
				Case "1", "2", "3", "4", "5", "6"
					startSes = PrintInfo
					endSes = startSes
					PrintAllFinals = "One"
				Case Else
					MsgBox("Invalid input in SS - PrintSessionResults - 1")
			End Select

			Dim PageOnNum(6) As Integer
			Dim TotalPages As Integer
			Dim PrtCapDivOn As Boolean
			Dim TBExistance As Boolean

			Dim SP As Integer
			Dim Boat As Integer
			Dim PageWidth As Integer
			Dim PageHeight As Integer
			Dim PaperTopMargin As Integer
			Dim PaperBottomMargin As Integer

			Dim PointSize As Integer
			Dim PointSize2 As Integer
			Dim HeaderDistance As Integer
			Dim HeadingHeight As Integer

			Dim GTcol As Integer
			Dim CFcol As Integer
			Dim GTXPos As Integer
			Dim GradeSizex As Integer
			Dim GradeSizex2 As Integer
			Dim GradeSizex3 As Integer
			Dim AttrFontSize As Integer
			Dim AttrFontSizeHD As Integer
			Dim DistFromTop As Integer
			Dim NumberWidth As Integer
			Dim TitleBoxLeft As Integer
			Dim UnitNoBoxLeft As Integer
			Dim NatLeftMargin As Integer
			Dim NatPrintWidth As Integer
			Dim NatHeightGTX As Integer
			Dim NameWidth As Integer
			Dim LineHeight As Integer
			Dim HeatNumberSize As Integer
			Dim PrintBaseFont As PdfSharp.Drawing.XFont
			Dim PrintBaseFont2 As PdfSharp.Drawing.XFont
			Dim TBFont As PdfSharp.Drawing.XFont
			Dim PrintFooterFont As PdfSharp.Drawing.XFont
			Dim XLPaper As PdfSharp.Drawing.XFont
			Dim GradeFont As PdfSharp.Drawing.XFont
			Dim GradeFont2 As PdfSharp.Drawing.XFont
			Dim ValueFont As PdfSharp.Drawing.XFont
			Dim PrintCatFont As PdfSharp.Drawing.XFont

			Dim Heading1 As String
			Dim OSSDocType As String
			Dim LivePrintPrelim As String
			Dim LineBeforeTotal As String
			Dim Carriedtext As String
			Dim FwdText As String
			Dim GrandText As String
			Dim TotalText As String

			Dim FinPrtpPageNum As Integer
			Dim PageNumber As Integer
			Dim PageCount As Integer
			Dim NewPage As Integer
			Dim cellPageHt As Integer
			Dim HorPosition As Integer
			Dim LineTop As Integer
			Dim PageCurrentHeight As Integer
			Dim FinalLtrPos As Integer
			Dim FinalPos As Integer
			Dim FinalHeatLine As Integer
			Dim FinalCount As Integer
			Dim LineCount As Integer
			Dim RowLimit As Integer
			Dim StartHeatY As Integer
			Dim heatnum As Integer
			Dim TitlePrt As Boolean

			Dim myPage As PdfSharp.Pdf.PdfPage
			Dim tf As PdfSharp.Drawing.Layout.XTextFormatter
			Dim myXRect As PdfSharp.Drawing.XRect
			Dim xPic As PdfSharp.Drawing.XImage
			Dim PrintOtherFlagStatus As Boolean
			Dim ValueWidth As Double
			Dim GTValueWidth As Double
			Dim dTop As Double

			Dim PrintDoc As PdfSharp.Pdf.PdfDocument
			Dim PrintBOrd1 As PdfSharp.Drawing.XPen
			Dim PrintBOrd2 As PdfSharp.Drawing.XPen
			Dim myPen As PdfSharp.Drawing.XPen
			Dim PenTransparent As PdfSharp.Drawing.XPen

			Dim myPdfDocument As PdfSharp.Pdf.PdfDocument
			Dim firstPage As PdfSharp.Pdf.PdfPage
			Dim myXGraphicsX As PdfSharp.Drawing.XGraphics

			' Base layout values in points: LineHeight becomes 14 + 5 = 19 and HeadingHeight
			' becomes 20 + 20 = 40. Every row, gap and page-break test below is measured in these
			' units.
			PrtCapDivOn = True
			PointSize = 20
			HeaderDistance = 20
			HeadingHeight = PointSize + HeaderDistance
			GradeSizex = 36
			GradeSizex2 = 48
			GradeSizex3 = 72
			AttrFontSize = 14
			PointSize2 = 20
			AttrFontSizeHD = 18
			HeatNumberSize = 5
			LineHeight = AttrFontSize + HeatNumberSize
			DistFromTop = 15
			TBExistance = True

		'--------------------------------------------------
		'   Create document for PDFSharp.
		'--------------------------------------------------

			PrintDoc = New PdfSharp.Pdf.PdfDocument
			PrintBOrd1 = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0))
			PrintBOrd1.Width = 2
			PrintBaseFont = New PdfSharp.Drawing.XFont(spPaperFontName, PointSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			TBFont = New PdfSharp.Drawing.XFont(spPaperFontName, GradeSizex, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			PrintFooterFont = New PdfSharp.Drawing.XFont(spPaperFontName, GradeSizex2, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			XLPaper = New PdfSharp.Drawing.XFont(spPaperFontName, GradeSizex3, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			GradeFont = New PdfSharp.Drawing.XFont(spPaperFontName, AttrFontSize, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			GradeFont2 = New PdfSharp.Drawing.XFont(spPaperFontName, PointSize2, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			PrintCatFont = New PdfSharp.Drawing.XFont(spPaperFontName, AttrFontSizeHD, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			' Holds one XGraphics per session and per page; the second dimension grows through
			' ReDim Preserve as pages are added, which is allowed because it is the last
			' dimension.
			Dim myView(6, 1) As PdfSharp.Drawing.XGraphics
			' firstPage belongs to a separate document that is never saved, so DefinePaper2 can
			' supply page sizes for the column layout before PrintDoc has any page.
			myPdfDocument = New PdfSharp.Pdf.PdfDocument()
			firstPage = myPdfDocument.AddPage
			myXGraphicsX = PdfSharp.Drawing.XGraphics.FromPdfPage(firstPage)
			PenTransparent = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColors.Transparent)
			PenTransparent.Width = 0

			PrintBaseFont2 = New PdfSharp.Drawing.XFont(spPaperFontName, spPaperFontSizeDocType, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
			PrintBOrd2 = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0))
			PrintBOrd1.Width = 1
			myPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(0, 0, 0))
			myPen.Width = 1

			' OSSDocType becomes the heading over the name column. A Comp.Type outside these three
			' cases leaves it Nothing.
			Select Case Comp.Type
				Case "Team"
					OSSDocType = "Team"
				Case "Pair"
					OSSDocType = "Pair"
				Case "Ind"
					OSSDocType = "Rider"
			End Select

			Dim pageFont(12) As PdfSharp.Drawing.XFont

		'--------------------------------------------------
		'   Define font variables.
		'--------------------------------------------------

			For ctr = 1 To 12
				' Final letters are sized by the number of lines in their final so that the letter
				' spans that block: 1 to 3 lines give 48 points, 4 to 8 lines give ctr × 16 (for
				' example 5 lines give 80 points), and 9 to 12 lines give 128 points.
				If ctr <= 3 Then
					pageFont(ctr) = New PdfSharp.Drawing.XFont(spPaperFontName, 48, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
				ElseIf ctr > 3 And ctr <= 8 Then
					pageFont(ctr) = New PdfSharp.Drawing.XFont(spPaperFontName, ctr * 16, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
				ElseIf ctr > 8 Then
					pageFont(ctr) = New PdfSharp.Drawing.XFont(spPaperFontName, 128, PdfSharp.Drawing.XFontStyleEx.BoldItalic)
				End If
			Next ctr

		'--------------------------------------------------
		'   Begin printing of results for all sessions
		'   from the first to the last.
		'--------------------------------------------------

			For SP = startSes To endSes

				'-------------------------------------------
				'   Define sessions currently being printed.
				'-------------------------------------------

				If Comp.isFinal(SP) Then
					' Restarts the heat numbering used for finals at the first final of this
					' session.
					FinalPos = 1
					FinalHeatLine = 0
				End If

				'------------------------------------
				'   Define the new page size and type.
				'------------------------------------

				DefinePaper2(firstPage, "Portrait", PageWidth, PageHeight, PaperTopMargin, PaperBottomMargin)

				' Lays out columns from the left: a 40-point number box starting 20 points left of
				' the margin, then an optional 20-point flag, each followed by a 10-point gap,
				' then the names.
				TitleBoxLeft = spPaperMargin - 20
				NumberWidth = 40

				If Not useNationalFlags Then
					UnitNoBoxLeft = TitleBoxLeft + NumberWidth + 10
				ElseIf useNationalFlags Then
					NatLeftMargin = TitleBoxLeft + NumberWidth + 10
					NatPrintWidth = 20
					NatHeightGTX = 12
					UnitNoBoxLeft = NatLeftMargin + NatPrintWidth + 10
				End If

				' With carried or grand columns, the totals sit 220, 150 and 50 points in from the
				' right margin; otherwise only the totals column is used, 100 points in. For
				' example, with PageWidth 600 and spPaperMargin 50, GTcol is 330, CFcol 400 and
				' GTXPos 500.
				If Comp.hasCF(SP) Or Comp.hasGT(SP) Then
					GTcol = PageWidth - spPaperMargin - 220
					CFcol = PageWidth - spPaperMargin - 150
					GTXPos = PageWidth - spPaperMargin - 50
				Else
					GTcol = PageWidth - spPaperMargin - 100
				End If

				LivePrintPrelim = ""

				LineBeforeTotal = "Total"
				Carriedtext = "Carried"
				FwdText = "Forward"
				GrandText = "Grand"
				TotalText = "Total"

				' In the last session of a double final the headings read "1st. Final", "2nd.
				' Final" and "Grand Total". CFcol (190 in) then sits left of GTcol (120 in), so
				' the carried value becomes the leftmost number.
				If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(SP) Then
					LivePrintPrelim = "2nd."
					LineBeforeTotal = "Final"
					Carriedtext = "1st."
					FwdText = "Final"
					GTcol = PageWidth - spPaperMargin - 120
					CFcol = PageWidth - spPaperMargin - 190
				End If

			'-------------------------------------------
			'   Build the header titles for the document.
			'-------------------------------------------

				NewPage = 0

				' The session kind picks the page title; TitleText(SP) is read again in the header
				' pass after all pages exist.
				If Comp.isSession(SP) Then
					TitleText(SP) = "Results Session " & SP
				ElseIf Comp.isSemiFinal(SP) Then
					TitleText(SP) = "Results SemiFinals"
				ElseIf Comp.isFinal(SP) Then
					If Not Comp.hasDoubleFinal() Then
						TitleText(SP) = "Results Finals"
					Else
						If Comp.isFirstDblFinal(SP) Then
							TitleText(SP) = "Results 1st. Finals"
						Else
							TitleText(SP) = "Results all Finals"
						End If
					End If
				End If

				Select Case PrintAllFinals
					Case "All"
						Heading1 = "Summary Results"
					Case "One"
						' In single-session mode the title and the file name both come from that
						' session's title; in "All" mode the file is named "Summary Results".
						TitleText(1) = TitleText(SP)
						Heading1 = TitleText(SP)
					Case Else
						MsgBox("Invalid input in SS - PrintSessionResults - 2")
				End Select

				'--------------------------------------------
				'       Print each entrant for the session.
				'--------------------------------------------

				Boat = 0
				LineCount = 0
				FinalCount = 1
				RowLimit = 26

				TitlePrt = True
				heatnum = 1

				' Boat is the position in result order, and SesPreResUnitID(SP, Boat) turns it
				' into the unit ID used for every name and total lookup.
				For Boat = 1 To Comp.OssNumTPI(SP)
					LineCount = LineCount + 1
					If TitlePrt Then
						myPage = PrintDoc.AddPage
					 '--------------------------------------------------
					 '   Define the new page size and type.
					 '--------------------------------------------------
						DefinePaper2(myPage, "Portrait", PageWidth, PageHeight, PaperTopMargin, PaperBottomMargin)

						' NewPage counts pages within the current session and indexes myView.
						cellPageHt = PaperBottomMargin - PaperTopMargin
						NewPage = NewPage + 1

						' PageCount keeps the largest page count of any session, so the ReDim
						' never shrinks an earlier session's pages.
						If PageCount < NewPage Then
							PageCount = NewPage
						End If
						PageOnNum(SP) = PageOnNum(SP) + 1
						ReDim Preserve myView(6, PageCount)
						myView(SP, NewPage) = PdfSharp.Drawing.XGraphics.FromPdfPage(myPage)
						tf = New PdfSharp.Drawing.Layout.XTextFormatter(myView(SP, NewPage))

					'--------------------------------------------------
					'   Print the column titles for the page.
					'--------------------------------------------------

						HorPosition = PaperTopMargin + DistFromTop
						' LineTop remembers the first heading row; the tie-break notice is later
						' drawn there on every page of the session.
						LineTop = HorPosition + 6
						If Comp.hasGT(SP) Then
							' The headings take two rows 25 points apart, so each total column
							' reads as two words, for example "Carried" over "Forward" and "Grand"
							' over "Total". The name column heading sits on the second row.
							myView(SP, NewPage).DrawString(LivePrintPrelim, PrintBaseFont, XBrushes.Blue, GTcol, HorPosition, XStringFormats.TopLeft)
						End If
						If Comp.hasCF(SP) Then
							myView(SP, NewPage).DrawString(Carriedtext, PrintBaseFont, XBrushes.Blue, CFcol, HorPosition, XStringFormats.TopLeft)
						End If
						If Comp.hasGT(SP) Then
							myView(SP, NewPage).DrawString(GrandText, PrintBaseFont, XBrushes.Blue, GTXPos, HorPosition, XStringFormats.TopLeft)
						End If
						HorPosition = HorPosition + 25
						myView(SP, NewPage).DrawString(ValPrtTxt(OSSDocType), PrintBaseFont, XBrushes.Blue, UnitNoBoxLeft, HorPosition, XStringFormats.TopLeft)
						myView(SP, NewPage).DrawString(LineBeforeTotal, PrintBaseFont, XBrushes.Blue, GTcol, HorPosition, XStringFormats.TopLeft)
						If Comp.hasCF(SP) Then
							myView(SP, NewPage).DrawString(FwdText, PrintBaseFont, XBrushes.Blue, CFcol, HorPosition, XStringFormats.TopLeft)
						End If
						If Comp.hasGT(SP) Then
							myView(SP, NewPage).DrawString(TotalText, PrintBaseFont, XBrushes.Blue, GTXPos, HorPosition, XStringFormats.TopLeft)
						End If
						HorPosition = HorPosition + HeadingHeight

						PageCurrentHeight = PageWidth / 2
						TitlePrt = False

					End If

				'--------------------------------------------------
				'   Indicate the final number the first time
				'   it is printed.
				'--------------------------------------------------
					If Comp.isFinal(SP) AndAlso LineCount = 1 Then
						' The letter ends 20 points left of the first totals column; its width is
						' measured at the size of the font it is drawn with. In the last session of a double final the
						' carried column is the leftmost, so that column is used instead.
						FinalLtrPos = GTcol - 20 - PDFSharpTextWidth(FinalLetter(FinalCount), spPaperFontName, pageFont(Comp.OssNumLines(SP, FinalCount)).Size, True, True)
						If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(SP) Then
							FinalLtrPos = CFcol - 20 - PDFSharpTextWidth(FinalLetter(FinalCount), spPaperFontName, pageFont(Comp.OssNumLines(SP, FinalCount)).Size, True, True)
						End If
						myView(SP, NewPage).DrawString(FinalLetter(FinalCount), pageFont(Comp.OssNumLines(SP, FinalCount)), XBrushes.Blue, FinalLtrPos, HorPosition, XStringFormats.TopLeft)
					End If

				'--------------------------------------------------
				'   Print Derivied from Semis Statement if apt.
				'--------------------------------------------------
					If Comp.isFinal(SP) AndAlso LineCount = 1 Then
						Dim DerivedMsgFromTop As Integer
						Dim DerivedMsgFromLeft As Integer

						DerivedMsgFromTop = 0
						DerivedMsgFromLeft = 0

						' A message naming the semi-finals is drawn across the block of the final
						' numbered Comp.B_FinalNum, and only when Comp.LowerFinals is set. The
						' separate-lines layout doubles the vertical span because each entrant has
						' two rows.
						If Comp.LowerFinals And FinalCount = Comp.B_FinalNum Then

							If Not useSeparateLines Then
								DerivedMsgFromTop = 40
								DerivedMsgFromLeft = 1
							End If
							If useSeparateLines Then
								DerivedMsgFromTop = 40
								DerivedMsgFromLeft = 2
							End If

							' The text is anchored near the bottom of the final's block. For
							' example, with 6 lines, LineHeight 19 and a multiplier of 1, the
							' anchor is 6 × 19 − 19 = 95 points below HorPosition.
							Dim pt As PdfSharp.Drawing.XPoint = New PdfSharp.Drawing.XPoint(UnitNoBoxLeft + DerivedMsgFromTop, HorPosition + Comp.OssNumLines(SP, FinalCount) * LineHeight * DerivedMsgFromLeft - LineHeight)
							Dim yHt As Integer = Comp.OssNumLines(SP, FinalCount) * LineHeight * DerivedMsgFromLeft - LineHeight - LineHeight
							Dim xHt As Integer = PDFSharpTextWidth("Derived from the Semi-Finals", "Arial", AttrFontSizeHD, True, True)

							Dim angle As Integer
							' The angle makes the text's measured width cover yHt vertically. With
							' 6 lines, yHt = 114 − 38 = 76; if the text were 250 points wide,
							' asin(0.304) is about 17.7°, stored as 18. The second rotation undoes
							' the first, so later drawing is not tilted.
							angle = Math.Asin(yHt / xHt) / (Math.PI / 180)
							myView(SP, NewPage).RotateAtTransform(-angle, pt)
							myView(SP, NewPage).DrawString("Derived from the Semi-Finals", PrintCatFont, XBrushes.Blue, pt)
							myView(SP, NewPage).RotateAtTransform(angle, pt)

						End If
					End If

					If Not useSeparateLines Then
						StartHeatY = HorPosition
						ValueFont = GradeFont
					ElseIf useSeparateLines Then
						StartHeatY = HorPosition + 5
						ValueFont = GradeFont2
					End If
					tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
					' A 40-point box with right alignment makes numbers like "9)" and "10)" end at
					' the same x.
					myXRect = New PdfSharp.Drawing.XRect(TitleBoxLeft, StartHeatY, NumberWidth, 15)
					myView(SP, NewPage).DrawRectangle(PenTransparent, myXRect)

					' In sessions and semifinals the shown number changes to Boat only when the
					' total drops below the previous entrant's total, so ties share a rank: totals
					' 90, 85, 85, 80 print 1), 2), 2), 4).
					If Comp.isSession(SP) Or Comp.isSemiFinal(SP) Then
						If (GPC_StrToDbl(Comp.OssGTorTotal(SesPreResUnitID(SP, Boat), SP)) < GPC_StrToDbl(Comp.OssGTorTotal(SesPreResUnitID(SP, Boat - 1), SP))) Then
							heatnum = Boat
						End If
					ElseIf Comp.isFinal(SP) Then
						' In finals the number counts lines within the current final and restarts
						' at 1 once it passes that final's line count: with finals of 6 lines, the
						' 7th entrant prints 1).
						FinalHeatLine = FinalHeatLine + 1
						If FinalHeatLine <= Comp.OssNumLines(SP, FinalPos) Then
							heatnum = FinalHeatLine
						Else
							FinalPos = FinalPos + 1
							FinalHeatLine = 1
							heatnum = 1
						End If
					End If

					tf.DrawString(ValPrtTxt(heatnum & ")"), ValueFont, XBrushes.Black, myXRect, XStringFormats.TopLeft)

					If Not useSeparateLines Then
						If useNationalFlags Then
							UnitNoBoxLeft = NatLeftMargin + NatPrintWidth + 10
							Try
								' The flag file name is the nationality with spaces replaced by
								' underscores, plus ".png", read from spNationalFlagsFolder. Any
								' load or draw failure is caught, so the entrant is still printed
								' without a flag.
								xPic = PdfSharp.Drawing.XImage.FromFile(spNationalFlagsFolder & Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 1), " ", "_") & ".png")
								myView(SP, NewPage).DrawImage(xPic, NatLeftMargin, HorPosition + 3, NatPrintWidth, NatHeightGTX)
								xPic.Dispose()
								myXRect = New PdfSharp.Drawing.XRect(NatLeftMargin - 1, HorPosition + 3 - 1, NatPrintWidth + 2, NatHeightGTX + 2)
								myView(SP, NewPage).DrawRectangle(PrintBOrd2, myXRect)
							Catch ex As Exception
							End Try

							PrintOtherFlagStatus = False
							' A pair of two nationalities gets a second flag right of the first,
							' and the name moves another NatPrintWidth + 10 = 30 points to the
							' right.
							If Comp.Type = "Pair" Then
								If Comp.Nationality(SesPreResUnitID(SP, Boat), 1) <> Comp.Nationality(SesPreResUnitID(SP, Boat), 2) Then
									UnitNoBoxLeft = NatLeftMargin + NatPrintWidth + 10 + NatPrintWidth + 10
									Dim otherPic As String = Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 2), " ", "_") & ".png"
									Dim OtherPicX As Integer = NatLeftMargin + NatPrintWidth + 10
									Try
										xPic = PdfSharp.Drawing.XImage.FromFile(spNationalFlagsFolder & otherPic)
										myView(SP, NewPage).DrawImage(xPic, OtherPicX, HorPosition + 3, NatPrintWidth, NatHeightGTX)
										xPic.Dispose()
										myXRect = New PdfSharp.Drawing.XRect(OtherPicX - 1, HorPosition + 3 - 1, NatPrintWidth + 2, NatHeightGTX + 2)
										myView(SP, NewPage).DrawRectangle(PrintBOrd2, myXRect)
										PrintOtherFlagStatus = True
									Catch ex As Exception
									End Try
								End If
							End If
						End If

						' Names are shortened to the space between their left edge and the
						' leftmost totals column, which is CFcol in the last session of a double
						' final.
						NameWidth = GTcol - UnitNoBoxLeft
						If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(SP) Then
							NameWidth = CFcol - UnitNoBoxLeft
						End If

						myView(SP, NewPage).DrawString(ValPrtTxt(ShortenedNamePDF(Comp.UnitName(SesPreResUnitID(SP, Boat)), GradeFont, NameWidth)), GradeFont, XBrushes.Black, UnitNoBoxLeft, HorPosition, XStringFormats.TopLeft)
						' Under tpAutoTest the first word of each nationality shown plus " Flag"
						' is printed in gray 130 points right of the name start. This gives a
						' readable marker of which flags were drawn.
						If tpAutoTest Then
							If useNationalFlags Then
								Dim AltstrNationality As String = Nothing

								If PrintOtherFlagStatus = False Then
									If Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), 1)) Then
										AltstrNationality = Comp.Nationality(SesPreResUnitID(SP, Boat), 1).Split(" "c)(0) & " Flag"
									End If
								End If

								If PrintOtherFlagStatus = True Then
									If Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), 1)) And Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), 2)) Then
										AltstrNationality = Comp.Nationality(SesPreResUnitID(SP, Boat), 1).Split(" "c)(0) & " " & Comp.Nationality(SesPreResUnitID(SP, Boat), 2).Split(" "c)(0) & " Flag"
									ElseIf Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), 1)) Then
										AltstrNationality = Comp.Nationality(SesPreResUnitID(SP, Boat), 1).Split(" "c)(0) & " Flag"
									ElseIf Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), 2)) Then
										AltstrNationality = Comp.Nationality(SesPreResUnitID(SP, Boat), 2).Split(" "c)(0) & " Flag"
									End If
								End If

								If Not String.IsNullOrEmpty(AltstrNationality) Then
									myView(SP, NewPage).DrawString(ValPrtTxt(AltstrNationality), GradeFont, XBrushes.DarkGray, UnitNoBoxLeft + 130, HorPosition, XStringFormats.TopLeft)
								End If
							End If
						End If
					End If

				'--------------------------------------------------
				'       Do each rider with Indvidual Results.
				'--------------------------------------------------

					If useSeparateLines Then
						' Two rows per entrant, one per rider, each with its own flag. HorPosition
						' advances only after the first row, so the entrant ends on its second row
						' and the common advance below moves past it.
						For ctr = 1 To 2
							If useNationalFlags Then
								UnitNoBoxLeft = NatLeftMargin + NatPrintWidth + 10
								Dim strNatF As String
								If ctr = 1 Then
									If Not String.IsNullOrEmpty(Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 1), " ", "_")) Then
										strNatF = Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 1), " ", "_") & ".png"
									Else
										strNatF = ""
									End If
								End If
								If ctr = 2 Then
									If Not String.IsNullOrEmpty(Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 2), " ", "_")) Then
										strNatF = Replace(Comp.Nationality(SesPreResUnitID(SP, Boat), 2), " ", "_") & ".png"
									Else
										strNatF = ""
									End If
								End If

								Try
									xPic = PdfSharp.Drawing.XImage.FromFile(spNationalFlagsFolder & strNatF)
									myView(SP, NewPage).DrawImage(xPic, NatLeftMargin, HorPosition + 3, NatPrintWidth, NatHeightGTX)
									xPic.Dispose()
									myXRect = New PdfSharp.Drawing.XRect(NatLeftMargin - 1, HorPosition + 3 - 1, NatPrintWidth + 2, NatHeightGTX + 2)
									myView(SP, NewPage).DrawRectangle(PrintBOrd2, myXRect)
								Catch ex As Exception

								End Try
							End If

							NameWidth = GTcol - UnitNoBoxLeft
							If Comp.hasDoubleFinal() AndAlso Comp.isLastOverallSession(SP) Then
								NameWidth = CFcol - UnitNoBoxLeft
							End If

							myView(SP, NewPage).DrawString(ValPrtTxt(ShortenedNamePDF(Comp.RiderName(SesPreResUnitID(SP, Boat), ctr), GradeFont, NameWidth)), GradeFont, XBrushes.Black, UnitNoBoxLeft, HorPosition, XStringFormats.TopLeft)
							If tpAutoTest Then
								If useNationalFlags Then
									If Not String.IsNullOrEmpty(Comp.Nationality(SesPreResUnitID(SP, Boat), ctr)) Then
										Dim nFlag As String = Comp.Nationality(SesPreResUnitID(SP, Boat), ctr).Split(" "c)(0) & " Flag"
										myView(SP, NewPage).DrawString(ValPrtTxt(nFlag), GradeFont, XBrushes.DarkGray, UnitNoBoxLeft + 130, HorPosition, XStringFormats.TopLeft)
									End If
								End If
							End If
							If ctr = 1 Then
								HorPosition = HorPosition + LineHeight
							End If
						Next
					End If


				'--------------------------------------------------
				'   Print results for both normal and individual.
				'--------------------------------------------------
					If Not useSeparateLines Then
						' In the two-row layout the totals are raised 13 points from the second
						' row into the area between the two rows, drawn in the 20-point font in a
						' 22.5-point-high box.
						StartHeatY = HorPosition
						ValueFont = GradeFont
						ValueWidth = 30
						GTValueWidth = 30
						dTop = 15
					ElseIf useSeparateLines Then
						StartHeatY = HorPosition - 13
						ValueFont = GradeFont2
						ValueWidth = 45
						GTValueWidth = 30
						dTop = 22.5
					End If

					Dim gtTotal As Double
					gtTotal = Comp.OssTotal(SesPreResUnitID(SP, Boat), SP)

					' Each total is split in two: the whole-number part is right-aligned in a box,
					' and any fraction text starts at the box's right edge. This lines values up
					' at that edge whether or not they have a fraction.
					tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
					myXRect = New PdfSharp.Drawing.XRect(GTcol, StartHeatY, ValueWidth, dTop)
					myView(SP, NewPage).DrawRectangle(PenTransparent, myXRect)
					tf.DrawString(ValPrtTxt(IntegerPart(gtTotal)), ValueFont, XBrushes.Black, myXRect, XStringFormats.TopLeft)
					If (FractionPart(gtTotal) <> "") Then
						myView(SP, NewPage).DrawString(ValPrtTxt(FractionPart(gtTotal)), ValueFont, XBrushes.Black, GTcol + ValueWidth, StartHeatY, XStringFormats.TopLeft)
					End If

					If Comp.hasCF(SP) Then
						Dim cfTotal As Double
						cfTotal = Comp.OssCF(SesPreResUnitID(SP, Boat), SP)

						tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
						myXRect = New PdfSharp.Drawing.XRect(CFcol, StartHeatY, ValueWidth, dTop)
						myView(SP, NewPage).DrawRectangle(PenTransparent, myXRect)
						tf.DrawString(ValPrtTxt(IntegerPart(cfTotal)), ValueFont, XBrushes.Black, myXRect, XStringFormats.TopLeft)
						If (FractionPart(cfTotal) <> "") Then
							myView(SP, NewPage).DrawString(ValPrtTxt(FractionPart(cfTotal)), ValueFont, XBrushes.Black, CFcol + ValueWidth, StartHeatY, XStringFormats.TopLeft)
						End If
					End If

					If Comp.hasGT(SP) Then
						Dim gtTot As Double
						gtTot = Comp.OssGT(SesPreResUnitID(SP, Boat), SP)

						tf.Alignment = PdfSharp.Drawing.Layout.XParagraphAlignment.Right
						myXRect = New PdfSharp.Drawing.XRect(GTXPos, StartHeatY, GTValueWidth, dTop)
						myView(SP, NewPage).DrawRectangle(PenTransparent, myXRect)
						tf.DrawString(ValPrtTxt(IntegerPart(gtTot)), ValueFont, XBrushes.Black, myXRect, XStringFormats.TopLeft)
						If (FractionPart(gtTot) <> "") Then
							myView(SP, NewPage).DrawString(ValPrtTxt(FractionPart(gtTot)), ValueFont, XBrushes.Black, GTXPos + GTValueWidth, StartHeatY, XStringFormats.TopLeft)
						End If
					End If

					HorPosition = HorPosition + LineHeight

					'--------------------------------------------------
					'   Check breaking and remove the remaining line
					'   of the last final.
					'--------------------------------------------------
					If Not useSeparateLines Then
						' Group sizes here are read from Comp.LastFinal() whatever session is
						' printing. When LineCount reaches a group's size, an empty line is added
						' and LineCount restarts. A new page starts if the next group cannot fit
						' whole: for example, HorPosition 700 plus 8 lines × 19 = 852, which
						' exceeds a bottom margin of 800.
						If Boat < Comp.OssNumTPI(Comp.LastFinal()) Then
							If LineCount = Comp.OssNumLines(Comp.LastFinal(), FinalCount) Then
								HorPosition = HorPosition + LineHeight
								If FinalCount < Comp.OssNumHeats(Comp.LastFinal()) Then
									If HorPosition + (Comp.OssNumLines(Comp.LastFinal(), FinalCount + 1) * LineHeight) > PaperBottomMargin Then
										TitlePrt = True
									End If
								End If
								LineCount = 0
								FinalCount = FinalCount + 1
							End If
						Else
							' At or beyond the last entrant of the last final only a single line
							' is needed, so the page breaks only if one more row would cross the
							' bottom margin.
							If Boat = Comp.OssNumTPI(Comp.LastFinal()) Then
								HorPosition = HorPosition + LineHeight
							End If
							If HorPosition + LineHeight > PaperBottomMargin Then
								TitlePrt = True
							End If
						End If
					End If

					'--------------------------------------------------
					'   Check breaking an individual result list.
					'--------------------------------------------------
					If useSeparateLines Then
						' Entrants are separated by CInt(19 × 0.25) = 5 points. Between groups a
						' full-width rule is drawn with 5 points above and below. A new page
						' starts when two more rider rows no longer fit.
						If Comp.isSession(SP) Or Comp.isSemiFinal(SP) Then
							If Boat < Comp.OssNumTPI(SP) Then
								If LineCount = Comp.OssNumLines(Comp.LastFinal(), FinalCount) Then

									HorPosition = HorPosition + CInt(LineHeight * 0.25)
									myView(SP, NewPage).DrawLine(myPen, spPaperMargin, HorPosition, PageWidth - spPaperMargin, HorPosition)
									HorPosition = HorPosition + CInt(LineHeight * 0.25)

									LineCount = 0
									FinalCount = FinalCount + 1
								Else
									HorPosition = HorPosition + CInt(LineHeight * 0.25)
								End If
								If HorPosition + LineHeight + LineHeight > PaperBottomMargin Then
									TitlePrt = True
								End If
							End If
						ElseIf Comp.isFinal(SP) Then
							If Boat < Comp.OssNumTPI(Comp.LastFinal()) Then 'Not last boat in final
								If LineCount = Comp.OssNumLines(Comp.LastFinal(), FinalCount) Then
									If FinalCount < Comp.OssNumHeats(Comp.LastFinal()) Then
										' A final of two-row entrants needs about lines × CInt(19
										' × 1.125) × 2 points, for example 6 × 21 × 2 = 252. If
										' that doesn't fit, the next final moves to a new page and
										' the rule is skipped, so no divider is left at the foot
										' of a page.
										If HorPosition + Comp.OssNumLines(Comp.LastFinal(), FinalCount + 1) * CInt(LineHeight * 1.125) * 2 > PaperBottomMargin Then
											TitlePrt = True
										End If
									End If
									If Not TitlePrt Then
										HorPosition = HorPosition + CInt(LineHeight * 0.25)
										myView(SP, NewPage).DrawLine(myPen, spPaperMargin, HorPosition, PageWidth - spPaperMargin, HorPosition)
										HorPosition = HorPosition + CInt(LineHeight * 0.25)
									End If
									LineCount = 0
									FinalCount = FinalCount + 1
								Else
									HorPosition = HorPosition + CInt(LineHeight * 0.25)
								End If

							ElseIf Boat = Comp.OssNumTPI(Comp.LastFinal()) Then 'last boat in final

							ElseIf tpAutoTest Then
								' Reached only when Boat passes the last final's entrant count,
								' and reported only under tpAutoTest.
								MsgBox("Internal Error in PrintSessionResults. X is to big!")
							End If
						End If
					End If
				Next Boat

				' The red notice about unapplied tie-breaks goes on every page of the session it
				' concerns. Without semifinals that is the last session, under tie-break 2. With
				' semifinals it is the last session under tie-break 1, and the next session under
				' tie-break 2.
				If Comp.NumSemiFinals = 0 Then
					If SP = Comp.NumSessions Then
						If TB_Exists(2) Then
							If TB_Status(2) = M14.TBStatus.Active Then
								For pg As Integer = 1 To NewPage
									myView(SP, pg).DrawString("Preliminary - Tie-breaks are not included.", GradeFont, XBrushes.Red, UnitNoBoxLeft, LineTop, XStringFormats.TopLeft)
								Next pg
							End If
						End If
					End If
				Else
					If SP = Comp.NumSessions Then
						If TB_Exists(1) Then
							If TB_Status(1) = M14.TBStatus.Active Then
								For pg As Integer = 1 To NewPage
									myView(SP, pg).DrawString("Preliminary - Tie-breaks are not included.", GradeFont, XBrushes.Red, UnitNoBoxLeft, LineTop, XStringFormats.TopLeft)
								Next pg
							End If
						End If
					End If
					If SP = Comp.NumSessions + 1 Then
						If TB_Exists(2) Then
							If TB_Status(2) = M14.TBStatus.Active Then
								For pg As Integer = 1 To NewPage
									myView(SP, pg).DrawString("Preliminary - Tie-breaks are not included.", GradeFont, XBrushes.Red, UnitNoBoxLeft, LineTop, XStringFormats.TopLeft)
								Next pg
							End If
						End If
					End If
				End If
			Next SP

		'-----------------------------------------------------
		'   Edit the page titles to show the page numbers.
		'-----------------------------------------------------
			For SP = startSes To endSes
				' TotalPages is summed before numbering so each footer can show "page of total".
				' Pages are then numbered in session order, continuing from one session to the
				' next.
				TotalPages = TotalPages + PageOnNum(SP)
			Next SP

			PageNumber = 0
			For SP = startSes To endSes
				For FinPrtpPageNum = 1 To PageOnNum(SP)
					PageNumber = PageNumber + 1
					'------------------------------------------------------------
					'   Display the Time-Break statment if tie-breaks are active.
					'------------------------------------------------------------

					If TB_Exists(2) Then
						If TB_Status(2) = M14.TBStatus.Active Then

						End If
					End If

					' The header and footer are drawn last, on the same XGraphics used for the
					' page's body, and the order follows how the pages were added to PrintDoc.
					WritePaperHeader5(myView(SP, FinPrtpPageNum), TitleText(SP), True, True)
					WritePaperFooter2(myView(SP, FinPrtpPageNum), PageNumber, TotalPages, PageWidth, PageHeight)
				Next FinPrtpPageNum
			Next SP



			Try
				' The folder is created if needed and the file is overwritten under the heading's
				' name. Any failure in saving or in the logo dump is reported in a message box
				' instead of propagating.
				System.IO.Directory.CreateDirectory(spFullPrintFolderName)
				spFullPrintName = spFullPrintFolderName & Heading1 & ".pdf"
				PrintDoc.Save(spFullPrintName)
				DumpLogosToFile(Heading1)
				If UserMsg = True Then
					If PrintAllFinals = "One" Then
						MsgBox("The " & Heading1 & " has been printed to " & spFullPrintName)
					End If
				End If
			Catch ex As Exception
				MsgBox(ex.Message)
			End Try

		End Sub


End Class
