' Migrates an older version's data files on disk to the newer layout, or deletes them, and records
' each step in a text log. The Load handler opens the log writer that every step shares. The
' Convert and Delete buttons each run a fixed sequence of private steps, and each step writes a
' banner, a start line, per-file lines and a finish line to that writer. Both buttons, like
' Cancel, end by setting DialogResult and calling CloseForm, which closes the log and then the
' form. The log is open from Load until CloseForm, so no step may run before Load or after
' CloseForm.
Imports System.IO

Public Class frm_Conv34
    Dim MyDocumentsFolder As String ' Filename for logfile
    ''' <summary>
    ''' Log writer shared by every step method; it stays open for the form's lifetime and is closed
    ''' only in CloseForm.
    ''' </summary>
    Dim LogFileW As StreamWriter

    Private Sub frm_Conv34_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tbox_Output.ReadOnly = True
        tbox_Output.TabStop = False
        tbox_Output.BackColor = Color.White
        ' Despite its name, MyDocumentsFolder holds the full path of the log file inside the
        ' user's Documents folder, not a folder.
        MyDocumentsFolder = (Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)) & "\SyveVel v3 - v4 convertion log.txt"
        ' File.CreateText replaces any existing log, so each time the form loads, the log starts
        ' empty.
        LogFileW = File.CreateText(MyDocumentsFolder)
        LogFileW.WriteLine("Starting convertion: " & Now)
    End Sub

    ''' <summary>
    ''' Conversion path: competitions are moved aside, race lists renamed, equipment and race files
    ''' renamed, GP.dat updated, and LUCs.dat removed, in that order, all logged to the same writer.
    ''' </summary>
    Private Sub btn_Convert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Convert.Click
        Process_Competitions("Conv")
        Convert_RaceLists()
        Convert_EquipmentLists()
        Convert_Races()
        Convert_GPdat("Convert")
        Delete_LUC()

        ' Both buttons are disabled so that neither sequence can start again on files already
        ' moved or deleted before the form closes.
        btn_Convert.Enabled = False
        btn_Delete.Enabled = False

        Dim Answer As Integer
        Dim Line1 As String
        Dim Line2 As String
        Line1 = "Your old data has now been converted and added to the new V4 database. " & _
                "You may later delete any unvanted Competitions, Racelists and Draws."
        Line2 = "Press OK and start using SyveVel v4."
        Answer = MsgBox(Line1 & vbNewLine & vbNewLine & Line2)

        ' DialogResult is set before CloseForm so that the form closes with the OK outcome; the
        ' MsgBox answer is not used.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call CloseForm()
    End Sub

    ''' <summary>
    ''' Deletion path: same shape as the conversion, but it also clears the draw folder, deletes
    ''' rather than renames, and resets GP.dat to default values instead of keeping its contents.
    ''' </summary>
    Private Sub btn_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Delete.Click
        Process_Competitions("Del")
        Delete_Draws()
        Delete_RaceLists()
        Delete_EquipmentLists()
        Delete_Races()
        Convert_GPdat("Delete")
        Delete_LUC()

        btn_Convert.Enabled = False
        btn_Delete.Enabled = False

        Dim Answer As Integer
        Dim Line1 As String
        Dim Line2 As String
        Line1 = "Your old data has now been deleted and you now have a new V4 database containing the default data."
        Line2 = "Press OK and start using SyveVel v4."
        Answer = MsgBox(Line1 & vbNewLine & vbNewLine & Line2)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Call CloseForm()

    End Sub

    ''' <summary>
    ''' Cancel changes no data files, but it still goes through CloseForm so that the log opened in
    ''' Load is closed.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Dim Answer As Integer
        Dim Line1, Line2, Line3, Line4 As String
        Line1 = "You have chosen not to convert or delete your old v3.x database at this time."
        Line2 = "You can not run SyveVel v4 before you have either converted or deleted the old v3.x database."
        Line3 = "You may restart SyveVel later and then convert or delete your existing v3.x database."
        Line4 = "Press OK to end SyveVel v4."
        Answer = MsgBox(Line1 & vbNewLine & vbNewLine & Line2 & vbNewLine & vbNewLine & Line3 & vbNewLine & vbNewLine & Line4)

        ' Cancel is the only outcome that leaves the old files untouched.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Call CloseForm()
    End Sub

    ''' <summary>
    ''' Moves ("Conv") or deletes ("Del") every competition file whose name does not start with
    ''' "Comp"; files starting with "Comp" stay in spCompFolder either way.
    ''' </summary>
    Private Sub Process_Competitions(ByVal Action As String)
        ' The number after the asterisks tags the step in the log; other steps use 2, 3 and 4.
        LogFileW.WriteLine("*************************************************************************************" & " " & "1")
        Select Case Action
            Case "Conv"
                LogFileW.WriteLine("Starting Converting Old Competitions")
            Case "Del"
                LogFileW.WriteLine("Starting Deleting Old Competitions")
        End Select

        Dim CompFileList() As String
        Dim CompCount As Integer
        Dim OverflowFiles As Boolean
        Dim i As Integer

        Dim ConvCompFolder As String
        ' Target folder for moved competitions, named with the current time parts joined without
        ' zero padding or separators, so each run gets its own folder under C:\.
        ConvCompFolder = "C:\SyveVel_Competitions_v3x_(" & Now.Year & Now.Month & Now.Day & Now.Hour & Now.Minute & Now.Second & ")\"
        Dim FileCount As Integer
        FileCount = 0

        ' ReturnFileList fills CompFileList and CompCount; the loops below read entries 1 to
        ' CompCount, so the list is used as 1-based.
        Call M3.ReturnFileList(spCompFolder, "*", CompFileList, CompCount, OverflowFiles)

        For i = 1 To CompCount
            ' Names are reduced to bare file names without the extension, because the move and
            ' delete calls rebuild full paths by adding the folder and ".dat".
            CompFileList(i) = FindFileName(CompFileList(i), True)
        Next

        For i = 1 To CompCount
            Select Case Action
                Case "Conv"
                    ' CreateDirectory does nothing when the folder already exists, so calling it
                    ' for each file is harmless; the folder is created as soon as the list has at
                    ' least one entry, even if every file starts with "Comp".
                    System.IO.Directory.CreateDirectory(ConvCompFolder)
                    If Not Strings.Left(CompFileList(i), 4) = "Comp" Then
                        FileCount += 1
                        LogFileW.WriteLine("Moving <" & CompFileList(i) & ">")
                        Call M3.MoveOneFile(spCompFolder & CompFileList(i) & ".dat", ConvCompFolder & CompFileList(i) & ".dat")
                    End If

                Case "Del"
                    If Not Strings.Left(CompFileList(i), 4) = "Comp" Then
                        FileCount += 1
                        LogFileW.WriteLine("Deleting <" & CompFileList(i) & ">")
                        Call M3.DeleteOneFile(spCompFolder & CompFileList(i) & ".dat")
                    End If
                ' Any Action other than "Conv" or "Del" shows this message once for each listed
                ' file and processes nothing.
                Case Else
                    MsgBox("Invalid value")
            End Select
        Next i

        ' FileCount counts only files actually moved or deleted, so a folder holding only "Comp"
        ' files also logs this line.
        If FileCount = 0 Then
            LogFileW.WriteLine("No Competition files processed.")
        End If

        Select Case Action
            Case "Conv"
                LogFileW.WriteLine("Finished Converting Old Competitions" & vbNewLine)
            Case "Del"
                LogFileW.WriteLine("Finished Deleting Old Competitions" & vbNewLine)
        End Select
    End Sub

    ''' <summary>
    ''' Deletes every file in the top level of spDrawsFolder except those whose names begin with the
    ''' 23-character prefix checked below; subfolders are not searched.
    ''' </summary>
    Private Sub Delete_Draws()
        Dim error_found As Boolean = False

        LogFileW.WriteLine("*************************************************************************************" & " " & "4")
        LogFileW.WriteLine("Starting Deleting old Draw Files")

        Dim FullFileName As String
        Dim FullFileNames As String() = New String() {}
        ' If GetFiles throws, FullFileNames stays the empty array, so the loop below does nothing
        ' and only the error flag records the failure.
        Try
            FullFileNames = _
                IO.Directory.GetFiles(spDrawsFolder, "*", IO.SearchOption.TopDirectoryOnly)
        Catch ex As Exception
            error_found = True
        End Try

        For Each FullFileName In FullFileNames
            'check to ensure this is a file, and not a sub-directory
            Try
                If IO.File.Exists(FullFileName) Then
                    ' Files starting with "SyveVel Best Known Draw" (23 characters) are kept.
                    If Not Strings.Left(FindFileName(FullFileName, False), 23) = "SyveVel Best Known Draw" Then
                        ' The file is deleted before the log line is written, so a failed delete
                        ' is never logged by name; it only sets error_found.
                        IO.File.Delete(FullFileName)
                        LogFileW.WriteLine("Deleting " & FindFileName(FullFileName, False))
                    End If
                End If
            Catch ex2 As Exception
                error_found = True
            End Try
        Next

        If Not error_found Then
            LogFileW.WriteLine("Finnished Deleting old Draw Files, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Deleting old Draw Files, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Renames every v3 race list file from the nested Group\Meeting\Type folders into the top of
    ''' spRaceListFolder under a coded name, then removes the emptied folders.
    ''' </summary>
    Private Sub Convert_RaceLists()
        LogFileW.WriteLine("*************************************************************************************" & " " & "2")
        LogFileW.WriteLine("Starting Converting Racelists")

        Dim ErrorsFound As Boolean = False
        'Convert racelists

        Dim RLFolder As String = spRaceListFolder
        Dim GrpsString As String = "Team,Pair,Ind"
        Dim Grps() As String = GrpsString.Split(",")
        Dim MeetingsString As String = "10,11,12,20,21,22,30,31,32,40,41,42"
        Dim Meetings() As String = MeetingsString.Split(",")
        Dim TypesString As String = "Dom,Int,Cust,Pony"
        Dim Types() As String = TypesString.Split(",")
        Dim FileList() As String
        Dim ListCount As Integer
        Dim ConnectedFile As String
        Dim WsList, LsList As Integer
        Dim InStreamRaceList As StreamReader

        Dim DatalistR As String
        Dim RLLoaded As Boolean
        Dim NewFileName1 As String
        Dim NewFileName2 As String = ""
        Dim RLLRow As Integer

        ' The three lists give 3 × 12 × 4 = 144 possible Group\Meeting\Type folders; folders that
        ' do not exist are skipped.
        For Each gg As String In Grps
            For Each mm As String In Meetings
                For Each tt As String In Types
                    If Directory.Exists(RLFolder & gg & "\" & mm & "\" & tt) Then
                        FileList = IO.Directory.GetFiles(RLFolder & gg & "\" & mm & "\" & tt)
                        For ListCount = 0 To FileList.Length - 1
                            ConnectedFile = FindFileName(FileList(ListCount), True)
                            ' The sample file "Example Race List" is deleted rather than
                            ' converted.
                            If Not ConnectedFile = "Example Race List" Then
                                ' The prefix is "RL" plus the first letters of group and type plus
                                ' the meeting code split by "0"; e.g. gg "Pair", tt "Cust", mm
                                ' "21" gives "RLPC201", always 7 characters.
                                NewFileName1 = "RL" & Strings.Left(gg, 1) & Strings.Left(tt, 1) & Strings.Left(mm, 1) & "0" & Strings.Right(mm, 1)
                                Try
                                    InStreamRaceList = File.OpenText(FileList(ListCount))
                                    RLLoaded = True
                                Catch
                                    MsgBox("RaceList File could not be opend!!")
                                    RLLoaded = False
                                    NewFileName2 = ""
                                    ErrorsFound = True
                                End Try
                                If RLLoaded Then
                                    ' The first line of the file is read and discarded; only the
                                    ' second line, which holds the two counts, is used.
                                    DatalistR = InStreamRaceList.ReadLine
                                    DatalistR = InStreamRaceList.ReadLine
                                    ' Only the first and last characters of the second line are
                                    ' used, so each count must be a single digit 0 to 9; e.g. a
                                    ' line "3 4" gives 3 info lines and 4 heat lines.
                                    WsList = CInt(Strings.Left(DatalistR, 1))           'Number of Configurable Info lines
                                    LsList = CInt(Strings.Right(DatalistR, 1))          'Number of Heat lines
                                    NewFileName2 = ""
                                    ' Each following line must hold an integer 0 to 15, which
                                    ' ConvertToHex turns into one character; e.g. lines "10", "3"
                                    ' and "7" append "A37".
                                    For RLLRow = 1 To WsList
                                        NewFileName2 = NewFileName2 & ConvertToHex(InStreamRaceList.ReadLine())
                                    Next RLLRow
                                    For RLLRow = 1 To LsList
                                        NewFileName2 = NewFileName2 & ConvertToHex(InStreamRaceList.ReadLine())
                                    Next
                                End If

                                Try
                                    InStreamRaceList.Close()
                                Catch
                                    MsgBox("RaceList File could not be closed!!")
                                    ErrorsFound = True
                                End Try

                                ' Prefix and digits are padded with underscores and cut to 13
                                ' characters, which leaves 6 characters after the 7-character
                                ' prefix; e.g. "RLPC201" plus "A37" gives "RLPC201A37___", then
                                ' the old name and ".dat" are added.
                                NewFileName1 = Strings.Left((NewFileName1 & NewFileName2 & "______"), 13) & ConnectedFile & ".dat"

                                LogFileW.WriteLine("Renaming " & FindFileName(FileList(ListCount), False) & " --> " & NewFileName1)
                                ' The renamed file goes directly into spRaceListFolder, leaving
                                ' its Group\Meeting\Type folder empty for the deletions below.
                                IO.File.Move(FileList(ListCount), RLFolder & NewFileName1)
                            Else
                                LogFileW.WriteLine("Deleting " & FindFileName(FileList(ListCount), False))
                                Call M3.DeleteOneFile(FileList(ListCount))
                            End If
                        Next
                        ' Folders are removed innermost first, type, then meeting, then group,
                        ' because Directory.Delete without the recursive flag removes only an
                        ' empty folder.
                        LogFileW.WriteLine("Deleting Folder Racelists\" & gg & "\" & mm & "\" & tt)
                        IO.Directory.Delete(RLFolder & gg & "\" & mm & "\" & tt)
                    End If
                Next
                If Directory.Exists(RLFolder & gg & "\" & mm) Then
                    LogFileW.WriteLine("Deleting Folder Racelists\" & gg & "\" & mm)
                    IO.Directory.Delete(RLFolder & gg & "\" & mm)
                End If
            Next mm
            If Directory.Exists(RLFolder & gg) Then
                LogFileW.WriteLine("Deleting Folder Racelists\" & gg)
                IO.Directory.Delete(RLFolder & gg)
            End If
        Next gg
        If Not ErrorsFound Then
            LogFileW.WriteLine("Finnished Converting Racelists, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Converting Racelists, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Maps the integer text 0 to 15 to a single hexadecimal digit; e.g. "12" gives "C" and "5"
    ''' gives "5".
    ''' </summary>
    Function ConvertToHex(ByVal Number As String) As String
        ' For 0 to 9 the input text is returned unchanged rather than re-formatted.
        If CInt(Number) >= 0 And CInt(Number) <= 9 Then ConvertToHex = Number
        If CInt(Number) = 10 Then ConvertToHex = "A"
        If CInt(Number) = 11 Then ConvertToHex = "B"
        If CInt(Number) = 12 Then ConvertToHex = "C"
        If CInt(Number) = 13 Then ConvertToHex = "D"
        If CInt(Number) = 14 Then ConvertToHex = "E"
        If CInt(Number) = 15 Then ConvertToHex = "F"
    End Function

    ''' <summary>
    ''' Walks the same 144 Group\Meeting\Type folders as Convert_RaceLists but deletes every file,
    ''' the example list included, then removes the folders innermost first.
    ''' </summary>
    Private Sub Delete_RaceLists()
        LogFileW.WriteLine("*************************************************************************************" & " " & "2")
        LogFileW.WriteLine("Starting Deleting Racelists")

        Dim GrpsString As String = "Team,Pair,Ind"
        Dim Grps() As String = GrpsString.Split(",")
        Dim MeetingsString As String = "10,11,12,20,21,22,30,31,32,40,41,42"
        Dim Meetings() As String = MeetingsString.Split(",")
        Dim TypesString As String = "Dom,Int,Cust,Pony"
        Dim Types() As String = TypesString.Split(",")
        Dim FileList() As String
        Dim ListCount As Integer
        Dim FileCount As Integer = 0

        For Each gg As String In Grps
            For Each mm As String In Meetings
                For Each tt As String In Types
                    If Directory.Exists(spRaceListFolder & gg & "\" & mm & "\" & tt) Then
                        FileList = IO.Directory.GetFiles(spRaceListFolder & gg & "\" & mm & "\" & tt)
                        For ListCount = 0 To FileList.Length - 1
                            FileCount += 1
                            LogFileW.WriteLine("Deleting " & FindFileName(FileList(ListCount), False))
                            Call M3.DeleteOneFile(FileList(ListCount))
                        Next
                        FileCount += 1
                        LogFileW.WriteLine("Deleting Folder Racelists\" & gg & "\" & mm & "\" & tt)
                        IO.Directory.Delete(spRaceListFolder & gg & "\" & mm & "\" & tt)
                    End If
                Next
                FileCount += 1
                If Directory.Exists(spRaceListFolder & gg & "\" & mm) Then
                    LogFileW.WriteLine("Deleting Folder Racelists\" & gg & "\" & mm)
                    IO.Directory.Delete(spRaceListFolder & gg & "\" & mm)
                End If
            Next mm
            FileCount += 1
            If Directory.Exists(spRaceListFolder & gg) Then
                LogFileW.WriteLine("Deleting Folder Racelists\" & gg)
                IO.Directory.Delete(spRaceListFolder & gg)
            End If
        Next gg
        LogFileW.WriteLine("Finnished Deleting Racelists." & vbNewLine)
    End Sub

    ''' <summary>
    ''' Renames each of the nine old Equipment_*.dat files in spEquipmentFolder to its Equ_*.dat
    ''' name, logging each rename and keeping one error flag for the whole step.
    ''' </summary>
    Private Sub Convert_EquipmentLists()
        Dim ErrorsFound As Boolean = False

        LogFileW.WriteLine("*************************************************************************************" & " " & "3")
        LogFileW.WriteLine("Starting Converting old Equipment Files")

        Dim OldFile, NewFile As String

        'Individual = Dom  & Ind_Pony
        OldFile = spEquipmentFolder & "Equipment_Ind_Pony.dat"
        NewFile = spEquipmentFolder & "Equ_Ind_Pony.dat"
        ' File.Move does not overwrite, so when the old file is present any existing file with the
        ' new name is deleted first. A failure only sets ErrorsFound, and the remaining files are
        ' still processed.
        Try
            ' VB's And evaluates both Exists calls; a file already holding the new name is deleted
            ' only when the old file is also present, so an existing new-format file is kept when
            ' there is nothing to replace it.
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            ' If the old file is absent, File.Move throws after the "Renaming" line has already
            ' been logged, so the missing file shows up only as ERRORS in the finish line.
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Individual = Int  & Ind_Cust
        OldFile = spEquipmentFolder & "Equipment_Ind_Cust.dat"
        NewFile = spEquipmentFolder & "Equ_Ind_Cust.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  & Pair_Pony
        OldFile = spEquipmentFolder & "Equipment_Pair_Pony.dat"
        NewFile = spEquipmentFolder & "Equ_Pair_Pony.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Int  & Pair_Cust
        OldFile = spEquipmentFolder & "Equipment_Pair_Cust.dat"
        NewFile = spEquipmentFolder & "Equ_Pair_Cust.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  & Team_Pony
        OldFile = spEquipmentFolder & "Equipment_Team_Pony.dat"
        NewFile = spEquipmentFolder & "Equ_Team_Pony.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Int  & Team_Cust
        OldFile = spEquipmentFolder & "Equipment_Team_Cust.dat"
        NewFile = spEquipmentFolder & "Equ_Team_Cust.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Individal = Dom & Ind_Dom
        OldFile = spEquipmentFolder & "Equipment_Ind_ID.dat"
        ' The old "_ID" files take the "_Dom" suffix in their new names, unlike the Pony and Cust
        ' files, which keep their suffix.
        NewFile = spEquipmentFolder & "Equ_Ind_Dom.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom & Pair_Dom
        OldFile = spEquipmentFolder & "Equipment_Pair_ID.dat"
        NewFile = spEquipmentFolder & "Equ_Pair_Dom.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom & Team_Dom
        OldFile = spEquipmentFolder & "Equipment_Team_ID.dat"
        NewFile = spEquipmentFolder & "Equ_Team_Dom.dat"
        Try
            If IO.File.Exists(NewFile) And IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(NewFile, False))
                IO.File.Delete(NewFile)
            End If
            LogFileW.WriteLine("Renaming " & FindFileName(OldFile, False) & " to " & FindFileName(NewFile, False))
            IO.File.Move(OldFile, NewFile)
        Catch
            ErrorsFound = True
        End Try

        If Not ErrorsFound Then
            LogFileW.WriteLine("Finnished Converting old Equipment Files, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Converting old Equipment Files, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the same nine old Equipment_*.dat files that Convert_EquipmentLists renames; absent
    ''' files are skipped without counting as errors, and Equ_*.dat files are not touched.
    ''' </summary>
    Private Sub Delete_EquipmentLists()
        Dim ErrorsFound As Boolean = False

        LogFileW.WriteLine("*************************************************************************************" & " " & "3")
        LogFileW.WriteLine("Starting Deleting old Equipment Files")

        Dim OldFile As String

        OldFile = spEquipmentFolder & "Equipment_Ind_ID.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Individual = Dom  & Ind_Pony
        OldFile = spEquipmentFolder & "Equipment_Ind_Pony.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Individual = Int  & Ind_Cust
        OldFile = spEquipmentFolder & "Equipment_Ind_Cust.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  
        OldFile = spEquipmentFolder & "Equipment_Pair_ID.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  & Pair_Pony
        OldFile = spEquipmentFolder & "Equipment_Pair_Pony.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Int  & Pair_Cust
        OldFile = spEquipmentFolder & "Equipment_Pair_Cust.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  
        OldFile = spEquipmentFolder & "Equipment_Team_ID.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Dom  & Team_Pony
        OldFile = spEquipmentFolder & "Equipment_Team_Pony.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        'Team = Int  & Team_Cust
        OldFile = spEquipmentFolder & "Equipment_Team_Cust.dat"
        Try
            If IO.File.Exists(OldFile) Then
                LogFileW.WriteLine("Deleting " & FindFileName(OldFile, False))
                IO.File.Delete(OldFile)
            End If
        Catch
            ErrorsFound = True
        End Try

        If Not ErrorsFound Then
            LogFileW.WriteLine("Finnished Deleting old Equipment Files, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Deleting old Equipment Files, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Renames every top-level file in spRacesFolder whose name contains "_ORG_" to a name starting
    ''' with "Races_", replacing any file that already has that name.
    ''' </summary>
    Private Sub Convert_Races()
        Dim error_found As Boolean = False

        LogFileW.WriteLine("*************************************************************************************" & " " & "4")
        LogFileW.WriteLine("Starting Converting old Races Files")

        Dim OldRaceFile As String
        Dim NewRaceFile As String
        Dim FullFileName As String
        Dim FullFileNames As String() = New String() {}

        Try
            FullFileNames = _
                IO.Directory.GetFiles(spRacesFolder, "*_ORG_*", IO.SearchOption.TopDirectoryOnly)
        Catch ex As Exception
            error_found = True
        End Try

        For Each FullFileName In FullFileNames
            OldRaceFile = FullFileName
            ' Mid from position 11 drops the first 10 characters of the name, extension kept; e.g.
            ' "Races_ORG_Heat1.dat" becomes "Races_Heat1.dat".
            NewRaceFile = spRacesFolder & "Races_" & Mid(FindFileName(FullFileName, False), 11)
            Try
                ' File.Move does not overwrite, so an existing target is deleted first; any
                ' failure only sets error_found and the loop goes on with the next file.
                If IO.File.Exists(NewRaceFile) Then
                    LogFileW.WriteLine("Deleting " & FindFileName(NewRaceFile, False))
                    IO.File.Delete(NewRaceFile)
                End If
                LogFileW.WriteLine("Renaming " & FindFileName(OldRaceFile, False) & " to " & FindFileName(NewRaceFile, False))
                IO.File.Move(OldRaceFile, NewRaceFile)
            Catch ex2 As Exception
                error_found = True
            End Try
        Next

        If Not error_found Then
            LogFileW.WriteLine("Finnished Converting old Races Files, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Converting old Races Files, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the same "_ORG_" race files that Convert_Races would rename; each file's name is
    ''' logged only after its delete succeeds.
    ''' </summary>
    Private Sub Delete_Races()
        Dim error_found As Boolean = False

        LogFileW.WriteLine("*************************************************************************************" & " " & "4")
        LogFileW.WriteLine("Starting Deleting old Races Files")

        Dim FullFileName As String
        Dim FullFileNames As String() = New String() {}

        Try
            FullFileNames = _
                IO.Directory.GetFiles(spRacesFolder, "*_ORG_*", IO.SearchOption.TopDirectoryOnly)
        Catch ex As Exception
            error_found = True
        End Try

        For Each FullFileName In FullFileNames
            Try
                If IO.File.Exists(FullFileName) Then
                    IO.File.Delete(FullFileName)
                    LogFileW.WriteLine("Deleting " & FindFileName(FullFileName, False))
                End If
            Catch ex2 As Exception
                error_found = True
            End Try
        Next

        If Not error_found Then
            LogFileW.WriteLine("Finnished Deleting old Races Files, No errors" & vbNewLine)
        Else
            LogFileW.WriteLine("Finnished Deleting old Races Files, ERRORS occured!!" & vbNewLine)
        End If
    End Sub

    ''' <summary>
    ''' Rewrites GP.dat through xGP: "Convert" keeps the stored settings and changes two fields,
    ''' while "Delete" sets a fixed group of fields to the _FD values without reading the file
    ''' first.
    ''' </summary>
    Private Sub Convert_GPdat(ByVal Action As String)
        Dim error_found As Boolean = False
        Dim write_error_found As Boolean = False
        Select Case Action
            Case "Convert"
                ' The stored settings are loaded into xGP so that the write below keeps them,
                ' apart from RaceType and spFtpPwdVisible.
                Call M3.xReadGP("GP.dat", xGP, error_found)
                xGP.RaceType = GP_RaceType_FD
                xGP.spFtpPwdVisible = spFtpPwdVisible_FD
                Call M3.xWriteGP("GP.dat", xGP, write_error_found)
            Case "Delete"
                ' Fields of xGP not assigned in this branch keep whatever value xGP already held
                ' in memory when it is written.
                xGP.PrintFolder = GP_PrintFolder_FD
                xGP.BackupFolder = GP_BackupFolder_FD
                xGP.DrawQuality = GP_DrawQuality_FD
                xGP.DrawValidationType = GP_DrawValidationType_FD
                xGP.CompLength = GP_CompLength_FD
                xGP.CompType = GP_CompType_FD
                xGP.NumSes = GP_NumSes_FD
                xGP.NumFinales = GP_NumFinales_FD
                xGP.NumPreferedLines = GP_NumPreferedLanes_FD
                xGP.MaxNumLines = GP_MaxNumLines_FD
                xGP.NumRacesSes = GP_NumRacesSes_FD
                xGP.NumRacesFin = GP_NumRacesFin_FD
                xGP.RaceType = GP_RaceType_FD
                ' LanguageChoise is set to 1 and DefaultLanguageFile is cleared directly, without
                ' _FD values.
                xGP.LanguageChoise = 1
                xGP.DefaultLanguageFile = ""
                xGP.PaperType = GP_PaperType_FD
                xGP.spFtpPublicPath = spFtpPublicPath_FD
                xGP.spFtpSite = spFtpSite_FD
                xGP.spFtpPwdVisible = spFtpPwdVisible_FD
                xGP.spFtpEnableSsl = spFtpEnableSsl_FD
                xGP.spFtpUsePassive = spFtpUsePassive_FD
                xGP.spFtpUseBinary = spFtpUseBinary_FD
                xGP.spFtpKeepAlive = spFtpKeepAlive_FD
                xGP.spFtpTimeout = spFtpTimeout_FD
                xGP.Country = GP_Country_FD
                Call M3.xWriteGP("GP.dat", xGP, write_error_found)
            Case Else
                ' Any Action other than "Convert" or "Delete" shows this message and leaves GP.dat
                ' unchanged.
                MsgBox("Invalid value")
        End Select
    End Sub

    ''' <summary>
    ''' Last step of both the Convert and Delete paths; it removes LUCs.dat from spSystemFolder and
    ''' writes nothing to the log.
    ''' </summary>
    Private Sub Delete_LUC()
        Call M3.DeleteOneFile(spSystemFolder & "LUCs.dat")
    End Sub

    ''' <summary>
    ''' The log writer is closed before the form, so CloseForm must be the last call in each handler
    ''' that writes to LogFileW.
    ''' </summary>
    Private Sub CloseForm()
        LogFileW.Close()
        Me.Close()
    End Sub

End Class
