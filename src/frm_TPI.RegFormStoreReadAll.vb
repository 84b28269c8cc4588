' Imports registration forms stored as spreadsheet files in one folder into the competition held
' by M3b.Comp, reporting files it cannot use through the caller's ErrorString array.
' Read_All_RegForms walks the folder file by file. For each file it clears the shared RF store and
' lets Read_One_RegForm_SpreadSheet load the workbook and fill RF from named cells. It then copies
' RF into a newly allocated unit whose number of rider slots depends on M3b.Comp.Type. RF is a
' nested class of shared dictionaries keyed by slot number, so it holds one form's data at a time
' and both readers depend on that single shared state, while the Fx to Fs helpers turn fractions
' into pixel sizes relative to pnl_FormDataInfo.
Option Strict Off
Option Explicit On

Imports System.IO
Imports GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form


#Region "            Special Classes and structures"


    Private NotInheritable Partial Class RF      'RF = Reg Form 

        ' These common properties were for use by frm_Detailed
        ' The re-design has broken those links
        ' Group Properties
        ' also used by frm_registration
        Public Shared Property UnitName As String
        ''' <summary>
        ''' Like UnitName, these unit-level values are plain shared auto-properties with no
        ''' filtering, so an empty or Nothing value read from a cell replaces whatever was stored
        ''' before.
        ''' </summary>
        Public Shared Property UnitColor As String
        Public Shared Property UnitClub As String
        Public Shared Property UnitPhone As String
        Public Shared Property UnitEmail As String


        ' Rider Properties
        ' also used by frm_registration
        Private Shared _riderName As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Each indexed property below follows one pattern: a private shared Dictionary keyed by
        ''' slot number (1 for the first rider, 2 for the second, and so on). Its Get returns an
        ''' empty string for a slot never set, and its Set ignores null or empty input. Because the
        ''' store is Shared, one form's values stay visible to every caller in the class until
        ''' removed.
        ''' </summary>
        Public Shared Property RiderName(x As Integer) As String
            Get
                ' ContainsKey guards the lookup, since indexing a Dictionary with a missing key
                ' would throw; asking for RiderName(3) when only slots 1 and 2 were filled yields
                ' "" rather than an error.
                If _riderName.ContainsKey(x) Then
                    Return _riderName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                ' A blank value never creates or overwrites an entry, so whatever slot x holds
                ' from an earlier form remains unless RF.ClearAll, called before each file,
                ' removes it.
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                ' Assigning through the Dictionary indexer adds the key if absent or replaces its
                ' value, so writing the same slot twice keeps the later non-empty value.
                _riderName(x) = value
            End Set
        End Property

        ''' <summary>
        ''' Ages are held as text exactly as read from the sheet; no numeric range or format is
        ''' checked here.
        ''' </summary>
        Private Shared _riderAge As New Dictionary(Of Integer, String)
        Public Shared Property RiderAge(x As Integer) As String
            Get
                If _riderAge.ContainsKey(x) Then
                    Return _riderAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderAge(x) = value
            End Set
        End Property


        Private Shared _riderPhone As New Dictionary(Of Integer, String)
        Public Shared Property RiderPhone(x As Integer) As String
            Get
                If _riderPhone.ContainsKey(x) Then
                    Return _riderPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderPhone(x) = value
            End Set
        End Property

        Private Shared _riderEmail As New Dictionary(Of Integer, String)
        Public Shared Property RiderEmail(x As Integer) As String
            Get
                If _riderEmail.ContainsKey(x) Then
                    Return _riderEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderEmail(x) = value
            End Set
        End Property

        Private Shared _riderClub As New Dictionary(Of Integer, String)
        Public Shared Property RiderClub(x As Integer) As String
            Get
                If _riderClub.ContainsKey(x) Then
                    Return _riderClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderClub(x) = value
            End Set
        End Property

        Private Shared _riderLicence As New Dictionary(Of Integer, String)
        Public Shared Property RiderLicence(x As Integer) As String
            Get
                If _riderLicence.ContainsKey(x) Then
                    Return _riderLicence(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderLicence(x) = value
            End Set
        End Property

        ' New property RiderHeight
        Private Shared _riderHeight As New Dictionary(Of Integer, String)
        Public Shared Property RiderHeight(x As Integer) As String
            Get
                If _riderHeight.ContainsKey(x) Then
                    Return _riderHeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderHeight(x) = value
            End Set
        End Property

        ' New property RiderWeight
        Private Shared _riderWeight As New Dictionary(Of Integer, String)
        Public Shared Property RiderWeight(x As Integer) As String
            Get
                If _riderWeight.ContainsKey(x) Then
                    Return _riderWeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _riderWeight(x) = value
            End Set
        End Property

        ' Pony Properties
        ' also used by frm_registration
        Private Shared _ponyName As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Pony slots share their numbering with rider slots: the importer copies PonyName(n) into
        ''' the same unit slot n as RiderName(n), so index n ties a rider to a pony.
        ''' </summary>
        Public Shared Property PonyName(x As Integer) As String
            Get
                If _ponyName.ContainsKey(x) Then
                    Return _ponyName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponyName(x) = value
            End Set
        End Property

        Private Shared _ponySex As New Dictionary(Of Integer, String)
        Public Shared Property PonySex(x As Integer) As String
            Get
                If _ponySex.ContainsKey(x) Then
                    Return _ponySex(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponySex(x) = value
            End Set
        End Property

        Private Shared _ponyAge As New Dictionary(Of Integer, String)
        Public Shared Property PonyAge(x As Integer) As String
            Get
                If _ponyAge.ContainsKey(x) Then
                    Return _ponyAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponyAge(x) = value
            End Set
        End Property

        Private Shared _ponyID As New Dictionary(Of Integer, String)
        Public Shared Property PonyID(x As Integer) As String
            Get
                If _ponyID.ContainsKey(x) Then
                    Return _ponyID(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponyID(x) = value
            End Set
        End Property

        Private Shared _ponyHeight As New Dictionary(Of Integer, String)
        Public Shared Property PonyHeight(x As Integer) As String
            Get
                If _ponyHeight.ContainsKey(x) Then
                    Return _ponyHeight(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponyHeight(x) = value
            End Set
        End Property

        Private Shared _ponyOwner As New Dictionary(Of Integer, String)
        Public Shared Property PonyOwner(x As Integer) As String
            Get
                If _ponyOwner.ContainsKey(x) Then
                    Return _ponyOwner(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _ponyOwner(x) = value
            End Set
        End Property

        ' Add Pony Guardian properties
        Private Shared _guardianName As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Guardian slots line up with rider slots in the same way; the reader fills slots 1 and 2
        ''' from the cells named PairSup1 and PairSup2.
        ''' </summary>
        Public Shared Property GuardianName(x As Integer) As String
            Get
                If _guardianName.ContainsKey(x) Then
                    Return _guardianName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _guardianName(x) = value
            End Set
        End Property

        Private Shared _guardianPhone As New Dictionary(Of Integer, String)
        Public Shared Property GuardianPhone(x As Integer) As String
            Get
                If _guardianPhone.ContainsKey(x) Then
                    Return _guardianPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _guardianPhone(x) = value
            End Set
        End Property

        Private Shared _guardianEmail As New Dictionary(Of Integer, String)
        Public Shared Property GuardianEmail(x As Integer) As String
            Get
                If _guardianEmail.ContainsKey(x) Then
                    Return _guardianEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _guardianEmail(x) = value
            End Set
        End Property

        ' Pair properties
        ' also used by frm_registration
        Private Shared _trainerName As String
        ''' <summary>
        ''' Trainer values are single shared strings rather than per-slot dictionaries, and the
        ''' setter stores anything, including Nothing or "", so a later assignment always replaces
        ''' the previous trainer.
        ''' </summary>
        Public Shared Property TrainerName() As String
            Get
                Return _trainerName

            End Get
            Set(value As String)

                _trainerName = value
            End Set
        End Property
        Private Shared _trainerAge As String
        Public Shared Property TrainerAge() As String
            Get
                Return _trainerAge

            End Get
            Set(value As String)

                _trainerAge = value
            End Set
        End Property

        Private Shared _trainerPhone As String
        Public Shared Property TrainerPhone() As String
            Get
                Return _trainerPhone

            End Get
            Set(value As String)

                _trainerPhone = value
            End Set
        End Property

        Private Shared _trainerEmail As String
        Public Shared Property TrainerEmail() As String
            Get
                Return _trainerEmail

            End Get
            Set(value As String)

                _trainerEmail = value
            End Set
        End Property
        Private Shared _trainerClub As String
        Public Shared Property TrainerClub() As String
            Get
                Return _trainerClub

            End Get
            Set(value As String)

                _trainerClub = value
            End Set
        End Property

        Private Shared _trainerLicence As String
        Public Shared Property TrainerLicence() As String
            Get
                Return _trainerLicence

            End Get
            Set(value As String)

                _trainerLicence = value
            End Set
        End Property

        ' Team Properties ADDED FIELDS
        ' also used by frm_registration
        Private Shared _groomName As New Dictionary(Of Integer, String)
        ''' <summary>
        ''' Groom and arena party values use the same slot-keyed pattern and blank-ignoring setter
        ''' as the rider properties.
        ''' </summary>
        Public Shared Property GroomName(x As Integer) As String
            Get
                If _groomName.ContainsKey(x) Then
                    Return _groomName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _groomName(x) = value
            End Set
        End Property

        Private Shared _groomPhone As New Dictionary(Of Integer, String)
        Public Shared Property GroomPhone(x As Integer) As String
            Get
                If _groomPhone.ContainsKey(x) Then
                    Return _groomPhone(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _groomPhone(x) = value
            End Set
        End Property
        Private Shared _groomEmail As New Dictionary(Of Integer, String)
        Public Shared Property GroomEmail(x As Integer) As String
            Get
                If _groomEmail.ContainsKey(x) Then
                    Return _groomEmail(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _groomEmail(x) = value
            End Set
        End Property
        Private Shared _arenaPartyName As New Dictionary(Of Integer, String)
        Public Shared Property ArenaPartyName(x As Integer) As String
            Get
                If _arenaPartyName.ContainsKey(x) Then
                    Return _arenaPartyName(x)
                Else
                    Return ""
                End If
            End Get
            Set(value As String)
                If String.IsNullOrEmpty(value) Then
                    Exit Property
                End If
                _arenaPartyName(x) = value
            End Set
        End Property
        Private Shared _arenaPartyClub As New Dictionary(Of Integer, String)
        Private Shared _assRefName As New Dictionary(Of Integer, String)
        Private Shared _assRefClub As New Dictionary(Of Integer, String)
        Private Shared _assRefLevel As New Dictionary(Of Integer, String)
        Private Shared _assRefAge As New Dictionary(Of Integer, String)
        Private Shared _nationality As New Dictionary(Of Integer, String)

        ' other properties
        Private Shared _addInfo As String
    End Class

#End Region

#Region "            Read All Reg Forms"

    ''' <summary>
    ''' Imports every file directly inside FolderToUse as one new unit each, appending problem paths
    ''' to ErrorString, each prefixed by a line break. Subfolders go to index 1, unsupported
    ''' extensions to 4, forms for another competition type to 5 and unreadable forms to 7.
    ''' ErrorString is ByRef, so the caller sees the appended text and must supply an array reaching
    ''' every index that gets touched.
    ''' </summary>
    Private Sub Read_All_RegForms(FolderToUse As String, ByRef ErrorString() As String)
        ' Read_One_RegForm_SpreadSheet must be updated if this procedure is updated and vice versa

        Dim sa() As String
        Dim saF() As String
        Dim ReadError As Boolean = False, WrongCompType As Boolean = False
        Dim WrongFileType As Boolean = False
        Dim WrongCompTypeINI As Boolean
        Dim DuplicatedRegForm As Boolean
        Dim NumberOfFiles As Integer

        Dim vUID As String
        Dim i As Integer
        ' The Read_RegForms procedure has to be independent of any existing reg form - i.e. No danger of overwriting data

        DuplicatedRegForm = False
        ' Directory.GetFiles returns only files at the top level of the folder, in no guaranteed
        ' order; subfolders are not searched.
        saF = Directory.GetFiles(FolderToUse)
        NumberOfFiles = saF.Length
        ' The array is grown by one and shifted up so files sit at indices 1 to NumberOfFiles with
        ' an empty slot 0, matching the 1-based loop below. With 3 files, saF becomes length 4:
        ' saF(0) is "" and saF(1) to saF(3) hold the paths that were at 0 to 2.
        ReDim Preserve saF(NumberOfFiles)
        ' Copying from the top down moves each element before anything overwrites it; copying
        ' upward would spread saF(0) into every slot.
        For i = NumberOfFiles To 1 Step -1
            saF(i) = saF(i - 1)
        Next i
        saF(0) = ""

        ' Subfolders are not read; each one's path is only added to ErrorString(1), so it appears
        ' in the report.
        sa = Directory.GetDirectories(FolderToUse)
        If sa.Length > 0 Then
            For i = 1 To sa.Length
                ErrorString(1) = ErrorString(1) & vbCrLf & sa(i - 1)
            Next

        End If
        ' The wait window stays open for the whole loop and is closed after the last file; an
        ' empty folder skips the loop and closes it at once.
        Dim xFormPleaseWait2 As New PleaseWait()
        xFormPleaseWait2.Show()
        For i = 1 To NumberOfFiles
            ' Every status flag is reset before each file, so a failure on one file cannot mark
            ' the next, and RF.ClearAll runs first to give each file the same starting point in
            ' the shared RF store.
            RF.ClearAll()
            ReadError = False
            WrongCompType = False
            WrongCompTypeINI = False
            WrongFileType = False
            DuplicatedRegForm = False

            ' Only the three spreadsheet extensions listed are read, matched exactly against the
            ' string M4.FindFileExtention returns. Any other file gets a message box and its path
            ' in ErrorString(4).
            Select Case M4.FindFileExtention(saF(i))
                'Reading XL 2007
                Case "xls", "xlsx", "ods"
                    Call Read_One_RegForm_SpreadSheet(saF(i), ReadError, WrongCompType)
                Case Else
                    ' The message box is modal and shown once per such file, so the import pauses
                    ' at each unsupported file until it is dismissed.
                    MsgBox("WrongFileType") ' Wrong File Type
                    WrongFileType = True
                    ErrorString(4) = ErrorString(4) & vbCrLf & saF(i)
            End Select
            ' Save data

            If (Not WrongFileType) And (Not DuplicatedRegForm) Then

                ' A unit is created only when the file type was accepted, the competition type
                ' matched and the read succeeded. Otherwise the path goes to ErrorString(5) for a
                ' type mismatch or ErrorString(7) for a read error.
                If Not WrongCompType Then
                    ' Check that File OK
                    If Not ReadError Then
                        ' A fresh ID is taken from NextFreeUnitID and registered with
                        ' AddNewUniqueUnitID before any field is assigned under it, so each
                        ' accepted form is written under its own newly allocated ID.
                        vUID = M3b.Comp.NextFreeUnitID
                        M3b.Comp.AddNewUniqueUnitID(vUID)
                        ' The slots copied depend on the competition type: Ind uses slot 1, Pair
                        ' slots 1 and 2, and Team slots 1 to 5 plus the trainer.
                        Select Case M3b.Comp.Type
                            Case "Ind"
                                M3b.Comp.UnitName(vUID) = RF.UnitName
                                M3b.Comp.RidingColor(vUID) = RF.UnitColor

                                M3b.Comp.RiderEmail(vUID, 1) = RF.RiderEmail(1)
                                M3b.Comp.RiderAge(vUID, 1) = RF.RiderAge(1)
                                M3b.Comp.RiderPhone(vUID, 1) = RF.RiderPhone(1)

                            Case "Pair", "Team"
                                M3b.Comp.UnitName(vUID) = RF.UnitName
                                M3b.Comp.RidingColor(vUID) = RF.UnitColor

                                M3b.Comp.RiderName(vUID, 1) = RF.RiderName(1)
                                M3b.Comp.RiderEmail(vUID, 1) = RF.RiderEmail(1)
                                M3b.Comp.RiderAge(vUID, 1) = RF.RiderAge(1)
                                M3b.Comp.RiderPhone(vUID, 1) = RF.RiderPhone(1)

                        End Select
                        ' Add Rider Pony Guardian
                        M3b.Comp.PonyName(vUID, 1) = RF.PonyName(1)
                        ' Pony and guardian slot 1 are copied for every competition type, after
                        ' the type-specific block.
                        M3b.Comp.GuardianName(vUID, 1) = RF.GuardianName(1)
                        M3b.Comp.GuardianPhone(vUID, 1) = RF.GuardianPhone(1)
                        M3b.Comp.GuardianEmail(vUID, 1) = RF.GuardianEmail(1)

                        ' Add Second Rider for Pairs
                        If (M3b.Comp.Type = "Pair") Or (M3b.Comp.Type = "Team") Then
                            ' For a Pair or Team, slot 2 is copied field by field. A slot RF holds
                            ' no entry for comes back as "", so missing entries are written as
                            ' empty strings rather than skipped.
                            M3b.Comp.RiderName(vUID, 2) = RF.RiderName(2)
                            M3b.Comp.RiderEmail(vUID, 2) = RF.RiderEmail(2)
                            M3b.Comp.RiderAge(vUID, 2) = RF.RiderAge(2)
                            M3b.Comp.RiderPhone(vUID, 2) = RF.RiderPhone(2)
                            M3b.Comp.PonyName(vUID, 2) = RF.PonyName(2)
                            M3b.Comp.GuardianName(vUID, 2) = RF.GuardianName(2)
                            M3b.Comp.GuardianPhone(vUID, 2) = RF.GuardianPhone(2)
                            M3b.Comp.GuardianEmail(vUID, 2) = RF.GuardianEmail(2)
                        End If

                        ' Add 3 More Riders/Ponies for Team
                        If (M3b.Comp.Type = "Team") Then
                            ' Team slots 3 to 5 are taken from RF the same way; any of these slots
                            ' RF holds no entry for arrives as an empty string.
                            M3b.Comp.RiderName(vUID, 3) = RF.RiderName(3)
                            M3b.Comp.RiderEmail(vUID, 3) = RF.RiderEmail(3)
                            M3b.Comp.RiderAge(vUID, 3) = RF.RiderAge(3)
                            M3b.Comp.RiderPhone(vUID, 3) = RF.RiderPhone(3)
                            M3b.Comp.PonyName(vUID, 3) = RF.PonyName(3)
                            M3b.Comp.GuardianName(vUID, 3) = RF.GuardianName(3)
                            M3b.Comp.GuardianPhone(vUID, 3) = RF.GuardianPhone(3)
                            M3b.Comp.GuardianEmail(vUID, 3) = RF.GuardianEmail(3)
                            M3b.Comp.RiderName(vUID, 4) = RF.RiderName(4)
                            M3b.Comp.RiderEmail(vUID, 4) = RF.RiderEmail(4)
                            M3b.Comp.RiderAge(vUID, 4) = RF.RiderAge(4)
                            M3b.Comp.RiderPhone(vUID, 4) = RF.RiderPhone(4)
                            M3b.Comp.PonyName(vUID, 4) = RF.PonyName(4)
                            M3b.Comp.GuardianName(vUID, 4) = RF.GuardianName(4)
                            M3b.Comp.GuardianPhone(vUID, 4) = RF.GuardianPhone(4)
                            M3b.Comp.GuardianEmail(vUID, 4) = RF.GuardianEmail(4)
                            M3b.Comp.RiderName(vUID, 5) = RF.RiderName(5)
                            M3b.Comp.RiderEmail(vUID, 5) = RF.RiderEmail(5)
                            M3b.Comp.RiderAge(vUID, 5) = RF.RiderAge(5)
                            M3b.Comp.RiderPhone(vUID, 5) = RF.RiderPhone(5)
                            M3b.Comp.PonyName(vUID, 5) = RF.PonyName(5)
                            M3b.Comp.GuardianName(vUID, 5) = RF.GuardianName(5)
                            M3b.Comp.GuardianPhone(vUID, 5) = RF.GuardianPhone(5)
                            M3b.Comp.GuardianEmail(vUID, 5) = RF.GuardianEmail(5)
                        End If
                        'Trainer
                        If (M3b.Comp.Type = "Team") Then
                            ' Trainer fields are copied only when M3b.Comp.Type is "Team".
                            M3b.Comp.TrainerName(vUID) = RF.TrainerName
                            M3b.Comp.TrainerEmail(vUID) = RF.TrainerEmail
                            M3b.Comp.TrainerAge(vUID) = RF.TrainerAge
                            M3b.Comp.TrainerPhone(vUID) = RF.TrainerPhone
                        End If
                        ' Additional information is copied for every competition type.
                        M3b.Comp.AddInfo(vUID) = RF.AddInfo

                        ' Add Action
                        If M3b.Comp.FormIsSaved(4) Then
                            ' When M3b.Comp.FormIsSaved(4) is true, each imported unit also gets
                            ' an "Add" entry in sp_xAction. The entry sits in row 1 at the index
                            ' GetNewActionIndex returns and names the unit by the name just stored
                            ' for vUID.
                            Dim tActionCounter As Integer
                            tActionCounter = GetNewActionIndex()
                            sp_xAction(1, tActionCounter).Action = "Add"
                            sp_xAction(1, tActionCounter).Parameter1 = M3b.Comp.UnitName(vUID)
                        End If

                    Else
                        ' error in reading file
                        ErrorString(7) = ErrorString(7) & vbCrLf & saF(i)
                    End If
                Else
                    ' wrong competition type
                    ErrorString(5) = ErrorString(5) & vbCrLf & saF(i)
                End If
            End If

        Next i

        ' The wait window is closed and its reference released only after the loop has finished.
        xFormPleaseWait2.Close()
        xFormPleaseWait2 = Nothing
    End Sub


    ''' <summary>
    ''' Loads one workbook and checks that it is a registration form of the current competition
    ''' type. On success it fills RF slots 1 and 2, plus the unit and extra info, from named cells
    ''' of the "Pair" worksheet. Results go back through the ByRef flags: ReadError when the form
    ''' check fails or anything throws, WrongCompType when the form belongs to another type. This
    ''' method only ever sets them to True, so the caller must reset both before each call.
    ''' </summary>
    Private Sub Read_One_RegForm_SpreadSheet(ByVal xlName As String, ByRef ReadError As Boolean, ByRef WrongCompType As Boolean)

        Try


            ' The GemBox license is set before ExcelFile.Load, as the library requires before any
            ' file is loaded.
            SpreadsheetInfo.SetLicense("FREE-LIMITED-KEY")

            Dim xlFileData As ExcelFile = ExcelFile.Load(xlName)

            ' The worksheet is always fetched by the name "Pair", whatever the competition type.
            Dim xlWSUnit As ExcelWorksheet = xlFileData.Worksheets("Pair")

            ' IsRegForm receives the sheet name and the text of cell A2 and decides whether this
            ' is a registration form at all; if it is not, the file counts as a read error rather
            ' than a wrong type.
            If IsRegForm(xlWSUnit.Name, CStr(xlWSUnit.Cells("A2").Value)) Then
                ' This is a wrong type when either the sheet name or cell A2 differs from
                ' M3b.Comp.Type.
                If xlWSUnit.Name <> M3b.Comp.Type Or CStr(xlWSUnit.Cells("A2").Value) <> M3b.Comp.Type Then
                    ' Because the sheet was looked up as "Pair", its name equals M3b.Comp.Type
                    ' only in a Pair competition. With Comp.Type = "Team", the test "Pair" <>
                    ' "Team" is True, and the Or makes the whole condition True whatever A2 holds.
                    WrongCompType = True
                    MsgBox("WrongCompType")
                End If
            Else
                ReadError = True
                MsgBox("ReadError")
            End If
            ' RF is only written when both checks passed, so a rejected file adds nothing to RF.
            If Not WrongCompType And Not ReadError Then
                'last minute decision
                RF.UnitName = CStr(xlWSUnit.Cells("PairUnit").Value)
                ' Cells are addressed by name, not coordinate. A blank cell converts through CStr
                ' to Nothing or "", which the indexed RF setters ignore, while the plain UnitName
                ' and UnitColor properties store it as is.
                RF.UnitColor = CStr(xlWSUnit.Cells("PairColor").Value)
                RF.RiderName(1) = CStr(xlWSUnit.Cells("PairRider1Name").Value)
                RF.RiderEmail(1) = CStr(xlWSUnit.Cells("PairRider1Email").Value)
                RF.RiderAge(1) = CStr(xlWSUnit.Cells("PairRider1Age").Value)
                RF.RiderPhone(1) = CStr(xlWSUnit.Cells("PairRider1Phone").Value)
                RF.PonyName(1) = CStr(xlWSUnit.Cells("PairPony1Name").Value)

                ' Guardian values come from the cells named PairSup1Name, PairSup1Phone and
                ' PairSup1Email, mapped onto Guardian slot 1.
                RF.GuardianName(1) = CStr(xlWSUnit.Cells("PairSup1Name").Value)
                RF.GuardianPhone(1) = CStr(xlWSUnit.Cells("PairSup1Phone").Value)
                RF.GuardianEmail(1) = CStr(xlWSUnit.Cells("PairSup1Email").Value)

                ' The second rider, pony and guardian fill slot 2, so each index in RF groups one
                ' rider with the pony and guardian carrying the same number.
                RF.RiderName(2) = CStr(xlWSUnit.Cells("PairRider2Name").Value)
                RF.RiderEmail(2) = CStr(xlWSUnit.Cells("PairRider2Email").Value)
                RF.RiderAge(2) = CStr(xlWSUnit.Cells("PairRider2Age").Value)
                RF.RiderPhone(2) = CStr(xlWSUnit.Cells("PairRider2Phone").Value)
                RF.PonyName(2) = CStr(xlWSUnit.Cells("PairPony2Name").Value)

                RF.GuardianName(2) = CStr(xlWSUnit.Cells("PairSup2Name").Value)
                RF.GuardianPhone(2) = CStr(xlWSUnit.Cells("PairSup2Phone").Value)
                RF.GuardianEmail(2) = CStr(xlWSUnit.Cells("PairSup2Email").Value)

                ' Additional information is read last; the references to the sheet and the
                ' workbook are then dropped.
                RF.AddInfo = CStr(xlWSUnit.Cells("PairAddInfo").Value)
                xlWSUnit = Nothing
                xlFileData = Nothing
            End If
        Catch ex As Exception
            ' Any exception from loading or reading is shown in a message box and reported only as
            ' ReadError, so the caller files the path under ErrorString(7).
            MsgBox(ex.Message)
            ReadError = True
        End Try
    End Sub

#End Region

#Region "            Populate Form Info Procedures"


    Private Sub PopulateRider(ByVal uid As String)
    End Sub

#End Region

#Region "            Define Controls Procedures"
    Private Sub xDefineIndControls()
    End Sub

    ''' <summary>
    ''' Fx to Fs convert a fraction of the pnl_FormDataInfo panel into pixels: horizontal values
    ''' scale by its Width and vertical ones by its Height. With a panel 800 wide, Fx(0.25) gives
    ''' 200. CInt rounds to the nearest integer, with halves going to the even number.
    ''' </summary>
    Private Function Fx(ByVal X As Single) As Integer
        Return CInt(X * pnl_FormDataInfo.Width)
    End Function
    Private Function Fy(ByVal Y As Single) As Integer
        Return CInt(Y * pnl_FormDataInfo.Height)
    End Function
    ''' <summary>
    ''' Font sizes scale with the panel height, like vertical positions and heights.
    ''' </summary>
    Private Function Ff(ByVal F As Single) As Integer
        Return CInt(F * pnl_FormDataInfo.Height)
    End Function
    Private Function Fw(ByVal W As Single) As Integer
        Return CInt(W * pnl_FormDataInfo.Width)
    End Function
    Private Function Fh(ByVal H As Single) As Integer
        Return CInt(H * pnl_FormDataInfo.Height)
    End Function
    ''' <summary>
    ''' Fs also scales by Height but never returns 0, so a size computed from a tiny fraction stays
    ''' visible. With a height of 600, Fs(0.0005) gives CInt(0.3) = 0, which is raised to 1.
    ''' </summary>
    Private Function Fs(ByVal S As Single) As Integer
        Fs = CInt(S * pnl_FormDataInfo.Height)
        If Fs = 0 Then
            Fs = 1
        End If
        Return Fs
    End Function


    Private Sub DefineIndControlsOLD()

    End Sub

    Private Sub DeleteDisplayedIndTPI()



    End Sub

    Private Sub DeleteDisplayedIndTPI2()




    End Sub

    Private Sub AddOneNewEmptyIndTpi()
    End Sub


    Private Sub AddOneNewEmptyIndTpi2()
    End Sub

    Private Sub SortAllInd(SilentSort As Boolean)
    End Sub

    Private Sub ClearAllControlTextInd()
    End Sub

    Private Sub MoveInd(ToX As Integer, FromX As Integer)
    End Sub
#End Region

#Region "            Define Controls Procedures"
    Private Sub PopulatePair(ByVal uid As String)
    End Sub

    Public Sub DefinePairControls()

    End Sub

    Private Sub DeleteDisplayedPairTPI()


    End Sub


    Private Sub DeleteDisplayedPairTPI2()



    End Sub

    Private Sub AddOneNewEmptyPairTpi()
    End Sub

    Private Sub AddOneNewEmptyPairTpi2()


    End Sub


    Private Sub SortAllPairs(SilentSort As Boolean)
    End Sub
    Private Sub ClearAllControlTextPair()
    End Sub

    Private Sub MovePair(ToX As Integer, FromX As Integer)
    End Sub
#End Region


    Private Sub CreateTeamControls_OLD2()
    End Sub


    Private Sub CreateTeamControls_OLD()
    End Sub


    Private Sub DeleteDisplayedTeamTPI2()
    End Sub

    Private Sub AddOneNewEmptyTeamTpi()
    End Sub

    Private Sub AddOneNewEmptyTeamTpi2()


    End Sub

    Private Sub SortAllTeams(SilentSort As Boolean)
    End Sub

    Private Sub ClearAllControlTextTeam()
    End Sub

    Private Sub MoveTeam(ToX As Integer, FromX As Integer)
    End Sub

#Region "           Data Validation Errors"

    Private Function DataOK() As Boolean
    End Function

#End Region

    Private Sub Sort_All_Partisipants()


    End Sub


    Private Sub SaveAction()
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Runs on every close of the form, however the close was triggered.
    ''' </summary>
    Private Sub frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' reset form parameters
        M4x.SetThisFormToNothing(3)
    End Sub

#Region "Testing"
    ''' <summary>
    ''' Clicking the competition-name label runs VerifyUnitNamesIntegrity only while tpAutoTest is
    ''' True; otherwise the click does nothing.
    ''' </summary>
    Private Sub lbl_CompName_Click(sender As Object, e As EventArgs) Handles lbl_CompName.Click
        If tpAutoTest = False Then Exit Sub

        ' test verify functions
        VerifyUnitNamesIntegrity()


    End Sub

    ''' <summary>
    ''' Uses the same tpAutoTest gate and shows the value of spFormPanelsResetCounter(3) in a
    ''' message box.
    ''' </summary>
    Private Sub lbl_CompPlaceDate_Click(sender As Object, e As EventArgs) Handles lbl_CompPlaceDate.Click
        If tpAutoTest = False Then Exit Sub

        MsgBox(spFormPanelsResetCounter(3))
    End Sub


#End Region

    ''' <summary>
    ''' PaintLaptopBottomLine receives this paint event's arguments, so the line is drawn again on
    ''' every repaint of the form.
    ''' </summary>
    Private Sub frm_TPI_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintLaptopBottomLine(e)
    End Sub

End Class
