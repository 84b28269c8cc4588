' Sizes and positions the controls of the draw form, and builds and lays out the per-session,
' per-heat and per-line controls that show a draw. ConfigCtrlArea fits the settings group boxes to
' their captions and sets out the action buttons in two rows. Define_ComboBoxes and ResetNumLines
' turn the competitor total into heat and line counts on Comp. CreateLables and CreateOneMoreHeat
' build hidden labels and Move buttons, keyed by cKey strings. ReDisplayDraw creates any missing
' heat or line controls on demand, then places and fills every control for the current Comp state,
' so it must run again whenever counts or the draw mode change.
Imports System.Math
Imports System.String
Imports System.Text.RegularExpressions
Imports System.Xml.XPath
Imports PdfSharp

Partial Public Class frm_Draw
   Inherits System.Windows.Forms.Form

   '*************************************************

   '******************************************************
   Dim LetteHeat() As Boolean
   ''' <summary>
   ''' Indexed by the session number, which becomes the key text through implicit conversion, so
   ''' session 2 has the key "2".
   ''' </summary>
   Dim lbl2_Session As Dictionary(Of String, Label)
   ''' <summary>
   ''' Keyed by cKey(session, heat), for example "2.3".
   ''' </summary>
   Dim lbl2_Heat As Dictionary(Of String, Label)
   ''' <summary>
   ''' Keyed by cKey(session, heat, line), for example "2.3.4"; one button per draw line.
   ''' </summary>
   Dim btn2_MoveTPI As Dictionary(Of String, Button)
   ''' <summary>
   ''' Keyed by cKey(session, heat); one tall button beside each heat's lines, with the Name set to
   ''' that same key.
   ''' </summary>
   Dim btn2_MoveHeat As Dictionary(Of String, Button)

   ''' <summary>
   ''' How many heat numbers already have labels and Move buttons in every session;
   ''' CreateOneMoreHeat raises it by one.
   ''' </summary>
   Dim NumCreatedHeats As Integer
   ''' <summary>
   ''' Per heat, how many line controls exist; index 0 is unused, and a new heat starts at 0 so
   ''' ReDisplayDraw calls CreateOneMoreLine for it.
   ''' </summary>
   Dim NumCreatedLines() As Integer ' Array by Heats

   '******************************************************
   Private Sub ConfigCtrlArea()
      ' ********************************
      ' <field name="Enter Data - Number of Heats to draw."/>

      Dim Left_Column_Left As Integer = 10
      Dim Left_col_One_Left As Integer = 10
      Dim ShortColSep As Integer = 15
      Dim MidColSep As Integer = 20
      Dim LongColSep As Integer = 20
      Dim ExtendControlWidth As Integer = 10
      Dim i As Integer = 0
      Dim w As Integer = 40

      ' The combo boxes sit right of the wider of the two labels, so both labels need room.
      Dim MaxlblWidth As Integer = ControlTextWidth(lbl_NumHeats)
      If MaxlblWidth < ControlTextWidth(lbl_NumLines) Then MaxlblWidth = ControlTextWidth(lbl_NumLines)

      ' The box is the wider of its caption plus 15 and the label-plus-combo row; for example, an
      ' 80 pixel label needs 10+80+10+40+10 = 150.
      i = ShortColSep + ControlTextWidth(gbox_Noof)
      If i < Left_Column_Left + MaxlblWidth + Left_col_One_Left + w + ExtendControlWidth Then
         i = Left_Column_Left + MaxlblWidth + Left_col_One_Left + w + ExtendControlWidth
      End If
      gbox_Noof.Width = i

      cbox_NumHeats.Width = w
      cbox_NumLines.Width = w
      '***********************
      ' <field name="Enter Data - Draw Mode."/>

      i = ShortColSep + ControlTextWidth(gbox_DrawMode)
      ' Each radio button needs its text width plus 30 (10 left margin, 20 for the round glyph and
      ' gap); the widest of the three wins.
      If i < Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeNormalDraw) Then i = Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeNormalDraw)
      If i < Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeSeeding) Then i = Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeSeeding)
      If i < Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeIMGADraw) Then i = Left_Column_Left + MidColSep + ControlTextWidth(rbtn_DrawModeIMGADraw)
      gbox_DrawMode.Width = i
      '***********************

      Dim y As Integer = lbl_Heading.Location.Y + lbl_Heading.Height + 20
      ' Both group boxes share the top y, 20 pixels below the heading.
      gbox_Noof.Location = New Point(gbox_Noof.Location.X, y)
      gbox_DrawMode.Location = New Point(gbox_Noof.Location.X + gbox_Noof.Width + 20, y)

      lbl_NumHeats.Location = New Point(Left_Column_Left, 35)
      lbl_NumLines.Location = New Point(Left_Column_Left, 70)
      ' The combos sit 5 pixels higher than their labels (30 against 35, 65 against 70).
      cbox_NumHeats.Location = New Point(Left_Column_Left + MaxlblWidth + Left_col_One_Left, 30)
      cbox_NumLines.Location = New Point(Left_Column_Left + MaxlblWidth + Left_col_One_Left, 65)

      rbtn_DrawModeNormalDraw.Location = New Point(Left_Column_Left, 30)
      rbtn_DrawModeSeeding.Location = New Point(Left_Column_Left, 55)
      rbtn_DrawModeIMGADraw.Location = New Point(Left_Column_Left, 80)

      '***********************
      ' <field name="Enter Data - Main Buttons."/>

      Dim space2 As Integer = 20

      Dim BtnFont As Font = New Font("Microsoft Sans Serif", 14, (FontStyle.Bold Or FontStyle.Italic))
      btn_DrawAllSessions.Font = BtnFont
      btn_AnalyseDraw.Font = BtnFont
      btn_Rearrange.Font = BtnFont
      btn_PrintDraw.Font = BtnFont
      btn_AllocateNames.Font = BtnFont
      btn_DeleteAll.Font = BtnFont
      btn_UploadDraw.Font = BtnFont

      Dim BtnWidth As Integer = 185
      Dim ButtonHeight As Integer = 50
      ' DrawAllSessions is two rows tall plus the 10 pixel gap, so it spans both button rows on
      ' its left.
      btn_DrawAllSessions.Size = New Size(BtnWidth, ButtonHeight + 10 + ButtonHeight)
      btn_AnalyseDraw.Size = New Size(BtnWidth, ButtonHeight)
      btn_DeleteAll.Size = New Size(BtnWidth, ButtonHeight)
      btn_Rearrange.Size = New Size(BtnWidth, ButtonHeight)
      btn_AllocateNames.Size = New Size(BtnWidth, ButtonHeight)
      btn_PrintDraw.Size = New Size(BtnWidth, ButtonHeight)
      btn_UploadDraw.Size = New Size(BtnWidth, ButtonHeight)

      Dim y2 As Integer = y + ButtonHeight + 10
      btn_DrawAllSessions.Location = New Point(gbox_DrawMode.Location.X + gbox_DrawMode.Width + space2, y)
      btn_AnalyseDraw.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + space2, y)
      btn_Rearrange.Location = New Point(btn_AnalyseDraw.Location.X + btn_AnalyseDraw.Width + space2, y)
      btn_PrintDraw.Location = New Point(btn_Rearrange.Location.X + btn_Rearrange.Width + space2, y)
      ' The second row starts in the same column as AnalyseDraw, to the right of the tall
      ' DrawAllSessions button.
      btn_AllocateNames.Location = New Point(btn_DrawAllSessions.Location.X + btn_DrawAllSessions.Width + space2, y2)
      btn_DeleteAll.Location = New Point(btn_AllocateNames.Location.X + btn_AllocateNames.Width + space2, y2)
      btn_UploadDraw.Location = New Point(btn_DeleteAll.Location.X + btn_DeleteAll.Width + space2, y2)

   End Sub
   '**********************************************************
   Private Function cKey(ByVal x1 As Integer, ByVal x2 As Integer) As String

      ' Keys such as "1.12" and "11.2" stay distinct because of the dot.
      Return x1 & "." & x2

   End Function
   '**********************************************************
   Private Function cKey(ByVal x1 As Integer, ByVal x2 As Integer, ByVal x3 As Integer) As String

      ' Same scheme with a line number, for example cKey(1, 2, 3) gives "1.2.3".
      Return x1 & "." & x2 & "." & x3

   End Function

   '******************************************************
   Private Function FormReadOnlyOLD() As Boolean
   End Function
   '**********************************************************

   Private Sub DisableThisForm()

   End Sub
   ''' <summary>
   ''' Fills the two number pickers; the heat list is capped by the competitor total, so the heat
   ''' choices grow with entries.
   ''' </summary>
   Private Sub Define_ComboBoxes()
      Dim z As Integer
      With cbox_NumLines
         .Items.Clear()
         For z = 1 To GP_MaxNumLines
            .Items.Add(z.ToString)
         Next
         .MaxDropDownItems = GP_MaxNumLines
      End With

      With cbox_NumHeats
         .Items.Clear()
         ' Fewer entries allow more heats per entry: 8 gives Ceiling(8/2) = 4 choices, 25 gives
         ' Ceiling(25/3) = 9, 80 gives 20.
         If Comp.TotNumTPIs < 10 Then
            .MaxDropDownItems = CInt(Ceiling(Comp.TotNumTPIs / 2))
         ElseIf Comp.TotNumTPIs < 60 Then
            .MaxDropDownItems = CInt(Ceiling(Comp.TotNumTPIs / 3))
         Else
            .MaxDropDownItems = CInt(Ceiling(Comp.TotNumTPIs / 4))
         End If
         ' The item count equals the drop-down limit, so the whole list shows without scrolling.
         For z = 1 To .MaxDropDownItems
            .Items.Add(z.ToString)
         Next
      End With

   End Sub
   '**********************************************************
   Public Sub ResetNumLines()

      ' Sized to the heat count of session 1 with index 0 unused; each slot ends holding the line
      ' count of that heat.
      Dim NumLinesArray() As Integer = New Integer(Comp.NumHeats(1)) {}

      Dim rno As Integer
      Dim h As Integer

      rno = 1
      h = 1
      ' Deals the competitors round-robin over the heats; with 10 entries and 3 heats the counts
      ' end as 4, 3, 3.
      For l As Integer = 1 To Comp.TotNumTPIs()
         NumLinesArray(h) = rno
         If h < Comp.NumHeats(1) Then
            h += 1
         Else
            rno += 1
            h = 1
         End If
      Next

      ' Heat 1 always gets the most lines, so its count is the maximum.
      Comp.MaxNumLines = NumLinesArray(1)
      ' Every session gets the line counts worked out from session 1's heats.
      For s As Integer = 1 To Comp.NumSessions
         For h = 1 To Comp.NumHeats(1)
            Comp.NumLines(s, h) = NumLinesArray(h)
         Next
      Next

      ' ReDim clears every flag to False, so with even heats none are set.
      ReDim LetteHeat(Comp.NumHeats(1))
      ' Counts fall from heat 1 to the last by at most one, so first equals last only when all
      ' heats are equal; in the 4, 3, 3 case heats 2 and 3 are flagged.
      If NumLinesArray(1) = NumLinesArray(Comp.NumHeats(1)) Then
         EasyHeats = False
      Else
         EasyHeats = True
         For h = 2 To Comp.NumHeats(1)
            If NumLinesArray(h) < NumLinesArray(1) Then
               LetteHeat(h) = True
            Else
               LetteHeat(h) = False
            End If
         Next
      End If

   End Sub
   '******************************************************
   Private Sub CreateLables()
      Dim SepVerti As Integer = 20
      Dim FontHeight As Integer = 25
      ' One hidden session caption per session; ReDisplayDraw shows and places them.
      For s As Integer = 1 To Comp.NumSessions
         lbl2_Session(s) = New Label
         With lbl2_Session(s)
            .AutoSize = True
            .Font = New Font(spScreenFontName, FontHeight, (FontStyle.Bold Or FontStyle.Italic))
            .Text = "Session " & s.ToString
            pnl_FormData.Controls.Add(lbl2_Session(s))
            .Visible = False
         End With
      Next
      ' Heat controls are rebuilt from heat 1, one call per heat of session 1.
      NumCreatedHeats = 0
      For h As Integer = 1 To Comp.NumHeats(1)
         CreateOneMoreHeat()
      Next
   End Sub
   '******************************************************
   Private Sub CreateOneMoreHeat()
      Dim FontHeight As Integer = 20
      ' The next heat number to build; it is made in every session at once.
      Dim h As Integer = NumCreatedHeats + 1

      For s As Integer = 1 To Comp.NumSessions
         ' Assigning through the indexer replaces any control already stored under the key.
         lbl2_Heat(cKey(s, h)) = New Label
         With lbl2_Heat(cKey(s, h))
            .AutoSize = True
            .Font = New Font(spScreenFontName, FontHeight, (FontStyle.Bold Or FontStyle.Italic))
            .Text = txtComT112 & " " & h.ToString
            pnl_FormData.Controls.Add(lbl2_Heat(cKey(s, h)))
            .Visible = False
         End With

         btn2_MoveHeat(cKey(s, h)) = New Button
         With btn2_MoveHeat(cKey(s, h))
            ' Holds the same "session.heat" key as the dictionary.
            .Name = s & "." & h
            ' Unescape turns each \n into a line break, so the word stands as one letter per line
            ' on the narrow button.
            .Text = Regex.Unescape("M\no\nv\ne")
            If tpAutoTest Then .Text = "MoveHeat" & s & h
            .BackColor = Color.LightGray
            .TabStop = False
         End With
         ' One shared handler serves every Move button.
         AddHandler btn2_MoveHeat(cKey(s, h)).Click, AddressOf CommonHandler_btn_MoveHeat_Click
         pnl_FormData.Controls.Add(btn2_MoveHeat(cKey(s, h)))
         btn2_MoveHeat(cKey(s, h)).Visible = False

      Next

      ' Grows the per-heat array to the new heat number, keeping the counts of older heats.
      ReDim Preserve NumCreatedLines(h)
      NumCreatedLines(h) = 0

      NumCreatedHeats = h
   End Sub

   '******************************************************
   Private Sub ReDisplayDraw()
      ' This sub writes the Draw layout
      ' It defines the position of each control
      ' The Sub is common for DisplayDraw and Recalc

      Dim i As Integer, j As Integer, s As Integer, h As Integer, z As Integer
      ' Column pieces: left margin, name box, two 20 pixel button columns, small gaps and a 50
      ' pixel gap between sessions.
      Dim space1 As Integer = 20
      Dim TBoxWidth As Integer = 200
      Dim HNoWidth As Integer = 20
      Dim LineSepA As Integer = 5
      Dim DName9Width As Integer = 0

      Dim LineSepB As Integer = 50

      Dim LineWidth As Integer = 0

      Dim ExcelSeparator1 As Integer = 15
      Dim ExcelSeparator2 As Integer = 25
      Dim ExcelSeparator3 As Integer = 40
      Dim ExcelFontHeight As Integer = 20
      Dim ExcelRowGap As Integer = 30
      Dim ExcelColGap As Integer = 30

      ' Only IMGADraw has a draw number column, 21 pixels wide plus a 5 pixel gap, to the left of
      ' the names.
      If Comp.DrawMode = "IMGADraw" Then
         DName9Width = 21
      End If

      If Comp.DrawMode = "IMGADraw" Then
         LineWidth = LineSepA
      End If

      '*****************************
      For Each x As KeyValuePair(Of String, Label) In lbl2_Session
         ' Layout is held on every dynamic control while many are moved, and resumed at the end.
         x.Value.SuspendLayout()
      Next
      For Each x As KeyValuePair(Of String, Label) In lbl2_Heat
         x.Value.SuspendLayout()
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveHeat
         x.Value.SuspendLayout()
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawName
         x.Value.SuspendLayout()
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawNumber
         x.Value.SuspendLayout()
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveTPI
         x.Value.SuspendLayout()
      Next


      '*****************************
      For Each x As KeyValuePair(Of String, Label) In lbl2_Heat
         ' Heat labels, Move buttons and line boxes are hidden first, so controls from a larger
         ' earlier draw stay hidden.
         x.Value.Visible = False
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveHeat
         x.Value.Visible = False
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawName
         x.Value.Visible = False
         ' Name texts are cleared; the loops below refill only the lines shown.
         x.Value.Text = ""
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawNumber
         x.Value.Visible = False
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveTPI
         x.Value.Visible = False
      Next

      '*****************************
      Dim Line_No As Integer = 0
      Dim LineWidthReset As Integer = 0
      Dim DNColNo As Integer = 1001
      Dim DNColNo2 As Integer = 2001
      Dim LeftPos As Integer = 0

      ' Controls are created only when missing, up to session 1's heat count and the maximum line
      ' count, so later calls reuse them.
      For h = 1 To Comp.NumHeats(1)
         If h > NumCreatedHeats Then CreateOneMoreHeat()
         For i = 1 To Comp.MaxNumLines
            If i > NumCreatedLines(h) Then CreateOneMoreLine(h)
         Next
      Next

      '**********************************************************************
      If Comp.DrawMode = "Seeding" Then
         ' Seeding lays out session 1 only; other modes show one column per session.
         z = 1
      Else
         z = Comp.NumSessions
      End If

      For s = 1 To z
         ' Each session is one fixed-width column: 300 pixels normally, 326 in IMGADraw, so
         ' session 2 starts at x 320 in a normal draw.
         LeftPos = space1 + (s - 1) * (DName9Width + LineWidth + TBoxWidth + LineSepA + HNoWidth + LineSepA + HNoWidth + LineSepB)

         lbl2_Session(s).Visible = True
         ' Session captions sit 65 pixels above the first heat label, at y -45.
         lbl2_Session(s).Location = New Point(LeftPos, space1 - 65)

         Line_No = 0
         ' Line_No counts the lines in earlier heats of this session and pushes each heat down.
         For h = 1 To Comp.NumHeats(s)
            LeftPos = space1 + (s - 1) * (DName9Width + LineWidth + TBoxWidth + LineSepA + HNoWidth + LineSepA + HNoWidth + LineSepB)

            lbl2_Heat(cKey(s, h)).Visible = True
            ' Heat h's label y is 20 + 15(h-1) + 25 per earlier line + 40(h-1); with 4 lines in
            ' heat 1, heat 2's label is at 175.
            lbl2_Heat(cKey(s, h)).Location = New Point(LeftPos, (space1 + (h - 1) * ExcelSeparator1 + Line_No * ExcelSeparator2 + (h - 1) * ExcelSeparator3))

            LeftPos = LeftPos
            ' Saves the row count at the start of this heat, so each column of the heat restarts
            ' on the same rows.
            LineWidthReset = Line_No
            If Comp.DrawMode = "IMGADraw" Then
               Line_No = LineWidthReset
               For j = 1 To Comp.NumLines(s, h)
                  Line_No = Line_No + 1
                  tbox2_DrawNumber(cKey(s, h, j)).Location = New Point(LeftPos, (space1 + h * ExcelSeparator1 + Line_No * ExcelSeparator2 + (h - 1) * ExcelSeparator3))
                  tbox2_DrawNumber(cKey(s, h, j)).Visible = True
                  tbox2_DrawNumber(cKey(s, h, j)).Text = CStr(Comp.DrawNumber(s, h, j))
                  ' A draw number of 0 is shown as an empty box.
                  If tbox2_DrawNumber(cKey(s, h, j)).Text = "0" Then
                     tbox2_DrawNumber(cKey(s, h, j)).Text = ""
                  End If
                  ' Number boxes take tab indexes from 1001 and name boxes from 2001, so Tab goes
                  ' through all numbers before any name.
                  tbox2_DrawNumber(cKey(s, h, j)).TabIndex = DNColNo
                  DNColNo = DNColNo + 1

               Next
            End If

            ' Names shift right past the number column, which is zero width outside IMGADraw.
            LeftPos = LeftPos + DName9Width + LineWidth
            Line_No = LineWidthReset
            For j = 1 To Comp.NumLines(s, h)
               Line_No = Line_No + 1
               tbox2_DrawName(cKey(s, h, j)).Location = New Point(LeftPos, (space1 + h * ExcelSeparator1 + Line_No * ExcelSeparator2 + (h - 1) * ExcelSeparator3))
               tbox2_DrawName(cKey(s, h, j)).Visible = True
               tbox2_DrawName(cKey(s, h, j)).Text = CStr(Comp.DrawName(s, h, j))
               ' Tab order follows lines down each heat, then heats, then sessions.
               tbox2_DrawName(cKey(s, h, j)).TabIndex = DNColNo2
               DNColNo2 = DNColNo2 + 1
            Next
            ' After this loop Line_No is left advanced by this heat's lines, which moves the next
            ' heat down.
            Line_No = LineWidthReset
            LeftPos = LeftPos + TBoxWidth + LineSepA
            For j = 1 To Comp.NumLines(s, h)
               Line_No = Line_No + 1
               btn2_MoveTPI(cKey(s, h, j)).Location = New Point(LeftPos, (space1 + h * ExcelSeparator1 + Line_No * ExcelSeparator2 + (h - 1) * ExcelSeparator3))
               btn2_MoveTPI(cKey(s, h, j)).Visible = True
            Next

            ' The heat Move button goes right of the line buttons.
            LeftPos = LeftPos + HNoWidth + LineSepA
            btn2_MoveHeat(cKey(s, h)).Size = New Size(HNoWidth, (btn2_MoveTPI(cKey(s, h, Comp.NumLines(s, h))).Location.Y + btn2_MoveTPI(cKey(s, h, 1)).Height) - btn2_MoveTPI(cKey(s, h, 1)).Location.Y)
            btn2_MoveHeat(cKey(s, h)).Location = New Point(LeftPos, btn2_MoveTPI(cKey(s, h, 1)).Location.Y)
         Next
      Next

      ' Resuming layout lets each control apply the positions and sizes set above.
      For Each x As KeyValuePair(Of String, Label) In lbl2_Session
         x.Value.ResumeLayout()
      Next
      For Each x As KeyValuePair(Of String, Label) In lbl2_Heat
         x.Value.ResumeLayout()
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveHeat
         x.Value.ResumeLayout()
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawName
         x.Value.ResumeLayout()
      Next
      For Each x As KeyValuePair(Of String, TextBox) In tbox2_DrawNumber
         x.Value.ResumeLayout()
      Next
      For Each x As KeyValuePair(Of String, Button) In btn2_MoveTPI
         x.Value.ResumeLayout()
      Next

   End Sub


End Class
