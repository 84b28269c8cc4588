' Repairs competition files whose file-name parts or header lines are empty, and copies
' competition files between spCompFolder, a folder the user picks and GP_BackupFolder for import,
' export, backup and restore. Creating or opening a competition runs CloseComp, then
' PrepareCompPreActions, then a PrepareNewComp or PrepareExistingComp step, then
' PrepareCompPostActions once loading succeeds, and only then shows a screen. A successful open
' also moves the competition to the top of LUCs, which Create_LUC_MenuItems2 turns into numbered
' File menu items whose click handler reopens by index. Each screen is held in Frm(1, n) for n = 1
' to 8, and sp_ActiveFormNum records the screen in front so a repeated menu click does nothing.
Imports System.IO


Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

#Region "Verify and correct competition information"
    ''' <summary>
    ''' Compares the name, location and date held in each competition's file name with the copies
    ''' stored in the file's own lines. Where either side is empty it fills that side from the other
    ''' or from an "Unknown ..." default, then renames the file and its print folder and rewrites
    ''' the lines as needed. Problems with single files are shown only when tpAutoTest is set. Other
    ''' files are still processed, and one summary is shown at the end if anything was changed.
    ''' </summary>
    Private Sub VerifyCompFileNames()
        Dim CompID As String
        Dim CompChangesMade As Boolean = False
        Dim OldName() As String
        Dim CompFileOnlyName As String
        Dim Ch1oldName As String
        Dim Ch1NewName As String
        Dim Ch2oldName As String
        Dim Ch2NewName As String
        Dim OldLoc As String
        Dim NewLoc As String
        Dim OldDate As String
        Dim NewDate As String
        Dim NewName1Changed, NewName2Changed As Boolean
        Dim CompFiles() As String
        Dim CLoc As Integer
        Dim FormatOfFile As String
        Dim PrintFolderName As String

        Try
            ' A folder that cannot be read ends the whole check. An empty folder returns before
            ' any name is built.
            CompFiles = Directory.GetFiles(spCompFolder)
        Catch ex As Exception
            MsgBox("Unable to read any Competitions!")
            Return
        End Try
        CLoc = CompFiles.Length
        If CLoc = 0 Then Return
        ' This is the competition folder itself, because every file comes from spCompFolder.
        ' Renamed files therefore stay in the same folder.
        PrintFolderName = Path.GetDirectoryName(CompFiles(0))
        For j As Integer = 0 To CLoc - 1
            NewName1Changed = False
            NewName2Changed = False

            CompFileOnlyName = Path.GetFileName(CompFiles(j))
            OldName = File.ReadAllLines(CompFiles(j))    'Read all text in file into array of type String  

            ' An empty file has no format line to read, so it is left untouched.
            If OldName.Length = 0 Then
                Continue For
            End If

            ' The ByRef outputs hold the parts taken from the file name: the ID, the name, the
            ' location and the date. Only the last 21 characters of the ID part are kept, the same
            ' length ImportComp uses as the CompID prefix.
            SplitCompFileName2(CompFiles(j), CompID, Ch1oldName, OldLoc, OldDate)
            CompID = Strings.Right(CompID, 21)

            FormatOfFile = OldName(0)

            Select Case FormatOfFile
                Case "40", "41", "42"
                    Ch1NewName = OldName(3)
                    Ch2NewName = OldName(4)
                    NewLoc = OldName(5)
                    NewDate = OldName(6)
                Case "43", "44", "45", "451", "452", "460", "461"
                    Ch1NewName = OldName(4)
                    Ch2NewName = OldName(5)
                    NewLoc = OldName(6)
                    NewDate = OldName(7)
                Case Else
                    MsgBox("Error! Unknown file format (Sub VerifyCompFileNames)")
                    Continue For
            End Select

            'We need to verity Competition Name
            If Ch1oldName = "" Or OldLoc = "" Or OLDDate = "" Then
                NewName1Changed = True
                CompChangesMade = True
            End If
            If Ch2NewName = "" Or NewLoc = "" Or NewDate = "" Then
                NewName2Changed = True
                CompChangesMade = True
            End If

            If Ch1oldName = "" And Not Ch2NewName = "" Then Ch1oldName = Ch2NewName
            If OldLoc = "" And Not NewLoc = "" Then OldLoc = NewLoc
            If Ch2NewName = "" And Not Ch1oldName = "" Then Ch2NewName = Ch1oldName
            If NewLoc = "" And Not OldLoc = "" Then NewLoc = OldLoc

            If Ch1oldName = "" And Ch2NewName = "" Then
                Ch1oldName = "Unknown Name"
                Ch2NewName = "Unknown Name"
            End If
            If OldLoc = "" And NewLoc = "" Then
                OldLoc = "Unknown Location"
                NewLoc = "Unknown Location"
            End If
            ' The file-name date defaults to "20000101", while the date stored in the file
            ' defaults to "Unknown Date". The two sides are not copied from each other.
            If OLDDate = "" Then OLDDate = "20000101"
            If NewDate = "" Then NewDate = "Unknown Date"

            ' Puts the completed values back at the same positions they were read from, so OldName
            ' can be written out unchanged in every other line.
            If NewName1Changed Or NewName2Changed Then
                Select Case FormatOfFile
                    Case "40", "41", "42"
                        OldName(3) = Ch1NewName
                        OldName(4) = Ch2NewName
                        OldName(5) = NewLoc
                        OldName(6) = NewDate
                    Case "43", "44", "45", "451", "452", "460", "461"
                        OldName(4) = Ch1NewName
                        OldName(5) = Ch2NewName
                        OldName(6) = NewLoc
                        OldName(7) = NewDate
                    Case Else    'Not possible, else we would have gotten an Error
                        If tpAutoTest Then
                            MsgBox("Error! Unknown format")
                        End If
                End Select
            End If

            Dim NewCompFileName As String
            If NewName1Changed Then
                ' The rebuilt name keeps the 21-character ID and the ".dat" extension. Only the
                ' name, location and date parts change.
                NewCompFileName = CompID + sp_FileNameSeparator + Ch1oldName + sp_FileNameSeparator +
                                  OldLoc + sp_FileNameSeparator + OLDDate + ".dat"
            End If

            Dim CompHasChangedNameID As Boolean = False
            Dim NewCompFullFileName As String
            Dim OldCompFileName As String
            NewCompFullFileName = PrintFolderName + "\" + NewCompFileName
            OldCompFileName = CompFiles(j)

            Dim OldFile As FileInfo
            Dim NewFile As FileInfo
            If NewName1Changed Then
                CompHasChangedNameID = False
                OldFile = New FileInfo(OldCompFileName)
                NewFile = New FileInfo(NewCompFullFileName)
                ' Renames only when the target name is free and the source still exists.
                ' CompHasChangedNameID records success, and both the print-folder rename and the
                ' choice of which path to rewrite depend on it.
                If Not NewFile.Exists Then
                    If OldFile.Exists Then
                        Try
                            OldFile.MoveTo(NewCompFullFileName)
                            CompHasChangedNameID = True
                        Catch ex As Exception
                            If tpAutoTest = True Then
                                MsgBox("Rename of file with invalied competition name failed!" & vbCrLf & vbCrLf & ex.Message)
                            End If
                        End Try
                    Else
                        If tpAutoTest = True Then
                            MsgBox("Old competition file name does not exist!")
                        End If
                    End If
                Else
                    If tpAutoTest = True Then
                        MsgBox("New competition file name already exist!")
                    End If
                End If
                Dim OldFolder As DirectoryInfo
                Dim NewFolder As DirectoryInfo
                ' Print folders are named after the competition file name without its extension,
                ' so a renamed file needs its folder renamed too.
                OldFolder = New DirectoryInfo(GP_PrintFolder + Path.GetFileNameWithoutExtension(CompFileOnlyName))
                NewFolder = New DirectoryInfo(GP_PrintFolder + Path.GetFileNameWithoutExtension(NewCompFileName))
                ' The folder is moved only after the file itself was renamed, and only when the
                ' new folder name is free and the old folder exists.
                If CompHasChangedNameID = True Then    'If Competition file was rename then try to rename also Print folder
                    If Not NewFolder.Exists Then
                        If OldFolder.Exists Then
                            Try
                                OldFolder.MoveTo(GP_PrintFolder + Path.GetFileNameWithoutExtension(NewCompFileName))
                            Catch ex As Exception
                                If tpAutoTest = True Then
                                    MsgBox("Rename of Print Folder with invalied name failed!" & vbCrLf & vbCrLf & ex.Message)
                                End If
                            End Try
                        Else
                            If tpAutoTest = True Then
                                MsgBox("Old Print folder does not exist!")
                            End If
                        End If
                    Else
                        If tpAutoTest = True Then
                            MsgBox("New Print folder already exist!")
                        End If
                    End If
                End If
            End If

            If NewName2Changed Then
                Try
                    ' If the file was renamed, the repaired lines must go to the new path, because
                    ' the old path no longer exists. Otherwise they overwrite the file at its old
                    ' path.
                    If NewName1Changed Then
                        If CompHasChangedNameID Then
                            File.WriteAllLines(NewCompFullFileName, OldName)
                            Continue For
                        End If
                    End If
                    File.WriteAllLines(OldCompFileName, OldName)
                Catch ex As Exception
                    If tpAutoTest = True Then
                        MsgBox("Update of file with invalied competition info failed!" & vbCrLf & vbCrLf & ex.Message)
                    End If
                End Try
            End If
        Next

        ' One message covers all files, shown only if at least one file had an empty part on
        ' either side.
        If CompChangesMade Then
            Dim Header As String
            Dim P1 As String
            Dim P2 As String
            Dim P3 As String
            Dim P4 As String
            Header = "Competitions with invalid name"
            P1 = "Some competitions were found to have invalid name, location or date." & vbCrLf & vbCrLf
            P2 = "The invalid or missing information has been replaced with 'Unknown Name', 'Unknown Location' or 'Unknown Date'." & vbCrLf & vbCrLf
            P3 = "When any of these competitions is opened, you will from the competition screen have the option to rename the competition by correct the name, location or date and then save the changes." & vbCrLf & vbCrLf
            P4 = "The print folder for some of these competitions may no longer be available."
            MsgBox(P1 & P2 & P3 & P4, MsgBoxStyle.Information, Header)
        End If
    End Sub
#End Region
#Region "Open, create and close Stævne"
    Private Sub tsmi_File_DeleteComp_Click(sender As Object, e As EventArgs) Handles tsmi_DeleteFiles.Click
    End Sub
    ''' <summary>
    ''' Form 1 of frm_FileMaint is opened modally and disposed once it closes.
    ''' </summary>
    Private Sub DeleteCompetitionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_DeleteComps.Click
        Dim M As New frm_FileMaint(1)
        M.ShowDialog()
        M.Dispose()
    End Sub
    Private Sub DeleteRaceListsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_DeleteRaceLists.Click
        ' Same maintenance dialog as above, opened with mode 2.
        Dim M As New frm_FileMaint(2)
        M.ShowDialog()
        M.Dispose()
    End Sub
    Private Sub ImportCompetitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportCompetitionToolStripMenuItem.Click, tsmi_M1_Import.Click
        ' Clearing FileName stops the dialog from offering the last chosen file. The filter limits
        ' the choice to .dat files.
        ofd_ImportComp.FileName = ""
        ofd_ImportComp.Filter = "Competitions (*.dat)|*.dat"
        If ofd_ImportComp.ShowDialog() = Windows.Forms.DialogResult.OK Then ImportComp(ofd_ImportComp.FileName)
    End Sub
    ''' <summary>
    ''' Copies a competition file into spCompFolder under its own name. A competition of the same
    ''' CompID (the first part of the file name, by which xFindCompFileName finds it) already there
    ''' is not overwritten, nor joined by a second file.
    ''' </summary>
    Public Sub ImportComp(ByVal FromFile As String)
        Try
            ' The pattern matches any file in spCompFolder whose name starts with the same 21
            ' characters. Throwing here sends the clash to the same message as a failed copy.
            ' File.Copy itself also throws if a file of exactly that name already exists, because
            ' it does not overwrite.
            If Directory.GetFiles(spCompFolder, Strings.Left(Path.GetFileName(FromFile), 21) & "*").Length > 0 Then Throw New IOException("There is already a Competition with CompID = " & Strings.Left(Path.GetFileName(FromFile), 21))
            File.Copy(FromFile, spCompFolder & Path.GetFileName(FromFile))
        Catch ex As Exception
            MsgBox("The Competition could not be imported!" & vbCrLf & vbCrLf & ex.Message)
            Return
        End Try
        MsgBox("The Competition has been imported. Open it with 'File - Open Competition'.", MsgBoxStyle.Information, txtF00T230)
    End Sub
    Private Sub ExportCompetitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportCompetitionToolStripMenuItem.Click, tsmi_M1_Export.Click
        ' Only a competition that has been saved has a file to export.
        If sp_CompFileName = "" Or sp_CompNotYetSaved1stTime Then
            MsgBox("Open or save a Competition before exporting it.")
            Return
        End If
        fbd_ExportComp.SelectedPath = ""
        ' The separator is appended here because ExportComp joins the folder and the file name by
        ' plain concatenation.
        If fbd_ExportComp.ShowDialog() = Windows.Forms.DialogResult.OK Then ExportComp(fbd_ExportComp.SelectedPath & "\")
    End Sub
    ''' <summary>
    ''' Copies the open competition's file to ToFolder (ending with a separator), replacing an
    ''' earlier export of it.
    ''' </summary>
    Public Sub ExportComp(ByVal ToFolder As String)
        Try
            ' The source path relies on spCompFolder ending with a separator. Passing True lets a
            ' repeated export replace the earlier copy.
            File.Copy(spCompFolder & sp_CompFileName, ToFolder & sp_CompFileName, True)
        Catch ex As Exception
            MsgBox("The Competition could not be exported!" & vbCrLf & vbCrLf & ex.Message)
            Return
        End Try
        MsgBox("The Competition has been exported to " & ToFolder, MsgBoxStyle.Information, txtF00T229)
    End Sub
    ''' <summary>
    ''' Copies every competition file to GP_BackupFolder, replacing older copies of the same name.
    ''' </summary>
    Private Sub mnu_File_Backup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Backup.Click
        Dim NumFiles As Integer
        Try
            ' CreateDirectory does nothing if the folder already exists, so the first backup
            ' creates it and later backups reuse it.
            Directory.CreateDirectory(GP_BackupFolder)
            For Each CompFile As String In Directory.GetFiles(spCompFolder)
                ' A failure part-way stops the loop. Files already copied stay in the backup, but
                ' no count is reported.
                File.Copy(CompFile, GP_BackupFolder & Path.GetFileName(CompFile), True)
                NumFiles += 1
            Next
        Catch ex As Exception
            MsgBox("The Backup failed!" & vbCrLf & vbCrLf & ex.Message)
            Return
        End Try
        MsgBox(NumFiles & " Competitions have been copied to " & GP_BackupFolder, MsgBoxStyle.Information, txtF00T210)
    End Sub
    ''' <summary>
    ''' Lists the files in GP_BackupFolder as restore entries (numbered from 1) for frm_RST2, then
    ''' restores the ones marked there.
    ''' </summary>
    Private Sub mnu_File_Restore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Restore.Click
        Dim BackupFiles() As String
        Try
            ' A missing backup folder is reported here, before any restore state is touched.
            BackupFiles = Directory.GetFiles(GP_BackupFolder)
        Catch ex As Exception
            MsgBox("Unable to read the Backup folder " & GP_BackupFolder)
            Return
        End Try
        ' The fpvRst* fields are the shared state that frm_RST2 shows and marks, and that
        ' RestoreComps reads afterwards.
        fpvRstFileType = "Comp"
        fpvNumRstCompEntries = BackupFiles.Length
        ' Both arrays run from 0 to the file count, and index 0 is unused. For 3 backups, entries
        ' 1 to 3 hold the paths of BackupFiles(0) to BackupFiles(2). ReDim without Preserve resets
        ' every fpvRstThisCompEntry flag to False, so no entry starts out marked.
        ReDim fpvRstThisCompEntry(fpvNumRstCompEntries), fpvRstCompEntryName(fpvNumRstCompEntries)
        For i As Integer = 1 To fpvNumRstCompEntries
            fpvRstCompEntryName(i) = BackupFiles(i - 1)
        Next
        Dim RST As New frm_RST2
        RST.ShowDialog()
        RST.Dispose()
        ' Called whatever way the dialog closed. Only entries whose flag is True are copied.
        RestoreComps()
    End Sub
    ''' <summary>
    ''' Copies each entry marked in fpvRstThisCompEntry back into spCompFolder, replacing the
    ''' competition file of the same name.
    ''' </summary>
    Public Sub RestoreComps()
        ' Each failed copy gets its own message and the loop moves on to the next entry. The count
        ' message appears only if at least one file was restored.
        Dim NumFiles As Integer
        For i As Integer = 1 To fpvNumRstCompEntries
            If fpvRstThisCompEntry(i) Then
                Try
                    ' Overwrites the competition file of the same name in spCompFolder with the
                    ' backup copy.
                    File.Copy(fpvRstCompEntryName(i), spCompFolder & Path.GetFileName(fpvRstCompEntryName(i)), True)
                    NumFiles += 1
                Catch ex As Exception
                    MsgBox("Restore of " & Path.GetFileName(fpvRstCompEntryName(i)) & " failed!" & vbCrLf & vbCrLf & ex.Message)
                End Try
            End If
        Next
        If NumFiles > 0 Then MsgBox(NumFiles & " Competitions have been restored.", MsgBoxStyle.Information, txtF00T211)
    End Sub

    Private Sub TestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestToolStripMenuItem.Click
        ' Only sets the flag, which other code reads. Nothing here clears it.
        tpComfirmWhenFormsOpen = True
    End Sub

    Private Sub tsmi_Licence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_Licence.Click
        Dim frmLicence As New frm_Licence
        frmLicence.ShowDialog()
        frmLicence.Dispose()
    End Sub

    Private Sub frm_Start_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The open competition is closed first, which also writes the last-used file, before the
        ' logo lists are saved.
        CloseComp()

        If tpAutoTest Then
            ' In test mode the default logo pair is written to a fixed text file, replacing its
            ' previous contents.
            Using sw As New StreamWriter("D:\Temp\a a.txt", False)
                sw.WriteLine(DefaultLogos.Left)
                sw.WriteLine(DefaultLogos.Right)
            End Using
        End If

        ImportedLogos.SaveToFile()
    End Sub

    Private Sub tsmi_FileCloseComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_FileCloseComp.Click
        CloseComp()
    End Sub
    Private Sub mnu_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_File_Exit.Click, ExitToolStripMenuItem.Click
        Me.Close()
    End Sub
    Private Sub tsmi_FileCreateNewComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_FileCreateNewComp.Click
        CloseComp()
        ' PrepareCompPreActions allocates CC(1) again after CloseComp released it. PrepareNewComp
        ' then sets the new competition's settings, ID and file name. The competition form opens
        ' last.
        PrepareCompPreActions()

        PrepareNewComp()

        PrepareCompPostActions()

        Comp.ClearComp460x()

        OpenCompForm()
        ReSetUserInfo(False, "")
    End Sub

    Private Sub tsmi_File_OpenComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_File_OpenComp.Click
        Dim Res As DialogResult
        Dim SearchCompLoadSuccess As Boolean

        ' The chosen competition's CompID comes back in F7.AccessibleName and is passed to
        ' PrepareExistingComp.
        F7 = New frm_OpnComp
        F7.Text = "Open Competition"
        F7.WindowState = FormWindowState.Normal
        Res = F7.ShowDialog
        ' The open competition is closed only when the user confirms a choice. If loading then
        ' fails, no competition is open and the recent list is left as it was.
        If Res = Windows.Forms.DialogResult.OK Then
            CloseComp()
            PrepareCompPreActions()
            PrepareExistingComp(F7.AccessibleName, SearchCompLoadSuccess)
            If SearchCompLoadSuccess Then
                PrepareCompPostActions()
                OpenCompForm()
                Create_LUC_MenuItems2("InsertNewEntryAtTop")
                UpdateMainMenuItems9()
                ReSetUserInfo(False, "")
            End If
        End If
        F7.Dispose()
        F7 = Nothing
    End Sub
    Private Sub Handler_LUCMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim SearchCompLoadSuccess As Boolean
        Dim Omx As Integer
        Dim A As ToolStripItem

        A = sender

        ' Create_LUC_MenuItems2 gives each item its LUCs index as its Name, so the Name converts
        ' straight back to that index.
        Omx = CInt(A.Name)

        CloseComp()
        PrepareCompPreActions()
        ' Same sequence as opening through the Open dialog, but the CompID comes from the
        ' recent-list entry.
        PrepareExistingComp(LUCs(Omx).CompID, SearchCompLoadSuccess)
        If SearchCompLoadSuccess Then
            PrepareCompPostActions()
            OpenCompForm()
            Create_LUC_MenuItems2("InsertNewEntryAtTop")
            UpdateMainMenuItems9()
            ReSetUserInfo(False, "")
        End If

    End Sub

    ''' <summary>
    ''' Shows LUCs (index 1 = newest, index 0 unused) as items of the File menu above
    ''' tss_BeforeFileExit, each item's Name being its index. "InsertNewEntryAtTop" first puts the
    ''' open competition at index 1 and drops its older entry.
    ''' </summary>
    Public Sub Create_LUC_MenuItems2(ByVal Action As String)
        ' Counts include the unused entry at index 0, so adding stops once 6 entries exist, which
        ' leaves at most 5 visible recent competitions.
        Const MaxLUCs As Integer = 5
        Dim NewLUCs As New List(Of CompetitionData)
        Dim Entry As CompetitionData
        Dim Item As ToolStripMenuItem

        ' Entry starts as its default value and fills index 0, keeping the real entries 1-based.
        NewLUCs.Add(Entry)
        If Action = "InsertNewEntryAtTop" Then
            Entry.CompID = sp_CompID
            Entry.CompName = Comp.Name
            Entry.CompPlace = Comp.Location
            Entry.CompDate = Comp.Duration
            NewLUCs.Add(Entry)
        End If
        ' With an insert, the list already holds 2 entries, so up to 4 older entries follow. For
        ' example, old entries A, B, C, D, E with C reopened become C, A, B, D, E. The old C is
        ' skipped by its CompID, and E stays because the count is 5 when it is checked.
        For i As Integer = 1 To LUCs.Length - 1
            If NewLUCs.Count <= MaxLUCs And LUCs(i).CompID <> Entry.CompID Then NewLUCs.Add(LUCs(i))
        Next
        LUCs = NewLUCs.ToArray()

        ' Recent items are the only File menu items removed, recognised by their numeric Name. The
        ' loop walks backwards so that RemoveAt does not shift items still to be checked.
        For i As Integer = M0.DropDownItems.Count - 1 To 0 Step -1
            If IsNumeric(M0.DropDownItems(i).Name) Then M0.DropDownItems.RemoveAt(i)
        Next
        For i As Integer = 1 To LUCs.Length - 1
            Item = New ToolStripMenuItem(i & "  " & LUCs(i).CompName & ", " & LUCs(i).CompPlace & ", " & LUCs(i).CompDate)
            Item.Name = CStr(i)
            AddHandler Item.Click, AddressOf Handler_LUCMenuItem_Click
            ' Each item is inserted just before the separator, so items appear in index order,
            ' newest first, above it.
            M0.DropDownItems.Insert(M0.DropDownItems.IndexOf(tss_BeforeFileExit), Item)
        Next
    End Sub

    Private Sub CloseComp()
        ' The flag is set before the screens close. Only OpenCompForm clears it again.
        sp_CompIsClosing = True

        ' After the screens are closed, the competition data, the session state and the menus are
        ' reset, and then the last-used file is written.
        CloseAllForms()

        Comp.ClearComp460x()
        ResetSystemParameters()
        UpdateMainMenuItems9()

        WriteLastUsedCompFile()
    End Sub

    Private Sub CloseAllForms()
        Try
            ' Slots close in reverse order, 8 down to 1. Each Close has its own empty Try, so an
            ' empty slot or a failed close does not stop the remaining slots from closing.
            Frm(1, 8).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 7).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 6).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 5).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 4).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 3).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 2).Close()
        Catch ex As Exception
        End Try
        Try
            Frm(1, 1).Close()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ResetSystemParameters()
        ' Zero means no screen is in front, so the next Open*Form call always acts.
        sp_ActiveFormNum = 0
        sp_CompNotYetSaved1stTime = False
        sp_CompChangesName = False
        sp_CompID = Nothing
        sp_CompFileName = Nothing
        sp_CompDisplayName = Nothing
        spFullPrintFolderName = Nothing
        spPaperFontSizeCompNameReduced = 0
        ' These per-screen flag arrays are sized by sp_TotNumFormsInSlot and come back with all
        ' entries False. Their old contents are discarded.
        ReDim sp_FormIsSaved(sp_TotNumFormsInSlot)
        ReDim sp_FormHasMandentoryData(1, sp_TotNumFormsInSlot)
        ReDim sp_FormIsLoading(sp_TotNumFormsInSlot)
        ReDim CC(1)
    End Sub

    Private Sub PrepareCompPreActions()
        ' Rebuilds CC(1) with fixed-size inner arrays, which must exist before a new or loaded
        ' competition is filled in.
        ReDim CC(1)
        ReDim CC(1).NumRaces(6)
        ReDim CC(1).Races(6, 14)
        ReDim CC(1).TB_Race(3)
        ReDim CC(1).AfinalOnly(6, 14)
        ReDim CC(1).SwapRacesInThisSession(6)
    End Sub
    Private Sub PrepareNewComp()
        Dim CompDate As String
        Dim LocalCompName As String
        Dim CompLocation As String
        sp_CompNotYetSaved1stTime = True
        Comp.Type = GP_CompType
        Comp.NumSessions = GP_NumSes
        Comp.NumSemiFinals = GP_NumSemiFinales
        ' Comp.NumFinals is set only when GP_NumSemiFinales is 0 or 1. Any other value leaves it
        ' as it was.
        If GP_NumSemiFinales = 0 Then
            Comp.NumFinals = GP_NumFinales
        ElseIf GP_NumSemiFinales = 1 Then
            Comp.NumFinals = 1
        End If

        LocalCompName = "New Competition"
        CompLocation = "Place Not Set"
        CompDate = "Date Not Set"

        ' The new file name is built from the new ID and the three placeholder parts, joined by
        ' sp_FileNameSeparator. This is the same order in which VerifyCompFileNames reads and
        ' rebuilds names.
        sp_CompID = CreateCompID()
        sp_CompFileName = sp_CompID + sp_FileNameSeparator + LocalCompName + sp_FileNameSeparator + CompLocation +
                          sp_FileNameSeparator + CompDate

        sp_CompDisplayName = LocalCompName
        Comp.Name = LocalCompName

        Comp.UseMultiLguPrints = False         'Flase = "Der vil ikke være flere Hold, Lande, Klubber, Individuelle osv.

        spPaperFontSizeCompNameReduced = 0        'Initialize to zero. Value maybe changed when saved or printed

    End Sub
    Private Sub PrepareExistingComp(ByVal compID As String, ByRef readCompFileSuccess As Boolean)
        'For read/create/load Comp
        sp_CompNotYetSaved1stTime = False
        sp_CompChangesName = False

        sp_CompID = compID
        ' The file name is looked up from the CompID, so the name, location and date parts of the
        ' file name are not needed to open it.
        sp_CompFileName = xFindCompFileName(sp_CompID)
        Comp.UseMultiLguPrints = False         'Flase = "Der vil ikke være flere Hold, Lande, Klubber, Individuelle osv. i denne Konkurrence"

        xReadCompFile(sp_CompFileName, CC(1), readCompFileSuccess)

        ' On a failed read the caller sees readCompFileSuccess = False. The display name and print
        ' folder set below are then left unset.
        If readCompFileSuccess = False Then
            Return
        End If

        ' The reduced font size for the competition name on paper has a floor of 20. For example,
        ' a computed size of 14 is raised to 20.
        spPaperFontSizeCompNameReduced = FontSizeToUse(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True, Nothing)
        If spPaperFontSizeCompNameReduced < 20 Then
            spPaperFontSizeCompNameReduced = 20
        End If

        sp_CompDisplayName = Comp.Name + ", " + Comp.Location + ", " + Comp.Duration
        ' The print folder path ends with a separator, so printouts can be joined to it directly.
        spFullPrintFolderName = GP_PrintFolder + FindFileName(sp_CompFileName, True) + "\"
    End Sub
    Private Sub PrepareCompPostActions()
        'Actions which starts after the Comp has been loaded

        Select Case Comp.Type
            Case "Ind"
                F0.M3.Text = txtComT031
            Case "Pair"
                F0.M3.Text = txtComT032
            Case "Team"
                F0.M3.Text = txtComT033
        End Select
    End Sub

#End Region

#Region "Menu Actions"
    Private Sub tsmi_Competition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M1.Click
        OpenCompForm()
    End Sub
    Private Sub M2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M2.Click
        OpenRaceForm()
    End Sub
    Private Sub M3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M3.Click
        OpenTPIForm()
    End Sub
    Private Sub M4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M4.Click
        OpenDrawForm()
    End Sub
    Private Sub M5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M5.Click
        OpenOSSForm()
    End Sub
    Private Sub M6_Signs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M6_Signs.Click
        OpenLabelForm()
    End Sub

    Private Sub tsmi_M6_AP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M6_AP.Click
        OpenAPForm()
    End Sub
    Private Sub tsmi_M6_AR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmi_M6_AR.Click
        OpenARForm()
    End Sub

    ''' <summary>
    ''' Every printout whose data the open competition has, into its print folder: each screen is
    ''' opened as its menu item opens it and prints as its own print buttons do.
    ''' </summary>
    Private Sub AllPrintoutsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPrintoutsToolStripMenuItem.Click
        ' Each block opens its screen the way its menu item does, then casts the Frm slot that the
        ' Open call just filled and triggers that screen's print actions. A block runs only when
        ' its menu is enabled or its form's saved and mandatory-data flags are set.
        If M4.Enabled Then
            OpenRaceForm()
            CType(Frm(1, 2), frm_Race).PrintRaces(False)
            CType(Frm(1, 2), frm_Race).btn_PrintEquipment.PerformClick()
        End If
        If Comp.FormIsSaved(frm.C) AndAlso Comp.FormHasMandentoryData(1, frm.C) Then
            OpenTPIForm()
            With CType(Frm(1, 3), frm_TPI)
                .btn_PrintShort.PerformClick()
                .btn_PrintPDFLong.PerformClick()
                .btn_PrtParents.PerformClick()
                .btn_PrtAddInfo.PerformClick()
                If Comp.UseRiderStartNumbers Then .btn_PrintStartList.PerformClick()
                .btn_PrintMasterList.PerformClick()
            End With
        End If
        If Comp.FormIsSaved(frm.D) AndAlso Comp.FormHasMandentoryData(1, frm.D) Then
            OpenDrawForm()
            CType(Frm(1, 4), frm_Draw).PrintDrawOld(False)
        End If
        If M5.Enabled Then
            OpenOSSForm()
            With CType(Frm(1, 5), frm_OSS)
                .btn_PrintPSSAll.PerformClick()
                .btn_PrintAddInfoSessions.PerformClick()
                .btn_PrintAddInfoSemiFinals.PerformClick()
                .btn_PrintAddInfoFinals.PerformClick()
                ' Session results are printed once for each session from 1 to SesPreResCreated,
                ' followed by a combined "All" printout when at least one session exists.
                For S As Integer = 1 To Comp.SesPreResCreated
                    .PrintSessionResults4(False, CStr(S), False, Comp.UseNationalFlags)
                Next
                If Comp.SesPreResCreated > 0 Then .PrintSessionResults4(False, "All", False, Comp.UseNationalFlags)
                .btn_PrintAllResultsPDF.PerformClick()
                .btn_PrintIndividualEndResults.PerformClick()
            End With
        End If
        If tsmi_M6_Signs.Enabled AndAlso Comp.FormHasMandentoryData(1, frm.C) Then
            OpenLabelForm()
            CType(Frm(1, 6), frm_Label).PrintSigns(False)
        End If
        ' Slots 7 and 8 both hold frm_Worker, so the same three buttons print both worker lists.
        If Comp.FormIsSaved(7) Then
            OpenAPForm()
            With CType(Frm(1, 7), frm_Worker)
                .btn_PrintSes.PerformClick()
                .btn_PrintSF.PerformClick()
                .btn_PrintFin.PerformClick()
            End With
        End If
        If Comp.FormIsSaved(8) Then
            OpenARForm()
            With CType(Frm(1, 8), frm_Worker)
                .btn_PrintSes.PerformClick()
                .btn_PrintSF.PerformClick()
                .btn_PrintFin.PerformClick()
            End With
        End If
        MsgBox("All printouts of this competition have been printed to " & spFullPrintFolderName)
    End Sub

    Private Sub OpenCompForm()
        Dim FormNum As Integer

        FormNum = 1

        ' A screen already in front is left alone. Opening the competition screen is also what
        ' clears sp_CompIsClosing after CloseComp.
        If FormNum = sp_ActiveFormNum Then
            Exit Sub
        End If

        sp_CompIsClosing = False
        sp_ActiveFormNum = FormNum

        ' The first open creates the screen as an MDI child of F0, marks it as loading before
        ' Show, and stores its slot number in AccessibleDescription. Later opens bring the
        ' existing screen to the front with panel rebuilding suppressed.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Comp
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).AccessibleName = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub OpenRaceForm()
        Dim FormNum As Integer

        FormNum = 2

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern as OpenCompForm, for slot 2, without touching sp_CompIsClosing.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Race
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).AccessibleName = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If

    End Sub
    Private Sub OpenTPIForm()
        Dim FormNum As Integer

        FormNum = 3

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern for slot 3. Only the description is set here, not AccessibleName.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_TPI
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub OpenDrawForm()
        Dim FormNum As Integer

        FormNum = 4

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern for slot 4.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Draw
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub OpenOSSForm()
        Dim FormNum As Integer

        FormNum = 5

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern for slot 5.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_OSS
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub OpenLabelForm()
        Dim FormNum As Integer

        FormNum = 6

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern for slot 6, except that this screen is maximized before it is first shown.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Label
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub OpenAPForm()
        Dim FormNum As Integer

        FormNum = 7

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Slots 7 and 8 create the same frm_Worker type. The slot number stored in
        ' AccessibleDescription is what tells the two screens apart.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Worker
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub OpenARForm()
        Dim FormNum As Integer

        FormNum = 8

        If FormNum = sp_ActiveFormNum Then
            Return
        End If

        sp_ActiveFormNum = FormNum

        ' Same pattern for slot 8, the second frm_Worker screen.
        If Frm(1, FormNum) Is Nothing Then
            sp_FormIsLoading(FormNum) = True
            Frm(1, FormNum) = New frm_Worker
            Frm(1, FormNum).MdiParent = F0
            Frm(1, FormNum).AccessibleDescription = CStr(FormNum)
            Frm(1, FormNum).Show()
        Else
            If tpAutoTest Then
                spDumpWhenBroughtToFront = True
            End If
            spSuppressRebuildOfPanels = True
            Frm(1, FormNum).BringToFront()
            Frm(1, FormNum).WindowState = FormWindowState.Maximized
        End If
    End Sub


#End Region
End Class
