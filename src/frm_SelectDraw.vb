' Lets the user choose a premade draw file from the draw library whose bracketed name parameters
' match the current competition, and shows quality figures read from a matching log file for each
' one. Load sizes the form, sets the competitor wording and reads the easy-heats flag from
' AccessibleDescription. Shown lays out the container and then scans the library. During the scan,
' BracketContentIsOK2 writes the parsed counts into the numSessions, numHeats and numTPIs fields,
' and GetInfoLine1 and GetInfoLine2 read numSessions straight afterwards for the same file.
' Clicking a draw's button puts its full path back into AccessibleDescription and closes the form
' with DialogResult OK.
Option Explicit On
Option Strict On

Public Class frm_SelectDraw
    ''' <summary>
    ''' These per-draw control arrays run in parallel: index x in each one belongs to the same draw
    ''' panel.
    ''' </summary>
    Dim btn_SelectThisDraw() As Button
    Dim pnl_Draw() As Panel
    Dim lbl_DrawName() As Label
    Dim lbl_DrawInfo1() As Label
    Dim lbl_DrawInfo2() As Label
    Dim lbl_TotNumDraws As Label
    ''' <summary>
    ''' Full paths of the accepted draws, in sorted order. The index matches the button's
    ''' AccessibleName, which lets the click handler map a button back to a path.
    ''' </summary>
    Dim fullDrawFileName() As String
    ''' <summary>
    ''' These three are filled ByRef by BracketContentIsOK2 and hold the values of the file parsed
    ''' most recently.
    ''' </summary>
    Dim numSessions As Integer
    Dim numHeats As Integer
    Dim numTPIs As Integer
    ''' <summary>
    ''' When False, the second info line of every draw is left blank.
    ''' </summary>
    Dim EasyHeats As Boolean = False

    Private Sub frm_SelectDraw_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Normal
        Me.Location = New Point(10, 10)                             'top left of screen, but in Normal windowstate
        ' With the 10,10 location, taking 20 off the reference client size leaves a 10 px margin
        ' on every side.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20

        Me.Text = "Select a High Quality Draw"


        ' These texts are used in the sentences built by GetInfoLine1/2. A type not listed here
        ' leaves them at whatever they held before.
        Select Case Comp.Type
            Case "Ind"
                spCompTypeText = "Rider(s)"
                spCompTypeTextS = "Rider"
                spCompTypeTextM = "Riders"
            Case "Pair"
                spCompTypeText = "Pair(s)"
                spCompTypeTextS = "Pair"
                spCompTypeTextM = "Pairs"
            Case "Team"
                spCompTypeText = "Team(s)"
                spCompTypeTextS = "Team"
                spCompTypeTextM = "Teams"
        End Select

        ' The caller passes the flag as text in AccessibleDescription. Text that does not convert
        ' to a Boolean throws here. A selection later overwrites this same property with a file
        ' path, so it must be read now.
        EasyHeats = CType(Me.AccessibleDescription, Boolean)
    End Sub

    Private Sub frm_SelectDraw_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' ConfigureControls must run first because each draw panel's width comes from pnl_Draws'
        ' client width.
        ConfigureControls()
        FindAllDraws()
        Try
            ' When no draw matched, the button array is still Nothing, so indexing it throws and
            ' focus falls back to Exit.
            btn_SelectThisDraw(0).Focus()
        Catch ex As Exception
            btn_Exit.Focus()
        End Try

    End Sub

    Private Sub ConfigureControls()
        lbl_Heading.Text = Me.Text                                                                      'set the Form heading
        lbl_Heading.Font = New Font(spScreenFontName, 30, FontStyle.Bold Or FontStyle.Italic)
        lbl_Heading.Location = New Point(20, 20)
        btn_Exit.Width = 200
        ' The Exit button is right-aligned 50 px in from the form's right edge.
        btn_Exit.Location = New Point(Me.Width - btn_Exit.Width - 50, 10)
        btn_Exit.Font = New Font(spScreenFontName, 18, FontStyle.Bold Or FontStyle.Italic)
        btn_Exit.TabIndex = 99

        ' The draws container sits 20 px below the heading and fills the rest of the form down to
        ' a 10 px bottom margin, scrolling when the panels overflow.
        pnl_Draws.Location = New Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        pnl_Draws.Width = Me.ClientRectangle.Width - 20
        pnl_Draws.Height = Me.ClientRectangle.Height - pnl_Draws.Location.Y - 10
        pnl_Draws.AutoScroll = True
        pnl_Draws.BorderStyle = BorderStyle.FixedSingle
    End Sub

    Private Sub FindAllDraws()
        Dim bracketContent As String

        ' GetFiles returns full paths, and sorting them fixes the order in which the panels and
        ' indices appear.
        Dim drawFileNames() As String = IO.Directory.GetFiles(spDrawsFolder, "High Quality Draw*")
        Dim drawName() As String
        Dim info1() As String
        Dim info2() As String
        Array.Sort(drawFileNames)
        Dim numDraws As Integer = 0
        Dim B1 As Integer
        Dim B2 As Integer

        Dim drawFont1 As Font
        Dim drawFont2 As Font
        Dim drawFont3 As Font

        Dim OK As Boolean

        For Each FileName In drawFileNames
            Try
                ' InStr is 1-based, so B1 used as a 0-based Substring start points just past "(".
                ' For "x(ab)", B1=2 and B2=5, so Substring(2, 2) gives "ab".
                B1 = InStr(FileName, "(")           'find the "("
                B2 = InStr(FileName, ")")           'find the ")"
                ' A name with no brackets, or with ")" before "(", gives a negative length. The
                ' Substring throws, and the empty Catch skips that file silently.
                bracketContent = FileName.Substring(B1, B2 - B1 - 1)
                ' The fields are passed ByRef, so after this call they hold this file's counts.
                ' GetInfoLine1/2 depend on that for numSessions.
                OK = BracketContentIsOK2(bracketContent, numSessions, numHeats, numTPIs)
                If OK Then
                    ' Only the heat count at index 1 of Comp.NumHeats is compared.
                    If numSessions = Comp.NumSessions And numHeats = Comp.NumHeats(1) And numTPIs = Comp.TotNumTPIs Then
                        ' Each array grows by one slot per accepted draw. fullDrawFileName is a
                        ' field so the click handler can use it later.
                        ReDim Preserve fullDrawFileName(numDraws)
                        ReDim Preserve drawName(numDraws)
                        ReDim Preserve info1(numDraws)
                        ReDim Preserve info2(numDraws)
                        fullDrawFileName(numDraws) = FileName
                        drawName(numDraws) = IO.Path.GetFileNameWithoutExtension(FileName)      'remove extension and path
                        ' Cuts the name at the space before "(". For "High Quality Draw A (3 12
                        ' 045 7)", InStr gives 21, and Substring(0, 19) gives "High Quality Draw
                        ' A".
                        drawName(numDraws) = drawName(numDraws).Substring(0, InStr(drawName(numDraws), "(") - 2)
                        ' Rebuilds the "name (bracket)" text, which is the pattern searched for in
                        ' the log folder.
                        info1(numDraws) = GetInfoLine1(drawName(numDraws) & " (" & bracketContent & ")")


                        info2(numDraws) = GetInfoLine2(drawName(numDraws) & " (" & bracketContent & ")")

                        numDraws += 1
                    End If
                Else
                    ' Rejected names are reported only in auto-test mode. Otherwise they are
                    ' simply left out.
                    If tpAutoTest Then
                        Dim s1 As String = "Draw Name = " & IO.Path.GetFileName(FileName) & vbCrLf & vbCrLf
                        Dim s2 As String = "Bracket Content was NOT OK = (" & bracketContent & ")"
                        MsgBox(s1 & s2)
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        drawFont1 = New Font("Microsoft Sans Serif", 18, FontStyle.Bold Or FontStyle.Italic)
        drawFont2 = New Font("Microsoft Sans Serif", 20, FontStyle.Bold Or FontStyle.Italic)
        drawFont3 = New Font("Microsoft Sans Serif", 10, FontStyle.Bold Or FontStyle.Italic)

        If numDraws > 0 Then
            Dim X As Integer
            Dim loc_X As Integer = 10        'draw panel 
            Dim loc_Y As Integer
            Dim ctrlStart_X As Integer = 20
            Dim ctrlStart_Y As Integer = 10
            Dim ctrl_X As Integer
            Dim ctrl_Y As Integer = 20
            ' The arrays are sized once to the exact number of accepted draws.
            ReDim btn_SelectThisDraw(numDraws - 1)
            ReDim pnl_Draw(numDraws - 1)
            ReDim lbl_DrawName(numDraws - 1)
            ReDim lbl_DrawInfo1(numDraws - 1)
            ReDim lbl_DrawInfo2(numDraws - 1)
            For x = 0 To numDraws - 1
                ' Panels stack downwards: each top is the previous panel's top plus its height
                ' plus 20. That height is already known because it is set at the end of the
                ' previous pass.
                Select Case x
                    Case 0
                        loc_Y = 20              'first (top) draw panel y location
                    Case Else
                        loc_Y = loc_Y + pnl_Draw(x - 1).Height + 20
                End Select
                pnl_Draw(x) = New Panel
                pnl_Draw(x).Location = New Point(loc_X, loc_Y)
                pnl_Draw(x).BackColor = Color.Yellow
                pnl_Draws.Controls.Add(pnl_Draw(x))

                ctrl_X = ctrlStart_X          'the x locaiton of the first control on the panel
                ctrl_Y = ctrlStart_Y          'the y locaiton of the first control on the panel

                lbl_DrawName(x) = New Label              'the draw name
                lbl_DrawName(x).Location = New Point(ctrl_X, ctrl_Y)
                lbl_DrawName(x).AutoSize = True
                lbl_DrawName(x).Text = drawName(x)
                lbl_DrawName(x).Font = drawFont1
                pnl_Draw(x).Controls.Add(lbl_DrawName(x))

                ' The button starts 30 px to the right of the name label's auto-sized width, so it
                ' follows the length of the name.
                ctrl_X += lbl_DrawName(x).Width + 30

                btn_SelectThisDraw(x) = New Button      'selet butn
                btn_SelectThisDraw(x).Location = New Point(ctrl_X, ctrl_Y - 5)
                btn_SelectThisDraw(x).AutoSize = False
                btn_SelectThisDraw(x).Height = 50
                ' The index is carried as text and parsed back by
                ' Handler_btn_SelectThisDraw_Click.
                btn_SelectThisDraw(x).AccessibleName = x.ToString      'this is how we know which HQ draw file to load
                ' Tab order follows the list order. Exit's TabIndex of 99 puts it after the draws.
                btn_SelectThisDraw(x).TabIndex = x + 1
                btn_SelectThisDraw(x).Text = "Select this High Quality Draw"
                ' Auto-test mode numbers each button so it can be told apart.
                If tpAutoTest Then btn_SelectThisDraw(x).Text &= " (" & (x + 1).ToString & ")"
                btn_SelectThisDraw(x).Font = drawFont2
                AddHandler btn_SelectThisDraw(x).Click, AddressOf Handler_btn_SelectThisDraw_Click
                pnl_Draw(x).Controls.Add(btn_SelectThisDraw(x))

                ctrl_X = ctrlStart_X
                ' The first info line starts 50 px below the name row, matching the button height.
                ctrl_Y = ctrl_Y + 50
                lbl_DrawInfo1(x) = New Label              'the draw first line of info
                lbl_DrawInfo1(x).Location = New Point(ctrl_X, ctrl_Y)
                lbl_DrawInfo1(x).AutoSize = True
                lbl_DrawInfo1(x).Text = info1(x)
                lbl_DrawInfo1(x).Font = drawFont3
                pnl_Draw(x).Controls.Add(lbl_DrawInfo1(x))


                ctrl_X = ctrlStart_X
                ctrl_Y = ctrl_Y + 25
                lbl_DrawInfo2(x) = New Label              'the draw second line of info
                lbl_DrawInfo2(x).Location = New Point(ctrl_X, ctrl_Y)
                lbl_DrawInfo2(x).AutoSize = True
                ' info2 is always computed but is only shown for easy heats.
                If EasyHeats Then lbl_DrawInfo2(x).Text = info2(x)                'only if we are doing easy heats, otherwise leave it blank
                lbl_DrawInfo2(x).Font = drawFont3
                pnl_Draw(x).Controls.Add(lbl_DrawInfo2(x))

                ' The panel width is the container's client width less a 10 px margin on each
                ' side, matching loc_X on the left.
                pnl_Draw(x).Width = pnl_Draws.ClientRectangle.Width - 10 - 10
                ' The panel height is the bottom of the second info label plus 20. This is the
                ' height the next panel's position depends on.
                pnl_Draw(x).Height = lbl_DrawInfo2(x).Location.Y + lbl_DrawInfo2(x).Height + 20
                ' The button stretches to 20 px short of the panel's right edge.
                btn_SelectThisDraw(x).Width = pnl_Draw(x).Width - btn_SelectThisDraw(x).Location.X - 20
            Next

            ' Places the total label 20 px below the last panel.
            loc_Y = loc_Y + pnl_Draw(numDraws - 1).Height + 20                                   'bottom of standard draw info
            lbl_TotNumDraws = New Label
            lbl_TotNumDraws.AutoSize = True
            lbl_TotNumDraws.Font = New Font(spScreenFontName, 12, FontStyle.Bold Or FontStyle.Italic)
            lbl_TotNumDraws.Location = New Point(loc_X, loc_Y)
            ' The count is every file matching the name pattern, including those rejected or
            ' filtered out, so it can exceed the number of panels shown.
            lbl_TotNumDraws.Text = "There are currently " & drawFileNames.Length.ToString & " High Quality Draws in the Draw Library."
            pnl_Draws.Controls.Add(lbl_TotNumDraws)
            lbl_TotNumDraws.BringToFront()
        Else
            ' Reached when no file both parsed and matched the competition. Shown then moves focus
            ' to Exit.
            Dim caption As String = "No Draws found"
            Dim message As String = "There are currently no premade High Quality Draws for this combination" & vbCrLf & vbCrLf
            message &= "If you send us a request for the draw you need we may be able to help you." & vbCrLf & vbCrLf
            message &= "Please contact us on facebook group Draw Library Helpdesk (www.facebook.example/groups/draw-library-helpdesk/)" & vbCrLf & vbCrLf
            message &= "or send us an email (helpdesk@drawlibrary.example)."


            MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Function BracketContentIsOK(bracketContent As String) As Boolean

        Try

            If Not IsNumeric(bracketContent.Substring(0, 1)) Then Return False      '1 byte                  number Of sessions
            If Not bracketContent.Substring(1, 1) = " " Then Return False           '1 byte                  separator
            If Not IsNumeric(bracketContent.Substring(2, 1)) Then Return False      '1 byte                  number Of Heats In rotation
            Dim nextByteIndex As Integer        'byte index to start looking at next

            If bracketContent.Substring(3, 1) = " " Then
                nextByteIndex = 4
            ElseIf IsNumeric(bracketContent.Substring(3, 1)) And bracketContent.Substring(4, 1) = " " Then
                nextByteIndex = 5
            Else
                Return False
            End If

            If IsNumeric(bracketContent.Substring(nextByteIndex, 1)) And bracketContent.Substring(nextByteIndex + 1, 1) = " " Then

                If IsNumeric(bracketContent.Substring(6)) Then                  'rest of string is a number (number of lines in log file)

                Else
                    Return False
                End If

            ElseIf IsNumeric(bracketContent.Substring(nextByteIndex, 2)) And bracketContent.Substring(nextByteIndex + 2, 1) = " " Then

                If IsNumeric(bracketContent.Substring(7)) Then                  'rest of string is a number (number of lines in log file)

                Else
                    Return False
                End If

            ElseIf IsNumeric(bracketContent.Substring(nextByteIndex, 3)) And bracketContent.Substring(nextByteIndex + 3, 1) = " " Then

                If IsNumeric(bracketContent.Substring(nextByteIndex + 4)) Then                  'rest of string is a number (number of lines in log file)

                Else
                    Return False
                End If

            Else
                Return False
            End If


            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Parses a fixed-width layout: char 0 is sessions, char 1 a space, chars 2–3 heats, char 4 a
    ''' space, chars 5–7 TPIs, char 8 a space, and char 9 onward a whole number. For example, "3 12
    ''' 045 678" gives 3, 12 and 45. Counts parsed before a later failure stay in the ByRef targets.
    ''' </summary>
    Private Function BracketContentIsOK2(bracketContent As String, ByRef numSessions As Integer, ByRef numHeats As Integer, ByRef numTPIs As Integer) As Boolean
        Dim byteIndex As Integer
        Dim byteLength As Integer
        Dim numBytes As Long
        Try
            byteIndex = 0
            byteLength = 1
            ' And evaluates both sides, so a string too short for either Substring throws and the
            ' Catch returns False. TryParse's output goes to a temporary and is thrown away, then
            ' CInt parses the text again for the value.
            If Integer.TryParse(bracketContent.Substring(byteIndex, byteLength), 0) And bracketContent.Substring(byteIndex + byteLength, 1) = " " Then
                numSessions = CInt(bracketContent.Substring(byteIndex, byteLength))
            Else
                If tpAutoTest Then MsgBox("Session Error, numSessions = " & bracketContent.Substring(byteIndex, byteLength))
                Return False
            End If

            byteIndex = 2
            ' Heats always occupy two characters, so a single-digit count must be written as
            ' something like "09".
            byteLength = 2
            If Integer.TryParse(bracketContent.Substring(byteIndex, byteLength), 0) And bracketContent.Substring(byteIndex + byteLength, 1) = " " Then
                numHeats = CInt(bracketContent.Substring(byteIndex, byteLength))
            Else
                If tpAutoTest Then MsgBox("Heat Error, numHeats = " & bracketContent.Substring(byteIndex, byteLength))
                Return False
            End If

            byteIndex = 5
            ' TPIs always occupy three characters, for example "045" gives 45.
            byteLength = 3
            If Integer.TryParse(bracketContent.Substring(byteIndex, byteLength), 0) And bracketContent.Substring(byteIndex + byteLength, 1) = " " Then
                numTPIs = CInt(bracketContent.Substring(byteIndex, byteLength))
            Else
                If tpAutoTest Then MsgBox("TPI Error, numTPIs = " & bracketContent.Substring(byteIndex, byteLength))
                Return False
            End If

            byteIndex = 9
            numBytes = 0
            ' The tail is only checked for being a valid Long. Its value is not passed back to the
            ' caller.
            If Long.TryParse(bracketContent.Substring(byteIndex), numBytes) Then
            Else
                If tpAutoTest Then MsgBox("Lines Error, numLines = >" & bracketContent.Substring(byteIndex) & "<")
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Builds the "ride against each other" summary from the last marker line of the draw's log.
    ''' Any failure along the way returns the generic no-data sentence.
    ''' </summary>
    Private Function GetInfoLine1(fileName As String) As String
        Dim logFilePaths() As String
        Try
            ' The wildcard matches the draw text anywhere in a log file's name.
            logFilePaths = IO.Directory.GetFiles(spLogDir, "*" & fileName & "*")
            If tpAutoTest Then
                If logFilePaths.Count > 1 Then
                    Return "Multiple log files found (Internal Error)"
                End If
            End If

            If logFilePaths.Count = 0 Then
                Return "No data found"
            End If

            ' The path is built by concatenation, so spLogDir must end with a separator. The file
            ' read is exactly name.dat, not the path found above.
            Dim lines() As String = IO.File.ReadAllLines(spLogDir & fileName & ".dat")
            ' Reversing the lines makes the loop pick the last qualifying line in the log.
            Array.Reverse(lines)

            Dim savedLine As String
            For Each line In lines
                If line.Length > 15 Then
                    ' A qualifying line has "--" at columns 13–14. If no line qualifies, savedLine
                    ' stays Nothing, the Substring below throws, and the Catch returns the no-data
                    ' sentence.
                    If line.Substring(13, 2) = "--" Then
                        savedLine = line
                        Exit For
                    End If
                End If
            Next

            Dim session1RepeatsTxt As String = Nothing
            Dim session2RepeatsTxt As String = Nothing
            Dim session3RepeatsTxt As String = Nothing
            Dim theLine As String = Nothing

            ' The repeat counts start at column 33, as "a / b / c)". For "5 / 2 / 0)", the slash
            ' is at index 2, so the count is Substring(0, 1), which is "5".
            savedLine = savedLine.Substring(33)
            Dim forwardSlashPosition As Integer = savedLine.IndexOf("/")
            ' Taking one less than the slash position drops the space before the slash.
            session1RepeatsTxt = savedLine.Substring(0, forwardSlashPosition - 1)

            If CInt(session1RepeatsTxt) = 0 Then
                theLine = "No " & spCompTypeTextM & " ride against each other twice"
            End If
            If CInt(session1RepeatsTxt) > 0 Then
                theLine = session1RepeatsTxt & " " & spCompTypeTextM & " ride against each other twice"
            End If


            ' numSessions holds this draw's count as set by BracketContentIsOK2. With 2 sessions
            ' only the first figure is read.
            If numSessions >= 3 Then
                ' Skipping "/ " moves to the next count. Continuing the example, "2 / 0)" gives
                ' "2".
                savedLine = savedLine.Substring(forwardSlashPosition + 2)
                forwardSlashPosition = savedLine.IndexOf("/")
                session2RepeatsTxt = savedLine.Substring(0, forwardSlashPosition - 1)
                theLine &= ". "

                If CInt(session2RepeatsTxt) = 0 Then
                    theLine &= "No " & spCompTypeTextM & " ride against each other 3 times"
                End If
                If CInt(session2RepeatsTxt) > 0 Then
                    theLine &= session2RepeatsTxt & " " & spCompTypeText & " ride against each other 3 times"
                End If

                If numSessions = 4 Then
                    savedLine = savedLine.Substring(forwardSlashPosition + 2)
                    ' The last count ends at ")" rather than at a slash, so "0)" gives "0".
                    forwardSlashPosition = savedLine.IndexOf(")")
                    session3RepeatsTxt = savedLine.Substring(0, forwardSlashPosition)
                    theLine &= ". "

                    If CInt(session3RepeatsTxt) = 0 Then
                        theLine &= "No " & spCompTypeTextM & " ride against each other 4 times"
                    End If
                    If CInt(session3RepeatsTxt) > 0 Then
                        theLine &= session3RepeatsTxt & " " & spCompTypeText & " ride against each other 4 times"
                    End If
                End If
            End If
            ' Counts that were never read are still Nothing, which CInt turns into 0. When every
            ' count is 0, the single sentence replaces the whole line.
            If CInt(session1RepeatsTxt) = 0 AndAlso CInt(session2RepeatsTxt) = 0 AndAlso CInt(session3RepeatsTxt) = 0 Then
                theLine = "No " & spCompTypeTextM & " ride against each other more than once"
            End If

            Return theLine & "."

        Catch ex As Exception
            Return "No data that describes the quality of this Draw was found."
        End Try
    End Function

    ''' <summary>
    ''' Same parsing as GetInfoLine1, but the counts are read from after the first " ---- " marker
    ''' on the line, and they describe easy-heat repeats.
    ''' </summary>
    Private Function GetInfoLine2(fileName As String) As String
        Dim logFilePaths() As String
        Try
            logFilePaths = IO.Directory.GetFiles(spLogDir, "*" & fileName & "*")
            If tpAutoTest Then
                If logFilePaths.Count > 1 Then
                    Return "Multiple log files found (Internal Error)"
                End If
            End If

            If logFilePaths.Count = 0 Then
                Return "No data found"
            End If

            Dim lines() As String = IO.File.ReadAllLines(spLogDir & fileName & ".dat")
            Array.Reverse(lines)

            Dim savedLine As String
            For Each line In lines
                If line.Length > 15 Then
                    If line.Substring(13, 2) = "--" Then
                        savedLine = line
                        Exit For
                    End If
                End If
            Next

            Dim session1RepeatsTxt As String = Nothing
            Dim session2RepeatsTxt As String = Nothing
            Dim session3RepeatsTxt As String = Nothing
            Dim theLine As String = Nothing

            ' Skips the 6-character marker plus one more character. If the marker starts at index
            ' 40, the counts begin at index 47.
            savedLine = savedLine.Substring(savedLine.IndexOf(" ---- ") + 7)
            Dim forwardSlashPosition As Integer = savedLine.IndexOf("/")
            session1RepeatsTxt = savedLine.Substring(0, forwardSlashPosition - 1)

            If CInt(session1RepeatsTxt) = 0 Then
                theLine = "No " & spCompTypeTextM & " ride in a easy heat twice"
            End If
            If CInt(session1RepeatsTxt) > 0 Then
                theLine = session1RepeatsTxt & " " & spCompTypeText & " ride in a easy heat twice"
            End If


            If numSessions >= 3 Then
                ' Moves past "/ " to the second count, which is read only for three or more
                ' sessions.
                savedLine = savedLine.Substring(forwardSlashPosition + 2)
                forwardSlashPosition = savedLine.IndexOf("/")
                session2RepeatsTxt = savedLine.Substring(0, forwardSlashPosition - 1)
                theLine &= ". "

                If CInt(session2RepeatsTxt) = 0 Then
                    theLine &= "No " & spCompTypeTextM & " ride in an easy heat 3 times"
                End If
                If CInt(session2RepeatsTxt) > 0 Then
                    theLine &= session2RepeatsTxt & " " & spCompTypeText & " ride in an easy heat 3 times"
                End If

                If numSessions = 4 Then
                    savedLine = savedLine.Substring(forwardSlashPosition + 2)
                    ' The final count is ended by ")".
                    forwardSlashPosition = savedLine.IndexOf(")")
                    session3RepeatsTxt = savedLine.Substring(0, forwardSlashPosition)
                    theLine &= ". "

                    If CInt(session3RepeatsTxt) = 0 Then
                        theLine &= "No " & spCompTypeTextM & " ride in an easy heat 4 times"
                    End If
                    If CInt(session3RepeatsTxt) > 0 Then
                        theLine &= session3RepeatsTxt & " " & spCompTypeText & " ride in an easy heat 4 times"
                    End If

                End If
            End If

            ' Unread counts become 0 here too, so with every count at 0 the line is replaced by
            ' the single "more than once" sentence.
            If CInt(session1RepeatsTxt) = 0 AndAlso CInt(session2RepeatsTxt) = 0 AndAlso CInt(session3RepeatsTxt) = 0 Then
                theLine = "No " & spCompTypeTextM & " ride in an easy heat more than once"
            End If

            Return theLine & "."

        Catch ex As Exception
            Return "No data that describes the quality of this Draw was found."
        End Try
    End Function


    ''' <summary>
    ''' Shared by every draw button. The sender's AccessibleName gives the index into
    ''' fullDrawFileName.
    ''' </summary>
    Private Sub Handler_btn_SelectThisDraw_Click(sender As Object, e As EventArgs)
        Dim x As Integer
        x = CInt(CType(sender, Button).AccessibleName)
        ' The caller reads the chosen path from AccessibleDescription, the same property that
        ' carried the easy-heats flag in.
        Me.AccessibleDescription = fullDrawFileName(x)      'remember the filename
        ' Setting DialogResult on a form shown modally closes it and returns OK.
        Me.DialogResult = DialogResult.OK                   'in case it is called from CreateNewComp
    End Sub

    Private Sub btn_Exit_Click(sender As System.Object, e As System.EventArgs) Handles btn_Exit.Click
        ' Cancel leaves AccessibleDescription holding the easy-heats text, not a path.
        Me.DialogResult = DialogResult.Cancel
    End Sub


End Class
