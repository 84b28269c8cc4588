' Fills the unit detail form from the competition store `Comp` for one unit id, shows that unit's
' national flag images, and imports registration forms from a folder into `Comp`. On the display
' side, PopulateIndPairTeam copies unit, trainer, per-rider, arena party and assistant referee
' values into the textbox fields and arrays below, then calls AttachTheNationalFlag to load PNG
' flags. On the import side, Read_Ind_RegForms lists a folder's files and hands each one to a
' format reader that fills the shared `RF` object. It then copies `RF` into a newly allocated unit
' and appends file paths to numbered `ErrorString` buckets. The readers report back through ByRef
' flags, so those flags and `RF` are reset before every file.
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds whichever flag bitmap was loaded or drawn most recently; it is reassigned for every
    ''' flag, so it does not stay tied to either picture box.
    ''' </summary>
    Dim BitMapNationalFlag As System.Drawing.Bitmap ' so that national flags can be displayed in the form
#Region "Declarations"
    ''' <summary>
    ''' Single-value fields for the unit and its trainer; PopulateIndPairTeam writes them and reads
    ''' nothing back.
    ''' </summary>
    Dim tbox2_UnitName, _
    tbox2_UnitClub, _
    tbox2_UnitColor, _
    tbox2_UnitPhone, _
    tbox2_UnitEmail, _
    tbox2_TrainerName, _
    tbox2_TrainerClub, _
    tbox2_TrainerLicence, _
    tbox2_TrainerAge, _
    tbox2_TrainerPhone, _
    tbox2_TrainerEmail, _
    tbox2_AddInfo As TextBox
    ''' <summary>
    ''' Arrays used from index 1 up: the rider, pony, parent and groom arrays by rider number, the
    ''' arena party, assistant referee and flag arrays by slot 1 or 2; index 0 is never touched
    ''' here.
    ''' </summary>
    Dim tbox2_RiderStartNum(), _
    tbox2_RiderName(), _
    tbox2_RiderClub(), _
    tbox2_RiderLicence(), _
    tbox2_RiderAge(), _
    tbox2_RiderPhone(), _
    tbox2_RiderEmail(), _
    tbox2_RiderHeight(), _
    tbox2_RiderWeight(), _
    tbox2_PonyName(), _
    tbox2_PonyLicence(), _
    tbox2_PonyAge(), _
    tbox2_PonySex(), _
    tbox2_PonyHeight(), _
    tbox2_PonyOwner(), _
    tbox2_ParentName(), _
    tbox2_ParentPhone(), _
    tbox2_ParentEmail(), _
    tbox2_GroomName(), _
    tbox2_GroomPhone(), _
    tbox2_GroomEmail(), _
    tbox2_ArenaPartyName(), _
    tbox2_ArenaPartyClub(), _
    tbox2_AssRefName(), _
    tbox2_AssRefClub(), _
    tbox2_AssRefLevel(), _
    tbox2_AssRefAge(), _
    tbox2_NationalFlag() As TextBox
    Dim lbl2_UnitName, _
    lbl2_UnitClub, _
    lbl2_UnitColor, _
    lbl2_UnitPhone, _
    lbl2_UnitEmail, _
    lbl2_Trainer, _
    lbl2_TrainerName, _
    lbl2_TrainerClub, _
    lbl2_TrainerLicence, _
    lbl2_TrainerAge, _
    lbl2_TrainerPhone, _
    lbl2_TrainerEmail, _
    lbl2_Riders, _
    lbl2_RiderStartNum, _
    lbl2_RiderName, _
    lbl2_RiderClub, _
    lbl2_RiderLicence, _
    lbl2_RiderAge, _
    lbl2_RiderPhone, _
    lbl2_RiderEmail, _
    lbl2_RiderHeight, _
    lbl2_RiderWeight, _
    lbl2_Ponies, _
    lbl2_PonyName, _
    lbl2_PonyLicence, _
    lbl2_PonyAge, _
    lbl2_PonySex, _
    lbl2_PonyHeight, _
    lbl2_PonyOwner, _
    lbl2_Parents, _
    lbl2_ParentName, _
    lbl2_ParentPhone, _
    lbl2_ParentEmail, _
    lbl2_Grooms, _
    lbl2_GroomName, _
    lbl2_GroomPhone, _
    lbl2_GroomEmail, _
    lbl2_ArenaParty, _
    lbl2_ArenaPartyName, _
    lbl2_ArenaPartyClub, _
    lbl2_AssRef, _
    lbl2_AssRefName, _
    lbl2_AssRefClub, _
    lbl2_AssRefLevel, _
    lbl2_AssRefAge As Label
#End Region
#Region "TPI Populate"
    ''' <summary>
    ''' Nothing is cleared first, so any control this routine does not write keeps its earlier text.
    ''' The four per-rider loops run to Comp.NumRidersInUnit, so those arrays must reach at least
    ''' that index.
    ''' </summary>
    Private Sub PopulateIndPairTeam(ByVal uid As String)
        ' With no units in the competition the controls are left as they were.
        If Comp.TotNumTPIs() < 1 Then Exit Sub
        Dim i As Integer, j As Integer, k As Integer, m As Integer, n As Integer, p As Integer
        tbox2_UnitName.Text = Comp.UnitName(uid)
        tbox2_UnitColor.Text = Comp.RidingColor(uid)
        tbox2_UnitClub.Text = Comp.UnitClub(uid)
        tbox2_UnitPhone.Text = Comp.UnitPhone(uid)
        tbox2_UnitEmail.Text = Comp.UnitEmail(uid)
        tbox2_TrainerName.Text = Comp.TrainerName(uid)
        tbox2_TrainerClub.Text = Comp.TrainerClub(uid)
        tbox2_TrainerLicence.Text = Comp.TrainerLicence(uid)
        tbox2_TrainerAge.Text = Comp.TrainerAge(uid)
        tbox2_TrainerPhone.Text = Comp.TrainerPhone(uid)
        tbox2_TrainerEmail.Text = Comp.TrainerEmail(uid)

        ' With NumRidersInUnit = 2 this fills elements 1 and 2 of each rider array; the pony,
        ' parent and groom loops below use the same bound.
        For i = 1 To Comp.NumRidersInUnit()
            tbox2_RiderStartNum(i).Text = Comp.RiderStartNumber(uid, i)
            tbox2_RiderName(i).Text = Comp.RiderName(uid, i)
            tbox2_RiderClub(i).Text = Comp.RiderClub(uid, i)
            tbox2_RiderLicence(i).Text = Comp.RiderLicence(uid, i)
            tbox2_RiderAge(i).Text = Comp.RiderAge(uid, i)
            tbox2_RiderPhone(i).Text = Comp.RiderPhone(uid, i)
            tbox2_RiderEmail(i).Text = Comp.RiderEmail(uid, i)
            tbox2_RiderHeight(i).Text = Comp.RiderHeight(uid, i)
            tbox2_RiderWeight(i).Text = Comp.RiderWeight(uid, i)
        Next i
        For j = 1 To Comp.NumRidersInUnit()
            tbox2_PonyName(j).Text = Comp.PonyName(uid, j)
            tbox2_PonyLicence(j).Text = Comp.PonyLicence(uid, j)
            tbox2_PonyAge(j).Text = Comp.PonyAge(uid, j)
            tbox2_PonyHeight(j).Text = Comp.PonyHeight(uid, j)
            tbox2_PonySex(j).Text = Comp.PonySex(uid, j)
            tbox2_PonyOwner(j).Text = Comp.PonyOwner(uid, j)
        Next j
        For k = 1 To Comp.NumRidersInUnit()
            tbox2_ParentName(k).Text = Comp.GuardianName(uid, k)
            tbox2_ParentPhone(k).Text = Comp.GuardianPhone(uid, k)
            tbox2_ParentEmail(k).Text = Comp.GuardianEmail(uid, k)
        Next k
        For m = 1 To Comp.NumRidersInUnit()
            tbox2_GroomName(m).Text = Comp.GroomName(uid, m)
            tbox2_GroomPhone(m).Text = Comp.GroomPhone(uid, m)
            tbox2_GroomEmail(m).Text = Comp.GroomEmail(uid, m)
        Next m
        ' Arena party and assistant referee always have two slots, whatever the rider count.
        For n = 1 To 2
            tbox2_ArenaPartyName(n).Text = Comp.ArenaPartyName(uid, n)
            tbox2_ArenaPartyClub(n).Text = Comp.ArenaPartyClub(uid, n)
        Next n
        For p = 1 To 2
            tbox2_AssRefName(p).Text = Comp.AssRefName(uid, p)
            tbox2_AssRefClub(p).Text = Comp.AssRefClub(uid, p)
            tbox2_AssRefLevel(p).Text = Comp.AssRefLevel(uid, p)
            tbox2_AssRefAge(p).Text = Comp.AssRefAge(uid, p)
        Next p
        ' The import stores AddInfo after passing it through LineFeedToBells; RetrieveCRLFs is
        ' applied here on the way back to the textbox.
        tbox2_AddInfo.Text = RetrieveCRLFs(Comp.AddInfo(uid))

        ' The second nationality box is written only for "Pair"; for other types it keeps its
        ' previous text.
        tbox2_NationalFlag(1).Text = Comp.Nationality(uid, 1)
        If Comp.Type = "Pair" Then tbox2_NationalFlag(2).Text = Comp.Nationality(uid, 2)
        ' Flag images are set after the nationality textboxes, from the same Comp.Nationality
        ' values.
        AttachTheNationalFlag(uid)
    End Sub
    ''' <summary>
    ''' Does nothing unless Comp.UseNationalFlags is set. The path is plain concatenation: folder +
    ''' nationality with spaces turned into underscores + ".png". For example, "New Zealand" becomes
    ''' folder + "New_Zealand.png", so spNationalFlagsFolder must end with a path separator. An
    ''' empty nationality clears the picture instead of loading a file.
    ''' </summary>
    Private Sub AttachTheNationalFlag(ByVal uid As String)
        If Comp.UseNationalFlags Then
            Try
                ' All three types do the same for slot 1; any other Type value leaves picture 1
                ' unchanged.
                Select Case Comp.Type
                    Case "Ind"
                        If Comp.Nationality(uid, 1) <> "" Then
                            BitMapNationalFlag = _
                            New Bitmap(spNationalFlagsFolder + Replace(Comp.Nationality(uid, 1), " ", "_") + ".png")
                            pbox2_NationalFlag(1).Image = BitMapNationalFlag
                        Else
                            pbox2_NationalFlag(1).Image = Nothing
                        End If
                    Case "Pair"
                        If Comp.Nationality(uid, 1) <> "" Then
                            BitMapNationalFlag = _
                            New Bitmap(spNationalFlagsFolder + Replace(Comp.Nationality(uid, 1), " ", "_") + ".png")
                            pbox2_NationalFlag(1).Image = BitMapNationalFlag
                        Else
                            pbox2_NationalFlag(1).Image = Nothing
                        End If
                    Case "Team"
                        If Comp.Nationality(uid, 1) <> "" Then
                            BitMapNationalFlag = _
                            New Bitmap(spNationalFlagsFolder + Replace(Comp.Nationality(uid, 1), " ", "_") + ".png")
                            pbox2_NationalFlag(1).Image = BitMapNationalFlag
                        Else
                            pbox2_NationalFlag(1).Image = Nothing
                        End If
                End Select
            Catch ex As Exception
                ' Any failure to load, such as a missing or unreadable PNG, is replaced by a
                ' bitmap the size of picture box 1 with the words "No Flag Found!" drawn on it.
                BitMapNationalFlag = New Bitmap(pbox2_NationalFlag(1).Width, pbox2_NationalFlag(1).Height)
                Dim g As Graphics = Graphics.FromImage(BitMapNationalFlag)
                Dim f As Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
                TextRenderer.DrawText(g, "No Flag Found!", f, New Point(0, 20), Color.Black)
                pbox2_NationalFlag(1).Image = BitMapNationalFlag
                g.Dispose()
            End Try
            ' Slot 2 has its own Try, so a failed slot 1 load does not stop slot 2 from being set.
            Try
                If Comp.Type = "Pair" Then
                    If Comp.Nationality(uid, 2) <> "" Then
                        BitMapNationalFlag = New Bitmap(spNationalFlagsFolder + Replace(Comp.Nationality(uid, 2), " ", "_") + ".png")
                        pbox2_NationalFlag(2).Image = BitMapNationalFlag
                    Else
                        pbox2_NationalFlag(2).Image = Nothing
                    End If
                End If
            Catch ex As Exception
                ' The placeholder for slot 2 takes its size from picture box 1, so both boxes are
                ' expected to match in size.
                BitMapNationalFlag = New Bitmap(pbox2_NationalFlag(1).Width, pbox2_NationalFlag(1).Height)
                Dim g As Graphics = Graphics.FromImage(BitMapNationalFlag)
                Dim f As Font = New Font("Microsoft Sans Serif", 12, FontStyle.Bold Or FontStyle.Italic)
                TextRenderer.DrawText(g, "No Flag Found!", f, New Point(0, 20), Color.Black)
                pbox2_NationalFlag(2).Image = BitMapNationalFlag
                g.Dispose()
            End Try

        End If
    End Sub
#End Region
#Region "Edit and delete routines"
    Private Sub DeleteDisplayedTPI()
    End Sub
#End Region
#Region "Read Forms"
    ''' <summary>
    ''' `ErrorString` must have at least 8 elements, because indices 1, 4, 5 and 7 are used. Each
    ''' entry is appended with a leading vbCrLf, so earlier contents are kept. Bucket 1 receives
    ''' subfolders, 4 unsupported extensions, 5 files that failed to read, and 7 files the reader
    ''' flagged through AddedAnItem.
    ''' </summary>
    Private Sub Read_Ind_RegForms(ByVal FolderToUse As String, ByRef ErrorString() As String)
        ' for both Individual and Pair competitions
        ' ErrorsString(1)   ' Folders within the selected folder

        Dim File() As String
        Dim Folder() As String
        Dim f As Integer
        Dim AddedAnItem, OtherUnit, ReadError, AddItemError, NotRegForm As Boolean
        Dim NumFiles As Integer
        Dim y As Integer
        Dim IsSaved As Boolean
        Dim NewUnitID As String
        Dim pw As PleaseWait

        ReadError = False
        AddItemError = False
        AddedAnItem = False
        IsSaved = False
        OtherUnit = False

        ' Directory.GetFiles is zero-based; the shift below moves paths to File(1..NumFiles) so
        ' the loop can run from 1. With 3 files, ReDim makes 4 elements and the copies go 2→3,
        ' 1→2, 0→1, leaving File(0) empty.
        File = System.IO.Directory.GetFiles(FolderToUse)
        NumFiles = File.Length
        ReDim Preserve File(NumFiles)
        For y = NumFiles To 1 Step -1
            File(y) = File(y - 1)
        Next y
        File(0) = ""
        ' Subfolders are not searched; their paths are only listed in ErrorString(1).
        Folder = System.IO.Directory.GetDirectories(FolderToUse)
        If Folder.Length > 0 Then
            For f = 1 To Folder.Length
                ErrorString(1) = ErrorString(1) + vbCrLf + Folder(f - 1)
            Next f
        End If
        ' The wait window stays open for the whole file loop and is closed after it.
        pw = New PleaseWait
        pw.Show()
        For f = 1 To NumFiles
            ' This is a different approach.  I will scan all the files and change all reading routines to the
            ' same format
            RF.ClearAll()
            ' RF has just been cleared and every flag is reset, so values from the previous file
            ' cannot carry over into this one.
            AddedAnItem = False
            ReadError = False
            NotRegForm = False
            AddItemError = False
            OtherUnit = False

            ' Spreadsheet extensions (xls, xlsx, ods) and gprf each go to their own reader; any
            ' other file is only listed in ErrorString(4) and skipped.
            Select Case FindFileExtention(File(f))
                Case "xls", "xlsx", "ods" ' Excel Workbook
                    Read_One_Ind_RegForm_SpreadSheet(File(f), AddedAnItem, ReadError, NotRegForm, IsSaved)
                Case "gprf"
                    Read_One_Ind_RegForm_GPRF(File(f), AddedAnItem, ReadError, NotRegForm)
                Case Else
                    AddItemError = True
                    ErrorString(4) = ErrorString(4) & vbCrLf & File(f)
            End Select
            ' A unit is created only when the extension was recognised, the reader raised no
            ' ReadError and it left AddedAnItem False.
            If Not AddItemError And Not OtherUnit Then
                If Not ReadError Then
                    If Not AddedAnItem Then
                        ' The id is allocated and registered before any property is set, because
                        ' every Comp setter below is keyed by it.
                        NewUnitID = Comp.NextFreeUnitID()
                        Comp.AddNewUniqueUnitID(NewUnitID)
                        ' Time to allocate the rider start numbers
                        If Comp.UseRiderStartNumbers Then
                            ' Start numbers are taken in file order, so the first file read gets
                            ' the lowest free numbers.
                            For i As Integer = 1 To Comp.NumRidersInUnit
                                ' At present I have made it so that the start numbers will be generated in the program
                                Comp.RiderStartNumber(NewUnitID, i) = Comp.NextFreeRiderStartNumber
                            Next i
                        End If
                        ' Only slot 1 of the per-rider values (rider, pony, guardian, groom) is
                        ' copied, while arena party, assistant referee and nationality copy both
                        ' slots.
                        Comp.UnitName(NewUnitID) = RF.UnitName
                        Comp.RidingColor(NewUnitID) = RF.UnitColor
                        Comp.UnitClub(NewUnitID) = RF.UnitClub
                        Comp.UnitPhone(NewUnitID) = RF.UnitPhone
                        Comp.UnitEmail(NewUnitID) = RF.UnitEmail
                        Comp.RiderAge(NewUnitID, 1) = RF.RiderAge(1)
                        Comp.RiderLicence(NewUnitID, 1) = RF.RiderLicence(1)
                        Comp.RiderHeight(NewUnitID, 1) = RF.RiderHeight(1)
                        Comp.RiderWeight(NewUnitID, 1) = RF.RiderWeight(1)

                        Comp.TrainerName(NewUnitID) = RF.TrainerName
                        Comp.TrainerEmail(NewUnitID) = RF.TrainerEmail
                        Comp.TrainerAge(NewUnitID) = RF.TrainerAge
                        Comp.TrainerPhone(NewUnitID) = RF.TrainerPhone
                        Comp.TrainerLicence(NewUnitID) = RF.TrainerLicence
                        Comp.TrainerClub(NewUnitID) = RF.TrainerClub

                        Comp.PonyName(NewUnitID, 1) = RF.PonyName(1)
                        Comp.PonyAge(NewUnitID, 1) = RF.PonyAge(1)
                        ' The licence field is filled from RF.PonyID.
                        Comp.PonyLicence(NewUnitID, 1) = RF.PonyID(1)
                        Comp.PonyHeight(NewUnitID, 1) = RF.PonyHeight(1)
                        Comp.PonySex(NewUnitID, 1) = RF.PonySex(1)
                        Comp.PonyOwner(NewUnitID, 1) = RF.PonyOwner(1)
                        Comp.GuardianName(NewUnitID, 1) = RF.GuardianName(1)
                        Comp.GuardianPhone(NewUnitID, 1) = RF.GuardianPhone(1)
                        Comp.GuardianEmail(NewUnitID, 1) = RF.GuardianEmail(1)
                        Comp.GroomName(NewUnitID, 1) = RF.GroomName(1)
                        Comp.GroomPhone(NewUnitID, 1) = RF.GroomPhone(1)
                        Comp.GroomEmail(NewUnitID, 1) = RF.GroomEmail(1)
                        Comp.ArenaPartyName(NewUnitID, 1) = RF.ArenaPartyName(1)
                        Comp.ArenaPartyClub(NewUnitID, 1) = RF.ArenaPartyClub(1)
                        Comp.ArenaPartyName(NewUnitID, 2) = RF.ArenaPartyName(2)
                        Comp.ArenaPartyClub(NewUnitID, 2) = RF.ArenaPartyClub(2)
                        Comp.AssRefName(NewUnitID, 1) = RF.AssRefName(1)
                        Comp.AssRefClub(NewUnitID, 1) = RF.AssRefClub(1)
                        Comp.AssRefLevel(NewUnitID, 1) = RF.AssRefLevel(1)
                        Comp.AssRefAge(NewUnitID, 1) = RF.AssRefAge(1)
                        Comp.AssRefName(NewUnitID, 2) = RF.AssRefName(2)
                        Comp.AssRefClub(NewUnitID, 2) = RF.AssRefClub(2)
                        Comp.AssRefLevel(NewUnitID, 2) = RF.AssRefLevel(2)
                        Comp.AssRefAge(NewUnitID, 2) = RF.AssRefAge(2)
                        Comp.Nationality(NewUnitID, 1) = RF.Nationality(1)
                        Comp.Nationality(NewUnitID, 2) = RF.Nationality(2)
                        ' LineFeedToBells converts the text before storage; PopulateIndPairTeam
                        ' reverses it with RetrieveCRLFs.
                        Comp.AddInfo(NewUnitID) = LineFeedToBells(RF.AddInfo())

                        ' When FormIsSaved(4) is true, an "Add" entry carrying the new unit's name
                        ' is written to row 1 of sp_xAction at the index returned by
                        ' GetNewActionIndex.
                        If Comp.FormIsSaved(4) Then
                            Dim Index As Integer = GetNewActionIndex()
                            sp_xAction(1, Index).Action = "Add"
                            sp_xAction(1, Index).Parameter1 = Comp.UnitName(NewUnitID)
                        End If
                    Else ' another entity with the same name already exists
                        ErrorString(7) = ErrorString(7) & vbCrLf & File(f)
                    End If
                Else ' the data could not be read correctly
                    ' Files whose reader set ReadError are listed here and no unit is created for
                    ' them.
                    ErrorString(5) = ErrorString(5) + vbCrLf + File(f)
                End If
            End If
        Next f
        ' Released only after the last file has been processed.
        pw.Close()
        pw = Nothing
    End Sub
    ''' <summary>
    ''' Reads a binary Excel workbook through IExcelDataReader into a fixed grid xl(1..29, 1..7).
    ''' Column c holds GetValue(c - 1), so xl(11, 3) is row 11, column C. Row 0 and column 0 are
    ''' never filled. Cells are then mapped into RF by fixed position.
    ''' </summary>
    Private Sub Read_Ind_RegForms_Excel_XLS(ByVal xlName As String, _
                                        ByRef ReadError As Boolean, _
                                        ByRef WrongCompType As Boolean, _
                                        ByRef NotRegForm As Boolean)
        Dim r, c, r_Finish As Integer
        r = 0
        c = 7
        r_Finish = 29
        Dim xl(r_Finish, c) As String
        Try
            ' The stream is opened read-only; the reader that wraps it is disposed by the Using
            ' block below.
            Dim fs As IO.FileStream = IO.File.Open(xlName, IO.FileMode.Open, IO.FileAccess.Read)
            Dim ExcelReader As Excel.IExcelDataReader = Excel.ExcelReaderFactory.CreateBinaryReader(fs)
            ' The reader's Name is captured before any row is read and is later checked as the
            ' form's type.
            Dim CompType As String = ExcelReader.Name
            Using ExcelReader
                Do While ExcelReader.Read()
                    r = r + 1
                    xl(r, 1) = ExcelReader.GetValue(0)
                    xl(r, 2) = ExcelReader.GetValue(1)
                    xl(r, 3) = ExcelReader.GetValue(2)
                    xl(r, 4) = ExcelReader.GetValue(3)
                    xl(r, 5) = ExcelReader.GetValue(4)
                    xl(r, 6) = ExcelReader.GetValue(5)
                    xl(r, 7) = ExcelReader.GetValue(6)
                    ' Reading stops after 29 rows or at the end of the sheet, whichever comes
                    ' first; rows past 29 are ignored.
                    If r = r_Finish Then Exit Do ' I am actually assuming that the files will be the correct files
                Loop
            End Using
            ' IsRegForm judges the sheet name together with cell (2,1); failing it counts as a
            ' read error. WrongCompType is set only when the sheet name is not "Individual" and
            ' the cell is not "Ind". For example, sheet "Individual" with "Pair" in the cell still
            ' passes.
            If IsRegForm(CompType, xl(2, 1)) Then
                If Not CompType = "Individual" And Not xl(2, 1) = "Ind" Then WrongCompType = True
            Else
                ReadError = True
            End If
            ' Leaving here keeps RF untouched for wrong-type or non-form files.
            If WrongCompType Or ReadError Then Exit Sub
            ' These are fixed cell positions; for example, rider age comes from row 11, column G,
            ' and the additional information comes from row 23, column B.
            RF.UnitName = xl(11, 3)
            RF.UnitColor = xl(12, 3)
            RF.UnitEmail = xl(14, 3)
            RF.RiderAge(1) = xl(11, 7)
            RF.UnitPhone = xl(14, 7)
            RF.PonyName(1) = xl(16, 3)
            RF.GuardianName(1) = xl(19, 5)
            RF.GuardianPhone(1) = xl(20, 5)
            RF.GuardianEmail(1) = xl(21, 5)
            RF.AddInfo = xl(23, 2)
        Catch ex As Exception
            ' Any exception, including failure to open the file or a row shorter than seven
            ' columns, ends up as a read error, and RF may be left partly filled.
            ReadError = True
        End Try
    End Sub

#End Region
End Class
