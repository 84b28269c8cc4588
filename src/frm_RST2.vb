''' <summary>
''' Dialog that edits a local copy of one category's restore flags, picked by fpvRstFileType. The
''' shared fpvRst arrays change only when OK is clicked; Cancel leaves them as they were.
''' </summary>
Public Class frm_RST2
    '-----------------
    '** definitions **
    '-----------------
    '--- general variables ---
    '-------------------------
    Private FontSize As Integer = spScreenFontSize
    '--- local arrays ---
    '--------------------
    Dim chbox_RestoreEntry() As CheckBox
    '--- local variables ---
    '-----------------------
    Private lcRstThisEntry() As Boolean
    ''' <summary>
    ''' Entries are numbered from 1 here and in the shared arrays, so index 0 of every local array
    ''' is never used.
    ''' </summary>
    Private lcRstEntryName() As String
    Private lcRstNumEntries As Integer
    ''' <summary>
    ''' Kept up to date by the check box handler, so it must equal the number of True items in
    ''' lcRstThisEntry.
    ''' </summary>
    Private lcRstNumCheckedEntries As Integer
    '------------------------------------------------------------------
    '**                START-UP FORM AND DISPLAY CONTROLS          **
    '------------------------------------------------------------------
    Private Sub RST2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '---------------------------------------
        '** change language as per spCurrLang **
        '---------------------------------------
        ApplyLanguage()
        '--- local variables ---
        '-----------------------
        Dim TextBox_Left As Integer = 50
        Dim TextBox_Top As Integer = 20
        Dim Chbox_Vert_Step As Integer = 30
        '--- set position of heading label ---
        '-------------------------------------
        lbl_Heading.Location = New Point(TextBox_Left, TextBox_Top)
        ' Controls are stacked downwards with a 20 pixel gap. For example, a top of 20 and a
        ' heading height of 29 move the next top to 69.
        TextBox_Top = TextBox_Top + lbl_Heading.Height + 20
        '--- set position of info text box ---
        '------------------------------------
        With tbox_Info
            .ReadOnly = True
            .TabStop = False
            ' A read-only text box with the form's colour and no border looks like a label but
            ' still holds several lines of text.
            .BackColor = Me.BackColor
            .BorderStyle = BorderStyle.None
            .Location = New Point(TextBox_Left, TextBox_Top)
            .Text = txtF48T111 + vbCrLf + vbCrLf + txtF48T112
        End With
        TextBox_Top = TextBox_Top + tbox_Info.Height + 20
        '--- set the Statistics text box position ---
        '--------------------------------------------
        With tbox_Statistics
            .ReadOnly = True
            .TabStop = False
            .BackColor = Me.BackColor
            .BorderStyle = BorderStyle.None
            .Location = New Point(TextBox_Left, TextBox_Top)
        End With
        TextBox_Top = TextBox_Top + tbox_Statistics.Height + 20
        '--- move form to convenient location ---
        '----------------------------------------
        Me.Location = New Point(200, 50)
        '---------------------------------------------------------------
        '--- initialize global variables and arrays for this screen ---
        '---------------------------------------------------------------
        '--- set number of entries and allocate local arrays ---
        '-------------------------------------------------------
        Select Case fpvRstFileType
            ' Each case copies the shared flags and names into local arrays. The user edits these
            ' copies, so Cancel can drop the changes by just closing the form.
            Case "Comp"
                lcRstNumEntries = fpvNumRstCompEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisCompEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstCompEntryName(lcLoop), True)
                Next lcLoop
            Case "Draw"
                lcRstNumEntries = fpvNumRstDrawEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisDrawEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstDrawEntryName(lcLoop), True)
                Next lcLoop
            Case "Equ"
                lcRstNumEntries = fpvNumRstEquEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisEquEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstEquEntryName(lcLoop), True)
                Next lcLoop
            Case "Lgu"
                lcRstNumEntries = fpvNumRstLguEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisLguEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstLguEntryName(lcLoop), True)
                Next lcLoop
            Case "Plgu"
                lcRstNumEntries = fpvNumRstPlguEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisPlguEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstPlguEntryName(lcLoop), True)
                Next lcLoop
            Case "RL"
                lcRstNumEntries = fpvNumRstRLEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisRLEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstRLEntryName(lcLoop), True)
                Next lcLoop
            Case "Race"
                lcRstNumEntries = fpvNumRstRaceEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisRaceEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstRaceEntryName(lcLoop), True)
                Next lcLoop
            Case "Sys"
                lcRstNumEntries = fpvNumRstSysEntries
                ReDim lcRstThisEntry(0 To lcRstNumEntries)
                ReDim lcRstEntryName(0 To lcRstNumEntries)
                For lcLoop = 1 To lcRstNumEntries
                    lcRstThisEntry(lcLoop) = fpvRstThisSysEntry(lcLoop)
                    lcRstEntryName(lcLoop) = FindFileName(fpvRstSysEntryName(lcLoop), True)
                Next lcLoop
            Case Else
                ' No arrays are allocated here. On a new form the count stays 0, so the loops
                ' below do nothing and no check boxes are built.
                MsgBox("Invalid case value for fpvRstFileType: " & fpvRstFileType)
        End Select
        '--- initialize global councters ---
        '-----------------------------------
        For lcLoop = 1 To lcRstNumEntries
            ' This counts the starting selection before any handler is attached. The handler only
            ' adds or subtracts from this base.
            If lcRstThisEntry(lcLoop) Then lcRstNumCheckedEntries = lcRstNumCheckedEntries + 1
        Next lcLoop
        '--- dimension the check boxes arrays and set their parameters ---
        '-----------------------------------------------------------------
        ReDim chbox_RestoreEntry(0 To lcRstNumEntries)
        For lcLoop = 1 To lcRstNumEntries
            'set up name and parent frame
            chbox_RestoreEntry(lcLoop) = New CheckBox
            With chbox_RestoreEntry(lcLoop)
                ' The name holds the entry index as text. Handler_chbox_CheckedChanged converts it
                ' back to find the array slot, so it must stay a plain number.
                .Name = lcLoop
                .Parent = Me
                '--- specify the top left corner of the checkbox ---
                .Location = New Point(TextBox_Left, TextBox_Top)
                '--- specify the text on the checkbox ---
                .Text = lcRstEntryName(lcLoop)  'make it a visible name and not a logical path/name
                ' Checked is set before AddHandler, so the starting state raises no CheckedChanged
                ' event. Otherwise the counter would count these entries a second time.
                .Checked = lcRstThisEntry(lcLoop)
                '--- specify the other properties of the checkbox ---
                .AutoSize = True    'so it expands as necessary
                .Font = New Font(spScreenFontName, FontSize)
            End With
            AddHandler chbox_RestoreEntry(lcLoop).CheckedChanged, AddressOf Handler_chbox_CheckedChanged
            ' Each check box sits 30 pixels below the one before it, starting under the statistics
            ' box.
            TextBox_Top = TextBox_Top + Chbox_Vert_Step
        Next lcLoop
        '--- set the number of selected entries and unselected entries ---
        '------------------------------------------------------------------
        ResetStatistics()
    End Sub 'END OF SUBROUTINE RST2_Load
    '-------------------------------
    Private Sub ApplyLanguage()
        '------------------------------------------------------------------------------------------------
        '** translates the language of the RST2 screen according to the spCurrLang public variable
        '  txtF48T111,txtF48T112  = Restore information text
        '------------------------------------------------------------------------------------------------
        Me.Text = txtF48T101                ' Caption
        lbl_Heading.Text = txtF48T102        ' Heading of the screen
        tbox_Info.Text = txtF48T111
        tbox_Info.Text = tbox_Info.Text + vbCrLf + vbCrLf + txtF48T112
        btn_OK.Text = txtComT010             ' Finish restore
        btn_Cancel.Text = txtComT011         ' Cancel restore
        btn_SelectAll.Text = txtF48T121      ' Mark all files for restore
        btn_UnselectAll.Text = txtF48T122    ' Unmark all files
    End Sub
    '-------------------------------
    Private Sub btn_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SelectAll.Click
        '----------------------------------
        '** select all files for Restore **
        '----------------------------------
        For lcLoop = 1 To lcRstNumEntries
            ' CheckedChanged only fires for boxes whose value actually changes. Boxes already
            ' checked leave the counter alone, so it stays correct.
            chbox_RestoreEntry(lcLoop).Checked = True ' the changed event handler will take care of everything
        Next lcLoop
        'REM no need to call ResetStatistics since the checked changed events take care of this.
    End Sub 'END OF SUBROUTINE btn_SelectAll_Click
    '-------------------------------
    Private Sub btn_UnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_UnselectAll.Click
        '------------------------------------
        '** Unselect all files for restore **
        '------------------------------------
        For lcLoop = 1 To lcRstNumEntries
            chbox_RestoreEntry(lcLoop).Checked = False ' the changed event handler will take care of everything
        Next lcLoop
        'REM no need to call ResetStatistics since the checked changed events take care of this.
    End Sub
    '-------------------------------
    Private Sub ResetStatistics()
        '-----------------------------------
        '** calculates the statistics    **
        '-----------------------------------
        '--- local variables ---
        '-----------------------
        Dim lcEntryN As String
        Dim lcEntryY As String
        ' The counts are turned into text here so the All and None words can take their place
        ' below. For example, 5 entries with 2 checked show 2 and 3.
        lcEntryY = lcRstNumCheckedEntries
        lcEntryN = lcRstNumEntries - lcRstNumCheckedEntries
        If lcRstNumCheckedEntries = lcRstNumEntries Then
            lcEntryY = txtF48T201 'All
            lcEntryN = txtF48T202 'None
        End If
        ' This test runs after the All test on purpose. With zero entries both tests are true, and
        ' this one wins, showing None selected and All unselected.
        If lcRstNumCheckedEntries = 0 Then
            lcEntryY = txtF48T202 'None
            lcEntryN = txtF48T201 'All
        End If
        tbox_Statistics.Text = txtF48T211 & " " & lcRstNumEntries _
            & "          " & txtF48T212 & " " & lcEntryY _
            & "          " & txtF48T213 & " " & lcEntryN
    End Sub
    '-------------------------------------------------------------------------------
    '--- event handler library: FILES AND CARTRIDGES TO BURN AND TO RESTORE AREA ---
    '-------------------------------------------------------------------------------
    Public Sub Handler_chbox_CheckedChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        '--- handler for the dynamic check boxes ---
        Dim lcLoop As Integer = CType(Sender, CheckBox).Name 'assigns the index into the array of check box controllers
        ' The array slot is taken from the sender's Name, so entries and check boxes must share
        ' the same index.
        lcRstThisEntry(lcLoop) = chbox_RestoreEntry(lcLoop).Checked
        ' Each event is a real toggle, so one step up or down keeps the counter equal to the
        ' number of checked boxes.
        If chbox_RestoreEntry(lcLoop).Checked = True Then
            lcRstNumCheckedEntries = lcRstNumCheckedEntries + 1
        Else
            lcRstNumCheckedEntries = lcRstNumCheckedEntries - 1
        End If
        '--- adjust the statistics ---
        ResetStatistics()
    End Sub 'END OF SUBROUTINE Handler_chbox_CheckedChanged
    '-------------------------------
    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        '------------------------------------------------------------------------
        '** finishes the restore selection and stores it in the public arrays **
        '------------------------------------------------------------------------
        '-----------------------------
        '** stores the new state **
        '-----------------------------
        Select Case fpvRstFileType
            ' The loops use the shared counts, which match the local arrays only if those counts
            ' have not changed since the form loaded.
            Case "Comp"
                For lcLoop = 1 To fpvNumRstCompEntries
                    fpvRstThisCompEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Draw"
                For lcLoop = 1 To fpvNumRstDrawEntries
                    fpvRstThisDrawEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Equ"
                For lcLoop = 1 To fpvNumRstEquEntries
                    fpvRstThisEquEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Lgu"
                For lcLoop = 1 To fpvNumRstLguEntries
                    fpvRstThisLguEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Plgu"
                For lcLoop = 1 To fpvNumRstPlguEntries
                    fpvRstThisPlguEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "RL"
                For lcLoop = 1 To fpvNumRstRLEntries
                    fpvRstThisRLEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Race"
                For lcLoop = 1 To fpvNumRstRaceEntries
                    fpvRstThisRaceEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case "Sys"
                For lcLoop = 1 To fpvNumRstSysEntries
                    fpvRstThisSysEntry(lcLoop) = lcRstThisEntry(lcLoop)
                Next lcLoop
            Case Else
                ' With an unknown file type nothing is copied back, and the form still closes.
                MsgBox("Invalid case value for fpvRstFileType: " & fpvRstFileType)
        End Select
        '----------------
        '** close form **
        '----------------
        Me.Close()
    End Sub
    '-------------------------------
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        '------------------------------------
        '** cancel changes - close the form **
        '------------------------------------
        Me.Close()
    End Sub
    '-------------------------------
End Class
