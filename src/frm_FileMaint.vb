' Lists the files of one folder as rows, each a read-only text box with a delete checkbox, and
' deletes the checked files after a typed confirmation. The mode given to the constructor picks
' the folder, the captions and how each file name is split into display fields. ReSetFileList
' drives the cycle: read the names, split them into parallel arrays, sort those arrays together,
' build the rows, fill their text, then clear every check. All per-row arrays run from 1 to
' TotNumLines with element 0 unused, so rows, file names and fields line up by index. Checkbox
' events keep row colours and the two action buttons in step with the selection.
Imports System.IO
Public Class frm_FileMaint
    Dim btn_DeleteLocal As Button
    Dim btn_DeSelectAll As Button
    Dim btn_DeleteWeb As Button
    Dim tbox_FileName() As TextBox
    Dim chbox_DelThisFile() As CheckBox
    Dim chbox_DelUploadedComp() As CheckBox
    Dim btn_Sort1 As Button
    Dim btn_Sort2 As Button
    Dim btn_Sort3 As Button
    Dim btn_Sort4 As Button

    Dim FileType As Integer         '1=Competitions, 2=RaceLists

    Dim StartX As Integer
    Dim MarginX As Integer = 20
    Dim TboxWidth As Integer = 800
    Dim SpaceBetweenTboxAndChbox As Integer = 30
    Dim SpaceBetweenChboxs As Integer = 30

    Dim StartY As Integer = 100
    Dim SpaceBetweenLines As Integer = 10
    Dim LineHeight As Integer = 25

    ''' <summary>
    ''' Count of files read and the top index of every per-row array; DeleteAllRows relies on it
    ''' still holding the previous count when the list is rebuilt.
    ''' </summary>
    Dim TotNumLines As Integer
    Dim FileName() As String
    Dim CompFileName() As String
    Dim CompID() As String
    Dim CompName() As String
    Dim CompPlace() As String
    Dim CompDate() As String
    Dim DefaultColor As Color = Color.LightYellow
    Dim SelectedColor As Color = Color.Pink

    Dim RListCompType() As String
    Dim RListRaceType() As String
    Dim RListNumSessions() As String
    Dim RListNumLines() As String
    Dim FullRaceListName() As String

    Dim AllSelected As Boolean
    Dim NoneSelected As Boolean

    ''' <summary>
    ''' FileType is stored here, before Load runs, because Load and everything it calls branch on
    ''' it.
    ''' </summary>
    Public Sub New(ByVal newFileType As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FileType = newFileType                             '1=Competitions, 2=RaceLists
    End Sub
    Private Sub frm_FileMaint_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ApplyLanguage()
        If tpAutoTest Then
            ' Under tpAutoTest an out-of-range mode stops the program at once rather than building
            ' an empty form.
            If FileType < 1 Or FileType > 3 Then
                MsgBox("Internal Error. FileType = " & FileType)
                End
            End If
        End If

        'Set the size of the form
        Me.WindowState = FormWindowState.Normal
        Me.Location = New System.Drawing.Point(10, 10)
        ' The form is placed at (10, 10) and made 20 pixels smaller than F0's client area in each
        ' direction.
        Me.Height = F0.ClientRectangle.Height - 20
        Me.Width = F0.ClientRectangle.Width - 20
        If tpAutoTest Then
            Me.Height = 700
        End If

        lbl_Heading.Location = New System.Drawing.Point(25, 25)
        lbl_Heading.Font = New Drawing.Font("Arial", 20, FontStyle.Bold Or FontStyle.Italic)
        lbl_TotNumFiles.Location = New System.Drawing.Point(200, lbl_Heading.Location.Y + lbl_Heading.Height + 10)
        lbl_TotNumFiles.Font = New Drawing.Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_NoFilesToDisplay.Location = New System.Drawing.Point(200, 200)
        lbl_NoFilesToDisplay.Font = New Drawing.Font("Arial", 14, FontStyle.Italic)

        ' True because no rows or buttons exist yet, so there is nothing to remove before the
        ' first build.
        ReSetFileList(True)

    End Sub
    Private Sub frm_FileMaint_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Puts focus on the heading so no checkbox or button starts focused.
        lbl_Heading.Focus()

    End Sub
    Private Sub ApplyLanguage()
        If FileType = 1 Then
            Me.Text = "Competition Maintenance"
            lbl_Heading.Text = "Delete Competitions"
            lbl_NoFilesToDisplay.Text = "There are no Competitions to display."
        ElseIf FileType = 2 Then
            Me.Text = "Race List Maintenance"
            lbl_Heading.Text = "Delete Race Lists"
            lbl_NoFilesToDisplay.Text = "There are no Race Lists to display."
        ElseIf FileType = 3 Then

        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the whole list from disk; called with False after a delete so the old controls are
    ''' removed first.
    ''' </summary>
    Private Sub ReSetFileList(ByVal FirstTime As Boolean)

        lbl_NoFilesToDisplay.Visible = False
        If Not (FirstTime) Then
            ' Must run before ReadAllFiles, because it loops over the old TotNumLines and the old
            ' control arrays.
            DeleteAllRows()
        End If

        ReadAllFiles()
        If TotNumLines > 0 Then

            ' Splitting comes before sorting because the sorts compare the split fields, not the
            ' raw file names.
            If FileType = 1 Then
                SplitAllCompNames()
            ElseIf FileType = 2 Then
                SplitAllRaceLists()
            ElseIf FileType = 3 Then
            End If

            If FileType = 1 Then
                SortAllComps()
            ElseIf FileType = 2 Then
                SortAllRaceLists(1)
            ElseIf FileType = 3 Then
            End If

            ' Rows are created before their text is assigned, and the text follows the sorted
            ' order, so row i always shows FileName(i).
            CreateAllRows()

            If FileType = 1 Then
                AssignAllComps()
            ElseIf FileType = 2 Then
                AssignAllRaceLists(1)
            ElseIf FileType = 3 Then
            End If

            ' Starts with nothing checked and both action buttons disabled.
            DeSelectAll()
        Else

            lbl_NoFilesToDisplay.Visible = True

        End If

    End Sub
    ''' <summary>
    ''' Each control is taken off the form before being disposed, then the two action buttons go the
    ''' same way.
    ''' </summary>
    Private Sub DeleteAllRows()

        Dim iRow As Integer
        For iRow = 1 To TotNumLines
            Me.Controls.Remove(tbox_FileName(iRow))
            Me.Controls.Remove(chbox_DelThisFile(iRow))
        Next iRow

        For iRow = 1 To TotNumLines
            tbox_FileName(iRow).Dispose()
            chbox_DelThisFile(iRow).Dispose()
        Next iRow

        Me.Controls.Remove(btn_DeleteLocal)
        btn_DeleteLocal.Dispose()
        Me.Controls.Remove(btn_DeSelectAll)
        btn_DeSelectAll.Dispose()

    End Sub
    ''' <summary>
    ''' Directory.GetFiles returns full paths of the folder's top level only, in a zero-based array;
    ''' they are copied one place up into FileName(1..n).
    ''' </summary>
    Private Sub ReadAllFiles()
        'TotNumLines is set to number of files read in.

        Dim FilesFolder As String
        If FileType = 1 Then
            FilesFolder = spCompFolder

        ElseIf FileType = 2 Then
            FilesFolder = spRaceListFolder

        ElseIf FileType = 3 Then

        End If

        Dim FullFileName() As String
        Try
            FullFileName = Directory.GetFiles(FilesFolder)
            TotNumLines = FullFileName.Length
        Catch ex As Exception
            ' On any failure the count becomes 0, so the form shows the no-files label instead of
            ' rows.
            TotNumLines = 0
            MsgBox("Could not read any files")
        End Try

        ' ReDim with an upper bound of n gives elements 0..n; with zero files only the unused
        ' element 0 exists.
        ReDim FileName(TotNumLines)
        Dim iComp As Integer
        For iComp = 1 To TotNumLines
            FileName(iComp) = FullFileName(iComp - 1)
        Next

        If FileType = 1 Then
            lbl_TotNumFiles.Text = "Total number of Competitions = " & TotNumLines
        ElseIf FileType = 2 Then
            lbl_TotNumFiles.Text = "Total number of Race Lists = " & TotNumLines
        ElseIf FileType = 3 Then

        End If

    End Sub
    ''' <summary>
    ''' Builds one text box and one checkbox per file, then the two action buttons above the first
    ''' row.
    ''' </summary>
    Private Sub CreateAllRows()

        ReDim tbox_FileName(TotNumLines), chbox_DelUploadedComp(TotNumLines), chbox_DelThisFile(TotNumLines)

        Dim Text As String
        If FileType = 1 Then
            Text = "Delete this Competition"
        ElseIf FileType = 2 Then
            Text = "Delete this Race List"
        ElseIf FileType = 3 Then

        End If

        Dim StartX As Integer
        Dim StartY As Integer = Me.StartY
        Dim iRow As Integer
        For iRow = 1 To TotNumLines
            StartX = MarginX
            ' Rows are spaced 35 pixels apart: with StartY 100, row 1 sits at Y 100, row 2 at 135,
            ' row 3 at 170.
            StartY = Me.StartY + iRow * (LineHeight + SpaceBetweenLines) - (LineHeight + SpaceBetweenLines)

            tbox_FileName(iRow) = New TextBox
            tbox_FileName(iRow).Width = TboxWidth
            tbox_FileName(iRow).TabStop = False
            tbox_FileName(iRow).ReadOnly = True
            tbox_FileName(iRow).BackColor = DefaultColor
            tbox_FileName(iRow).Location = New System.Drawing.Point(StartX, StartY)
            Me.Controls.Add(tbox_FileName(iRow))

            ' Checkbox X is 20 + 800 + 30 = 850, just right of the text box.
            StartX = StartX + tbox_FileName(1).Width + SpaceBetweenTboxAndChbox
            chbox_DelThisFile(iRow) = New CheckBox
            chbox_DelThisFile(iRow).Location = New System.Drawing.Point(StartX, StartY)
            chbox_DelThisFile(iRow).Text = Text
            If tpAutoTest Then
                chbox_DelThisFile(iRow).Text = iRow & " " & chbox_DelThisFile(iRow).Text
            End If
            ' The row index is stored as the checkbox Name so the shared CheckedChanged handler
            ' can find its row.
            chbox_DelThisFile(iRow).Name = iRow
            chbox_DelThisFile(iRow).AutoSize = True
            AddHandler chbox_DelThisFile(iRow).CheckedChanged, AddressOf Handler_chbox_DelThisFile_CheckedChanged
            Me.Controls.Add(chbox_DelThisFile(iRow))
        Next iRow

        If TotNumLines > 0 Then

            ' Delete button sits at (850, 60), above the checkbox column; Unselect All is 150
            ' pixels to its left at (700, 60).
            StartX = MarginX + tbox_FileName(1).Width + SpaceBetweenTboxAndChbox
            StartY = Me.StartY - 40
            btn_DeleteLocal = New Button
            btn_DeleteLocal.Location = New System.Drawing.Point(StartX, StartY)
            btn_DeleteLocal.Text = "Delete selected"
            btn_DeleteLocal.AutoSize = True
            AddHandler btn_DeleteLocal.Click, AddressOf Handler_btn_DeleteSelected_Click
            Me.Controls.Add(btn_DeleteLocal)

            StartX = StartX - 150
            StartY = Me.StartY - 40
            btn_DeSelectAll = New Button
            btn_DeSelectAll.Location = New System.Drawing.Point(StartX, StartY)
            btn_DeSelectAll.Text = "Unselect All"
            btn_DeSelectAll.AutoSize = True
            AddHandler btn_DeSelectAll.Click, AddressOf Handler_btn_DeSelectAll_Click
            Me.Controls.Add(btn_DeSelectAll)

        End If

    End Sub
    ''' <summary>
    ''' Unchecking raises CheckedChanged for every row that was checked, which restores its colour;
    ''' the buttons are then disabled directly.
    ''' </summary>
    Private Sub DeSelectAll()

        Dim iRow As Integer
        For iRow = 1 To TotNumLines
            chbox_DelThisFile(iRow).Checked = False
        Next iRow

        btn_DeleteLocal.Enabled = False
        btn_DeSelectAll.Enabled = False

    End Sub
    ''' <summary>
    ''' Four buttons in one column at X 1070, Y 100 to 250 in steps of 50, each re-sorting and
    ''' redisplaying the race lists by its own key.
    ''' </summary>
    Private Sub CreateSortButtons()

        btn_Sort1 = New Button
        btn_Sort1.Text = "Sort 1"
        btn_Sort1.Location = New Point(1070, 100)
        AddHandler btn_Sort1.Click, AddressOf Handler_btn_Sort1_Click
        Me.Controls.Add(btn_Sort1)

        btn_Sort2 = New Button
        btn_Sort2.Text = "Sort 2"
        btn_Sort2.Location = New Point(1070, 150)
        AddHandler btn_Sort2.Click, AddressOf Handler_btn_Sort2_Click
        Me.Controls.Add(btn_Sort2)

        btn_Sort3 = New Button
        btn_Sort3.Text = "Sort 3"
        btn_Sort3.Location = New Point(1070, 200)
        AddHandler btn_Sort3.Click, AddressOf Handler_btn_Sort3_Click
        Me.Controls.Add(btn_Sort3)

        btn_Sort4 = New Button
        btn_Sort4.Text = "Sort 4"
        btn_Sort4.Location = New Point(1070, 250)
        AddHandler btn_Sort4.Click, AddressOf Handler_btn_Sort4_Click
        Me.Controls.Add(btn_Sort4)

    End Sub
    ''' <summary>
    ''' Strips the folder from each path and hands the bare name to SplitCompFileName2 together with
    ''' this index's elements of the four field arrays.
    ''' </summary>
    Private Sub SplitAllCompNames()

        ReDim CompFileName(TotNumLines), CompID(TotNumLines), CompName(TotNumLines), CompPlace(TotNumLines), CompDate(TotNumLines)
        Dim iComp As Integer
        For iComp = 1 To TotNumLines
            CompFileName(iComp) = Path.GetFileName(FileName(iComp))
            SplitCompFileName2(CompFileName(iComp), CompID(iComp), CompName(iComp), CompPlace(iComp), CompDate(iComp))
        Next iComp

    End Sub
    Private Sub SplitAllRaceLists()

        ReDim RListCompType(TotNumLines)
        ReDim RListRaceType(TotNumLines)
        ReDim RListNumSessions(TotNumLines)
        ReDim RListNumLines(TotNumLines)
        ReDim FullRaceListName(TotNumLines)

        Dim iRaceList As Integer
        For iRaceList = 1 To TotNumLines
            Dim fi As New System.IO.FileInfo(FileName(iRaceList))

            ' Mid is 1-based: characters 1 and 2 are skipped, 3 and 4 are single-character fields,
            ' 5 to 7 and 8 to 13 are fixed-width fields, and the rest from 14 is the name; a short
            ' file name gives shorter or empty slices.
            RListCompType(iRaceList) = Mid(fi.Name, 3, 1)
            RListRaceType(iRaceList) = Mid(fi.Name, 4, 1)
            RListNumSessions(iRaceList) = Mid(fi.Name, 5, 3)
            RListNumLines(iRaceList) = Mid(fi.Name, 8, 6)
            FullRaceListName(iRaceList) = Mid(fi.Name, 14)
        Next iRaceList

    End Sub
    ''' <summary>
    ''' Keeps only the part of each file name from character 14 onward.
    ''' </summary>
    Private Sub SplitAllDraws()

        ReDim FullRaceListName(TotNumLines)
        Dim iDraw As Integer
        For iDraw = 1 To TotNumLines
            Dim fi As New System.IO.FileInfo(FileName(iDraw))

            FullRaceListName(iDraw) = Mid(fi.Name, 14)
        Next iDraw

    End Sub
    ''' <summary>
    ''' Bubble sort that repeats passes until one makes no swap; with one file the inner loop never
    ''' runs and the first pass ends it.
    ''' </summary>
    Private Sub SortAllComps()
        'Sort all competitions in order of competition name
        Dim NoChangesMade As Boolean
        Do While Not NoChangesMade
            NoChangesMade = True
            Dim iComp As Integer
            For iComp = 1 To TotNumLines - 1
                If CompName(iComp) > CompName(iComp + 1) Then
                    NoChangesMade = False

                    ' Every parallel array is swapped at the same index, FileName included, so a
                    ' checked row still deletes the file it shows.
                    SortString(FileName, iComp)
                    SortString(CompFileName, iComp)
                    SortString(CompName, iComp)
                    SortString(CompPlace, iComp)
                    SortString(CompDate, iComp)
                    SortString(CompID, iComp)

                End If
            Next iComp

        Loop

    End Sub
    Private Sub SortAllRaceLists(ByVal SortKey As Integer)
        'Sort all Race Lists in order of 
        ' SortKey = 1 = CompType      RListCompType(Ipos))
        '         = 2 =              RListRaceType(Ipos)
        '         = 3 =              RListNumSessions(Ipos)
        '         = 4 =              RListNumLines(Ipos)
        If tpAutoTest Then
            If SortKey < 1 Or SortKey > 4 Then
                End
            End If
        End If


        ' Copies the chosen field into one key array so a single comparison loop serves all four
        ' keys; iKey is swapped too so later comparisons see the moved values.
        Dim iKey() As String
        ReDim iKey(TotNumLines)
        Dim iRaceList As Integer
        If SortKey = 1 Then
            For iRaceList = 1 To TotNumLines
                iKey(iRaceList) = RListCompType(iRaceList)

            Next iRaceList

        ElseIf SortKey = 2 Then
            For iRaceList = 1 To TotNumLines
                iKey(iRaceList) = RListRaceType(iRaceList)
            Next iRaceList

        ElseIf SortKey = 3 Then
            For iRaceList = 1 To TotNumLines
                iKey(iRaceList) = RListNumSessions(iRaceList)
            Next iRaceList

        ElseIf SortKey = 4 Then
            For iRaceList = 1 To TotNumLines
                iKey(iRaceList) = RListNumLines(iRaceList)
            Next iRaceList

        End If

        Dim NoChangesMade As Boolean
        Do While Not NoChangesMade
            NoChangesMade = True
            For iRaceList = 1 To TotNumLines - 1
                ' Plain string comparison; for the fixed-width numeric slices this matches numeric
                ' order only when they are zero-padded to the same width, e.g. "009" before "010".
                If iKey(iRaceList) > iKey(iRaceList + 1) Then
                    NoChangesMade = False

                    SortString(iKey, iRaceList)
                    SortString(FileName, iRaceList)
                    SortString(RListCompType, iRaceList)
                    SortString(RListRaceType, iRaceList)
                    SortString(RListNumSessions, iRaceList)
                    SortString(RListNumLines, iRaceList)
                    SortString(FullRaceListName, iRaceList)
                End If
            Next iRaceList

        Loop

    End Sub
    Private Sub AssignAllComps()

        Dim iRow As Integer
        For iRow = 1 To TotNumLines
            tbox_FileName(iRow).Text = CompName(iRow) & " -- " & CompPlace(iRow) & " -- " & CompDate(iRow) & " - (" & CompID(iRow) & ")"
        Next iRow

    End Sub
    ''' <summary>
    ''' Puts the sort key first and rotates the other fields after it, e.g. key 3 shows sessions -
    ''' lines - name - comp type - race type.
    ''' </summary>
    Private Sub AssignAllRaceLists(ByVal SortKey As Integer)

        Dim iRow As Integer
        If SortKey = 1 Then
            For iRow = 1 To TotNumLines
                tbox_FileName(iRow).Text = RListCompType(iRow) & " - " & RListRaceType(iRow) & " - " & RListNumSessions(iRow) & " - " & RListNumLines(iRow) & " - " & FullRaceListName(iRow)

            Next iRow

        ElseIf SortKey = 2 Then
            For iRow = 1 To TotNumLines
                tbox_FileName(iRow).Text = RListRaceType(iRow) & " - " & RListNumSessions(iRow) & " - " & RListNumLines(iRow) & " - " & FullRaceListName(iRow) & " - " & RListCompType(iRow)

            Next iRow

        ElseIf SortKey = 3 Then
            For iRow = 1 To TotNumLines
                tbox_FileName(iRow).Text = RListNumSessions(iRow) & " - " & RListNumLines(iRow) & " - " & FullRaceListName(iRow) & " - " & RListCompType(iRow) & " - " & RListRaceType(iRow)

            Next iRow

        ElseIf SortKey = 4 Then
            For iRow = 1 To TotNumLines
                tbox_FileName(iRow).Text = RListNumLines(iRow) & " - " & FullRaceListName(iRow) & " - " & RListCompType(iRow) & " - " & RListRaceType(iRow) & " - " & RListNumSessions(iRow)

            Next iRow

        End If

    End Sub
    ''' <summary>
    ''' Sorting and redisplay must use the same key, or the text would not lead with the field the
    ''' rows are ordered by.
    ''' </summary>
    Private Sub Handler_btn_Sort1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SortAllRaceLists(1)
        AssignAllRaceLists(1)

    End Sub
    Private Sub Handler_btn_Sort2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SortAllRaceLists(2)
        AssignAllRaceLists(2)

    End Sub
    Private Sub Handler_btn_Sort3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SortAllRaceLists(3)
        AssignAllRaceLists(3)

    End Sub
    Private Sub Handler_btn_Sort4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        SortAllRaceLists(4)
        AssignAllRaceLists(4)

    End Sub
    ''' <summary>
    ''' Deletes the files of checked rows only after the user types yes in any letter case; Cancel
    ''' or other text falls through to clearing the checks.
    ''' </summary>
    Private Sub Handler_btn_DeleteSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim Text0 As String = "Du you want to delete the Competitions marked for deletion?" & vbCrLf & vbCrLf
        Dim Text1 As String = "If so write 'YES' in the text field below and press OK to delete the competitions."
        If InputBox(Text0 & Text1, "Deleting Competitions").ToLower = "yes" Then
            Dim iRow As Integer
            For iRow = 1 To TotNumLines
                If chbox_DelThisFile(iRow).Checked Then
                    Dim File As IO.FileInfo
                    Try
                        ' Each file is deleted in its own Try so one failure shows a message and
                        ' the loop goes on with the remaining rows.
                        File = New IO.FileInfo(FileName(iRow))
                    Catch exfile As Exception
                        MsgBox(exfile.Message)
                    End Try
                    Try
                        File.Delete()
                    Catch exdel As Exception
                        MsgBox(exdel.Message)
                    End Try
                End If
            Next iRow
            ' Re-reads the folder, so the rows, counts and labels reflect what remains on disk.
            ReSetFileList(False)
        Else
            Dim iRow As Integer
            ' Clearing the checks fires CheckedChanged, which resets colours and disables the
            ' buttons once none is checked.
            For iRow = 1 To TotNumLines
                chbox_DelThisFile(iRow).Checked = False
            Next iRow
        End If
    End Sub
    ''' <summary>
    ''' Colours the changed row, then rescans all rows so the action buttons are enabled whenever at
    ''' least one box is checked.
    ''' </summary>
    Private Sub Handler_chbox_DelThisFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Recovers the row index from the Name set in CreateAllRows.
        Dim iRow As Integer = CInt(CType(sender, System.Windows.Forms.CheckBox).Name)
        AllSelected = True
        NoneSelected = True
        If chbox_DelThisFile(iRow).Checked Then
            tbox_FileName(iRow).BackColor = SelectedColor
        Else
            tbox_FileName(iRow).BackColor = DefaultColor
        End If

        Dim jRow As Integer
        For jRow = 1 To TotNumLines
            If chbox_DelThisFile(jRow).Checked Then
                NoneSelected = False
            End If
            If Not (chbox_DelThisFile(jRow).Checked) Then
                AllSelected = False
            End If
        Next jRow

        If NoneSelected Then
            btn_DeleteLocal.Enabled = False
            btn_DeSelectAll.Enabled = False
        Else
            btn_DeleteLocal.Enabled = True
            btn_DeSelectAll.Enabled = True
        End If
        ' Keeps focus on the box just changed.
        chbox_DelThisFile(iRow).Focus()

    End Sub
    Private Sub Handler_btn_DeSelectAll_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        DeSelectAll()

    End Sub
    ''' <summary>
    ''' Swaps elements X and X+1 of the array; callers stop X at TotNumLines - 1 so X+1 stays in
    ''' range.
    ''' </summary>
    Private Sub SortString(ByRef Text() As String, ByVal X As Integer)
        Dim s As String = Text(X)
        Dim ss As String = Text(X + 1)
        Text(X) = ss
        Text(X + 1) = s
    End Sub
    ''' <summary>
    ''' Refreshes sp_NumSavedComps from GetTotNumSavedComps before closing, since files may have
    ''' been deleted here.
    ''' </summary>
    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click

        sp_NumSavedComps = GetTotNumSavedComps()
        Me.Close()

    End Sub
End Class
