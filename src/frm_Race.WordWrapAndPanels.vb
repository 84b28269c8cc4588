Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class frm_Race
    Inherits System.Windows.Forms.Form

    Private Function ConvertTextLine2Array(ByVal TextLine As String, ByRef NumWords As Integer) As String()

        ' Takes a text line and break it up into array parts, each part contains a word until end of line.
        ' The array internal is dimmed with default dimension and grows in blocks of 100 elements.
        ' It is used to be able to break a long race name (multiple words) when it get to long to fit in the
        ' available area of the form.

        Dim pos1 As Integer
        Dim NumCharacters As Integer   ' numb of chars in Text string.
        Dim GoOn As Boolean                 ' flag if program shall leave loop.

        ' LTrim and RTrim remove only spaces, so a leading tab stays part of the first word.
        TextLine = RTrim(LTrim(TextLine))
        NumCharacters = TextLine.Length
        GoOn = True

        pos1 = 0
        Dim NumBlocks As Integer = 0         ' Numb of Array elements, each block contains a word.
        Dim ArrayDimMax As Integer = 100     ' MAX length of "internal" array.
        Dim tmpWordArray(ArrayDimMax) As String    ' Temptary word array, big enough fot max 100 words.

        Dim Test As String
        Dim tmpWord As String

        If NumCharacters > 0 Then           ' Are there any string there at all ?
            GoOn = True
            Do While GoOn = True
                pos1 = pos1 + 1
                Test = Mid(TextLine, pos1, 1)

                If Test = " " Then
                    ' This is Blank
                    NumBlocks = NumBlocks + 1
                    ' Consecutive blanks store an empty word, so "Free  style" gives "Free", "",
                    ' "style" and NumWords = 3.
                    tmpWordArray(NumBlocks) = tmpWord
                    tmpWord = ""
                Else ' Store char.
                    tmpWord = tmpWord & Test
                    If pos1 = NumCharacters Then
                        ' Last char in Text string is not a blank, so must insert last word in Array
                        NumBlocks = NumBlocks + 1
                        tmpWordArray(NumBlocks) = tmpWord
                    End If
                End If

                If pos1 = NumCharacters Then GoOn = False

                ' check if we have filled the temporary array, if so increase the max numb of array blocks.
                If NumBlocks = ArrayDimMax Then
                    ArrayDimMax = ArrayDimMax + 100
                    ReDim Preserve tmpWordArray(ArrayDimMax)
                End If
            Loop

            ' NumWords is only set when the trimmed line is not empty. For an empty line the
            ' caller's value is left as it was.
            NumWords = NumBlocks

        End If

        ' Words sit in elements 1 to NumWords and element 0 is never filled. The array is bigger
        ' than the word count, so callers must use NumWords, not the array length.
        Return tmpWordArray

    End Function
    Private Sub CreateJSON()

        If Not tpAutoTest Then Exit Sub

        Dim tmpText As String

        Dim s As Integer
        Dim R As Integer
        Dim quote As String = ChrW(&H22)
        Dim komma As String = ","
        Dim CheckLast As Boolean
        Dim tmpText2 As String
        Dim tmpN As String

        ' Semi-final and final sessions are counted in, so session numbers run from 1 to this
        ' total.
        Dim tmpTotSessions As Integer = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
        Dim Swaped As Boolean

        ' The file is overwritten on each call, and this only happens in test mode.
        Using sw As System.IO.StreamWriter = New System.IO.StreamWriter("D:\Testing\Temp\JSON2\racelist2.json")
            sw.WriteLine("{")

            For s = 1 To tmpTotSessions
                Swaped = False
                ' Values 1 and 2 pick the note for the C line. Any other non-zero value shows the
                ' message and writes no C line for the session.
                If Comp.UseSwapRacesInEvenHeats <> 0 Then
                    If Comp.UseSwapRacesInEvenHeats = 1 Then
                        If Comp.SwapRacesInThisSession(s) Then
                            Swaped = True
                            tmpText = "First and last races are swaped in even heats."
                        End If

                    ElseIf Comp.UseSwapRacesInEvenHeats = 2 Then
                        ' Check if this is an odd or even heat.
                        If Comp.SwapRacesInThisSession(s) Then
                            Swaped = True
                            tmpText = "The race order are reversed in even heats."
                        End If
                    Else
                        ' Internal Error
                        MsgBox("Internal Error in Sub CreateJSON! (Racelist)")
                    End If
                End If

                tmpText2 = Comp.SessionDesc(s, False, False)
                sw.WriteLine(quote & "S" & s & quote & " : " & quote & tmpText2 & quote & ",")
                For R = 1 To Comp.NumRaces(s)
                    ' In a swapped session every race line keeps its comma, because the C line
                    ' follows it.
                    If Not Swaped And s = tmpTotSessions And R = Comp.NumRaces(s) Then
                        CheckLast = True
                    Else
                        CheckLast = False
                    End If

                    tmpN = quote & "R" & s & R & quote & " : " & quote & Comp.RaceName(s, R)
                    If Comp.AfinalOnly(s, R) Then tmpN = tmpN & " (A only)"
                    tmpN = tmpN & quote
                    If Not CheckLast Then tmpN = tmpN & komma

                    sw.WriteLine(tmpN)
                Next

                If Swaped Then
                    ' After the For loop R is one past NumRaces(s), so R - 1 always equals it and
                    ' only the last session decides. When races are swapped, the C line, not the
                    ' last race, closes the JSON object without a comma.
                    If s = tmpTotSessions And R - 1 = Comp.NumRaces(s) Then
                        CheckLast = True
                    Else
                        CheckLast = False
                    End If

                    tmpN = quote & "C" & s & quote & " : " & quote & tmpText & quote
                    If Not CheckLast Then tmpN = tmpN & komma

                    sw.WriteLine(tmpN)
                End If

                sw.WriteLine()
            Next

            sw.WriteLine("}")
        End Using

    End Sub
    Private Function FindLongestWord2(ByRef WordArray(,,) As String, ByVal Font As XFont, ByVal NumWords(,) As Integer) As Integer

        Dim tmpMaxWidth As Integer = 0                  'My/tmp variable max length

        Dim WorkWidth As Integer
        Dim W2 As Integer
        Dim s As Integer
        Dim R As Integer

        ' Uses GDI+ prepare for measuring widths.
        ' Only need one graphics object.
        ' Measure each width and keep the max
        Using document As New PdfDocument()
            ' The page only supplies an XGraphics for measuring. The document is disposed when the
            ' Using block ends and nothing is saved.
            Dim page As PdfPage = document.AddPage()
            Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
            For s = 1 To Comp.TotNumSessions
                For R = 1 To Comp.NumRaces(s)
                    For W2 = 1 To NumWords(s, R)
                        ' The Double width is rounded to Integer before comparing. If there are no
                        ' words at all, 0 is returned.
                        WorkWidth = gfx.MeasureString(WordArray(s, R, W2), Font, XStringFormats.Default).Width
                        If tmpMaxWidth < WorkWidth Then
                            tmpMaxWidth = WorkWidth
                        End If
                    Next
                Next
            Next
        End Using

        ' Return max length.
        FindLongestWord2 = tmpMaxWidth
    End Function
    Private Sub ShortendWord2(ByRef WordArray(,,) As String, ByVal Font As XFont, ByVal NumWords(,) As Integer, ByVal MaxLength As Integer)

        Dim tmpMaxWidth As Integer = 0

        Dim WorkWidth As Integer
        Dim W2 As Integer
        Dim s As Integer
        Dim R As Integer

        ' Uses GDI+ prepare for measuring widths.
        ' Only need one graphics object.
        ' Measure each width and keep the max
        Using document As New PdfDocument()
            Dim page As PdfPage = document.AddPage()
            Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
            For s = 1 To Comp.TotNumSessions
                For R = 1 To Comp.NumRaces(s)
                    For W2 = 1 To NumWords(s, R)
                        ' The width is rounded into an Integer, so a word 100.4 wide passes a
                        ' MaxLength of 100.
                        WorkWidth = gfx.MeasureString(WordArray(s, R, W2), Font, XStringFormats.Default).Width
                        While WorkWidth > MaxLength
                            ' Drops the last character and measures again. An empty string
                            ' measures 0 wide, so the loop stops for any MaxLength of 0 or more.
                            WordArray(s, R, W2) = LSet(WordArray(s, R, W2), Len(WordArray(s, R, W2)) - 1)
                            WorkWidth = gfx.MeasureString(WordArray(s, R, W2), Font, XStringFormats.Default).Width
                        End While
                    Next
                Next
            Next
        End Using

        ' return no results.
    End Sub
    Private Function CreateTextStringFromWordArray(ByRef WordArray(,,) As String, ByVal S As Integer, ByVal R As Integer, NumWords(,) As Integer) As String

        ' create a textstring from the various strings in the WordArray.
        ' could use FOR EACH but this is easier to understand.

        Dim i As Integer
        Dim TextString As String

        TextString = ""

        For i = 1 To NumWords(S, R)
            ' An empty first word leaves TextString empty, so the next word is added without a
            ' leading blank.
            If TextString = "" Then
                TextString = WordArray(S, R, i)
            Else
                TextString = TextString & " " & WordArray(S, R, i)
            End If
        Next

        CreateTextStringFromWordArray = TextString
    End Function
    Private Function xFindTextSpaceHeight(ByRef tmpColumnWordArray(,,) As String, ByRef tmpNumWords As Integer, ByVal tmpColumnWidth As Integer,
                             ByVal S As Integer, ByVal R As Integer, ByVal Font As XFont) As Integer
        ' calculates if the given text string in current font will be to long for the space available.
        ' does this by breaking the text apart in pieces (words) and making temporary text strings from
        ' those. After measuring each piece it can calculate how many rows the text will take.
        ' This routine can be called several times examining what happens if we change font or font size.

        ' Uses GDI+ prepare for measuring widths.
        ' Only need one graphics object.
        Dim document As New PdfDocument
        Dim page As PdfPage = document.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

        Dim linespace As Single = 1.2
        Dim TextSpaceHeight As Integer          ' Hight of this text in Pixels.
        Dim TmpText As String
        Dim tmpRowText As String                ' text of the last measured row.
        Dim Test As Double
        Dim NextSize As XSize
        Dim WordPos As Integer
        Dim Tmp(100) As String    ' Temptary word array, big enough fot max 100 array parts.
        Dim NumSpacePos As Integer
        Dim TotNumSpacePos As Integer
        Dim EndOfLineReached As Boolean         ' we have no longer space in the line but have not examined all words.
        Dim TmpDelimiter As String
        Dim NumRows As Integer
        Dim TmpRowHeight As Integer
        Dim CheckWidth As Boolean

        TextSpaceHeight = 0 ' assume this as good 0 answer (one row still adds rough 20 pixels)
        TotNumSpacePos = 0  ' init how many spaces there could poss be if the text covers entire space.
        EndOfLineReached = False
        CheckWidth = True
        NumSpacePos = 0
        Dim NumWordsInRow As Integer = 0        ' numb of words in the row being built.

        ' Now Measure string one word at the time in chunks of always increasing length
        ' until length is too long.
        TmpText = ""
        NumWordsInRow = 0
        NumRows = 0

        ' Check if the entire word fits, next character... until it is too long

        For WordPos = 1 To tmpNumWords Step 1
            NumWordsInRow = NumWordsInRow + 1
            If TmpText = "" Then
                TmpDelimiter = ""
            Else
                TmpDelimiter = " "
            End If
            TmpText = TmpText & TmpDelimiter & tmpColumnWordArray(S, R, WordPos)
            NextSize = gfx.MeasureString(TmpText, Font, XStringFormats.Default)
            Test = NextSize.Width

            If Test < tmpColumnWidth Then
                ' also we can fit more text
                If WordPos = tmpNumWords Then
                    ' also last word
                    NumRows = NumRows + 1
                End If
                tmpRowText = TmpText
            ElseIf Test = tmpColumnWidth Then
                ' OK now text will just fit into this row, stop here.
                NumRows = NumRows + 1
                tmpRowText = TmpText
                NumWordsInRow = 0
                TmpText = ""
            ElseIf (Test > tmpColumnWidth) AndAlso (NumWordsInRow > 1) Then
                ' OK Now we are to long so remove last appended word and move on to next line.
                ' a word larger than a single row is just to left.

                WordPos = WordPos - 1
                NumRows = NumRows + 1
                tmpRowText = TmpText
                NumWordsInRow = 0
                TmpText = ""
            Else
                ' a single word wider than the row takes a row of its own.
                NumRows = NumRows + 1
                tmpRowText = TmpText
                NumWordsInRow = 0
                TmpText = ""
            End If
        Next
        'Now we have counted the rows needed for all words.

        ' Now get the Actual Height this has on screen, for the last measured row.
        ' Thus we assume an blank in between all rows.
        ' Thus all rows have the same hight (just internal rowspace formatting).

        If NumRows > 0 Then
            ' Calculate the height of a row.
            TmpRowHeight = gfx.MeasureString(tmpRowText, Font, XStringFormats.Default).Height
        End If


        ' Calculate hight given current rowspace x numb of rows
        ' If numb of rows are 0 no need for any rows, Textstring have no length.

        If NumRows = 0 Then
            xFindTextSpaceHeight = 0
        Else
            ' Every row gets the height of the last measured row, times 1.2 line spacing. For
            ' example 3 rows of 14 give 1.2 * 42 = 50.4, returned as 50.
            xFindTextSpaceHeight = linespace * (NumRows * TmpRowHeight)
        End If
        document.Dispose()
    End Function
    Private Sub ReConfigureFormPanels(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        ' Only shows a message and returns. Panel layout goes through ReConfigureFormPanels2.
        MsgBox("Do Not Use5!")
        Exit Sub
    End Sub
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, ByVal NewFormDataStart As String)
        ' Re-config height of Control buttonpanel

        If tpAutoTest Then spFormPanelsResetCounter(2) = spFormPanelsResetCounter(2) + 1

        ReConfMainPanels2("frm_Race", FirstTime, NewFormDataStart, Me, pnl_FormHeader, pnl_FormCtrl, pnl_FormData)

        ' "Auto" matches neither case, so a resize leaves the tooltip as it was.
        If NewFormDataStart = "High" Then
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgHigh)
        ElseIf NewFormDataStart = "Low" Then
            ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgLow)
        Else
        End If
    End Sub
    Private Sub frm_Race_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' WhenSub ReConfigureFormPanels is executet it also do a resize (for some reason) also flocks
        ' us up in a repetative loop, so this works.

        If sp_CompIsClosing Then Exit Sub
        If spSuppressRebuildOfPanels Then Exit Sub
        If sp_FormIsLoading(2) Then Exit Sub
        If sp_ActiveFormNum <> 2 Then Exit Sub

        ReConfigureFormPanels2(False, "Auto")
    End Sub
    Private Sub btn_Ctrl_Click(sender As Object, e As EventArgs) Handles btn_Ctrl.Click
        'this is to minimize the top (ctrl button), if visible, else make is visible.
        If Me.pnl_FormData.Location.Y > Me.pnl_FormCtrl.Location.Y Then
            ' Control Panel is visible
            ReConfigureFormPanels2(False, "High")
        ElseIf Me.pnl_FormData.Location.Y <= Me.pnl_FormCtrl.Location.Y Then
            ' Control Panel is not visible (t.ex. just after first initialization or after we clicked it invis).
            ReConfigureFormPanels2(False, "Low")
        Else
            MsgBox("Internal Error in btn_Ctrl_Click")
        End If
    End Sub
    Private Sub pnl_FormHeader_Click(sender As Object, e As EventArgs) Handles pnl_FormHeader.Click
        ' Low Buttons Shown
        ReConfigureFormPanels2(False, "Low")
    End Sub
    Private Sub pnl_FormData_Click(sender As Object, e As EventArgs) Handles pnl_FormData.Click
        ReConfigureFormPanels2(False, "High")
    End Sub
    ''' <summary>
    ''' The form only sees these keys while a child control has focus if KeyPreview is True.
    ''' SuppressKeyPress also stops the key reaching that control.
    ''' </summary>
    Private Sub Me_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.PageDown Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "Low")
        End If
        If e.KeyCode = Keys.PageUp Then
            e.SuppressKeyPress = True
            ReConfigureFormPanels2(False, "High")
        End If
    End Sub
    Private Sub frm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SetThisFormToNothing(2)
    End Sub
    Private Sub test()
        Select Case Comp.NumSessions
            Case 1
            Case 2
            Case 3
            Case 4
        End Select


        Select Case Comp.NumSessions
            Case 1, 2
                Select Case Comp.NumFinals
                    Case 1

                    Case 2

                End Select
            Case 3
                Select Case Comp.NumFinals
                    Case 1

                    Case 2

                End Select

        End Select


    End Sub
    ''' <summary>
    ''' Test mode aid only; outside test mode this click does nothing.
    ''' </summary>
    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        If Not tpAutoTest Then Exit Sub
        MsgBox("pnl_FormData.Location.Y = " & CStr(pnl_FormData.Location.Y))
    End Sub
    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If Not tpAutoTest Then Exit Sub
        MsgBox(spFormPanelsResetCounter(2))
    End Sub
    Private Sub frm_Race_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintLaptopBottomLine(e)
    End Sub

End Class
