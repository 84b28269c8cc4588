' Stores rider, pony, guardian, groom, arena party, assistant referee, extra-info, start-number
' and nationality data for each unit in shared string dictionaries, and adds helpers that turn
' unit names or list positions into UnitIds and pass an OssDraw result on to other lookups. Each
' per-field property reads and writes its own dictionary through the string Key returns for a
' UnitId and a year, except AddInfo, which uses the bare UnitId so its value covers every year.
' Getters return "" for an empty UnitId or an absent entry, and setters insert on the first write
' and overwrite after that. Reading before any write is therefore harmless and simply yields "".
' When M12.tpAutoTest is on, every accessor shows a message box if the UnitId is purely numeric,
' meaning it lacks the 'u' prefix.
Imports Microsoft.VisualBasic.FileIO
Imports System.IO

Partial Module M3b
    Partial Public Class Comp
#Region "Properties not persisted in INI-file"
        'these properties, begin with an underscore "_"
        'they are PRIVATE, so that every access to their values goes thru a 
        'PUBLIC PROPERTY that starts with an upper letter.
        'This very property does a testing to discover any incoming value that 
        ' doesn't uphold underscrore according to the following definitions:

        'UnitId         -every UnitId is prefixed with a 'u'
        'Start numbers  -start numbers less than 100 are prefixed with a 0, ie.  07 or 87 or 70
        'Year           -every year is four digits long ie.  1998

#End Region

#Region "Import Units"
        ''' <summary>
        ''' The three integers go unchanged to OssDraw, and its string result is the only input to
        ''' RidingColor. OssTrainerName, OssRiderName and OssPonyName take the same two-step path,
        ''' so given the same s, h and l they start from whatever OssDraw returns for those values.
        ''' </summary>
        Public Shared Function OssRidingColor(s As Integer, h As Integer, l As Integer) As String
            Dim c As String = OssDraw(s, h, l)
            Return RidingColor(c)
        End Function

        ''' <summary>
        ''' Same path as OssRidingColor, but the drawn string goes to TrainerName. No year is
        ''' involved, unlike the rider and pony versions below.
        ''' </summary>
        Public Shared Function OssTrainerName(s As Integer, h As Integer, l As Integer) As String
            Dim c As String = OssDraw(s, h, l)
            Return TrainerName(c)
        End Function

        ''' <summary>
        ''' The year y is not passed to OssDraw. It only travels with the drawn string into
        ''' RiderName.
        ''' </summary>
        Public Shared Function OssRiderName(s As Integer, h As Integer, l As Integer, y As Integer) As String
            Dim c As String = OssDraw(s, h, l)
            Return RiderName(c, y)
        End Function

        ''' <summary>
        ''' Mirrors OssRiderName, handing the drawn string and the year y to PonyName.
        ''' </summary>
        Public Shared Function OssPonyName(s As Integer, h As Integer, l As Integer, y As Integer) As String
            Dim c As String = OssDraw(s, h, l)
            Return PonyName(c, y)
        End Function

        ''' <summary>
        ''' Reverse lookup: walks the _unitName entries in order and returns the Key of the first
        ''' entry whose Value equals unitName under VB's = operator. If two units share a name, the
        ''' first one enumerated wins. With no match, FirstOrDefault yields the default pair and its
        ''' Key is returned. Every call scans the whole collection in the worst case.
        ''' </summary>
        Public Shared Function UnitIdFromUnitName(unitName As String) As String
            ' A null or empty name returns Nothing before the scan, so it can never match a unit
            ' stored with an empty name.
            If String.IsNullOrEmpty(unitName) Then Return Nothing
            Return _unitName.FirstOrDefault(Function(a) a.Value = unitName).Key
        End Function

        ''' <summary>
        ''' Turns a position in _unitID into a UnitId, where base says whether index counts from 0
        ''' or from 1. For example, index 3 with base 1 reads _unitID(2), the same element that
        ''' index 2 with base 0 reads.
        ''' </summary>
        Public Shared Function UnitIdFromIndex(index As Integer, base As Byte) As String
            ' An empty list gives Nothing for any index and base, before any indexing is tried.
            If _unitID.Count = 0 Then Return Nothing
            If base = 0 Then Return _unitID(index)
            If base = 1 Then Return _unitID(index - 1)
            ' Any base other than 0 or 1 shows this message and then reaches End Function without
            ' a Return, so the caller receives Nothing, just as for an empty list.
            MsgBox("Internal Error in Function UnitID, base = " & base)
        End Function

#End Region

#Region "Import Riders"
        ''' <summary>
        ''' Each dictionary below holds one field, keyed by the string Key builds from UnitId and
        ''' year, so a unit keeps separate values for each year.
        ''' </summary>
        Private Shared _riderStartNumber As New Dictionary(Of String, String)
        ''' <summary>
        ''' Like _riderStartNumber, each of these dictionaries is Shared and starts empty, so every
        ''' caller and every Comp instance reads and writes the same single set of values.
        ''' </summary>
        Private Shared _ponyLicence As New Dictionary(Of String, String)
        Private Shared _ponyAge As New Dictionary(Of String, String)
        Private Shared _ponyHeight As New Dictionary(Of String, String)
        Private Shared _ponySex As New Dictionary(Of String, String)
        Private Shared _ponyOwner As New Dictionary(Of String, String)
        Private Shared _guardianName As New Dictionary(Of String, String)
        Private Shared _guardianPhone As New Dictionary(Of String, String)
        Private Shared _guardianEmail As New Dictionary(Of String, String)
        Private Shared _groomName As New Dictionary(Of String, String)
        Private Shared _groomPhone As New Dictionary(Of String, String)
        Private Shared _groomEmail As New Dictionary(Of String, String)

        ''' <summary>
        ''' The arena party name and club are kept apart, so setting one creates no entry in the
        ''' other; an unset one reads as "".
        ''' </summary>
        Private Shared _arenaPartyName As New Dictionary(Of String, String)
        Private Shared _arenaPartyClub As New Dictionary(Of String, String)

        ''' <summary>
        ''' The four assistant referee fields are separate dictionaries, so writing a name does not
        ''' create club, level or age entries for that unit and year.
        ''' </summary>
        Private Shared _assRefName As New Dictionary(Of String, String)
        Private Shared _assRefClub As New Dictionary(Of String, String)
        Private Shared _assRefLevel As New Dictionary(Of String, String)
        Private Shared _assRefAge As New Dictionary(Of String, String)

        ''' <summary>
        ''' _addInfo is read and written by AddInfo with the raw UnitId as its key, not with Key, so
        ''' one value serves all years of a unit. _nationality below uses Key like the others.
        ''' </summary>
        Private Shared _addInfo As New Dictionary(Of String, String)
        Private Shared _nationality As New Dictionary(Of String, String)

        ''' <summary>
        ''' Indexed shared property: the pair (u, y) selects one value, so a call such as
        ''' PonyLicence("u12", 1998) reads or writes only that unit's entry for that year. All the
        ''' properties below repeat this get/set pattern against their own dictionary.
        ''' </summary>
        Public Shared Property PonyLicence(u As String, y As Integer) As String
            Get
                ' A warning aid only: IsNumeric("12") is True and shows the message, while
                ' IsNumeric("u12") is False. After the message, execution goes on with the
                ' unprefixed id, which is then used as given.
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyLicence: UnitID is NOT prefixed with a 'u'")
                End If
                ' In VB, u = Nothing is also True when u is "", so Nothing and "" both return ""
                ' here without building a key or touching the dictionary.
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                ' Checking ContainsKey first keeps the Dictionary indexer from throwing
                ' KeyNotFoundException for a unit or year that was never set.
                If _ponyLicence.ContainsKey(c) Then Return _ponyLicence(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyLicence: UnitID is NOT prefixed with a 'u'")
                End If
                ' Unlike the getter, the setter has no empty-id check, so u goes to Key as passed.
                Dim c As String = Key(u, y)
                ' Insert-or-overwrite. Setting "A" and then "B" for the same u and y leaves "B",
                ' and setting "" stores "", which a later read cannot tell apart from an entry
                ' that was never set.
                If Not _ponyLicence.ContainsKey(c) Then
                    _ponyLicence.Add(c, value)
                Else
                    _ponyLicence(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The age is kept as the text given, with no numeric conversion, so "7" and " 7" are
        ''' stored and returned as different values.
        ''' </summary>
        Public Shared Property PonyAge(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyAge: UnitID is NOT prefixed with a 'u'")
                End If
                ' A missing UnitId gives "" here as well, the same result as an unknown key, so
                ' callers cannot tell the two cases apart.
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _ponyAge.ContainsKey(c) Then Return _ponyAge(c)
                ' For an unknown key this getter returns an empty string, like every other getter
                ' here, so String members such as Length can be called on the result.
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyAge: UnitID is NOT prefixed with a 'u'")
                End If
                ' The year is part of the key, so writing an age for 1998 leaves any value for
                ' 1999 untouched.
                Dim c As String = Key(u, y)
                If Not _ponyAge.ContainsKey(c) Then
                    _ponyAge.Add(c, value)
                Else
                    _ponyAge(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The height is stored as free text in whatever unit or format the caller supplies;
        ''' nothing here parses or checks it.
        ''' </summary>
        Public Shared Property PonyHeight(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyHeight: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _ponyHeight.ContainsKey(c) Then Return _ponyHeight(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyHeight: UnitID is NOT prefixed with a 'u'")
                End If
                ' The first write for a given u and y adds an entry, and every later write
                ' replaces it.
                Dim c As String = Key(u, y)
                If Not _ponyHeight.ContainsKey(c) Then
                    _ponyHeight.Add(c, value)
                Else
                    _ponyHeight(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The sex is kept as plain text; any string, including one not seen before, is accepted
        ''' and stored.
        ''' </summary>
        Public Shared Property PonySex(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonySex: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _ponySex.ContainsKey(c) Then Return _ponySex(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonySex: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _ponySex.ContainsKey(c) Then
                    _ponySex.Add(c, value)
                Else
                    _ponySex(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The owner is stored per year, so a change of owner can be recorded for a new year
        ''' without losing the earlier one.
        ''' </summary>
        Public Shared Property PonyOwner(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyOwner: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _ponyOwner.ContainsKey(c) Then Return _ponyOwner(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyOwner: UnitID is NOT prefixed with a 'u'")
                End If
                ' The same upsert as the other setters, so the last write for a u and y pair is
                ' the one read back.
                Dim c As String = Key(u, y)
                If Not _ponyOwner.ContainsKey(c) Then
                    _ponyOwner.Add(c, value)
                Else
                    _ponyOwner(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The guardian name, phone and email live in three independent dictionaries, so each has
        ''' to be written on its own; reading an unwritten one gives "".
        ''' </summary>
        Public Shared Property GuardianName(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianName: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _guardianName.ContainsKey(c) Then Return _guardianName(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianName: UnitID is NOT prefixed with a 'u'")
                End If
                ' Writing a name here does not create phone or email entries for the same unit and
                ' year.
                Dim c As String = Key(u, y)
                If Not _guardianName.ContainsKey(c) Then
                    _guardianName.Add(c, value)
                Else
                    _guardianName(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The phone is stored verbatim as text, so leading zeros and spaces survive exactly as
        ''' supplied.
        ''' </summary>
        Public Shared Property GuardianPhone(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianPhone: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _guardianPhone.ContainsKey(c) Then Return _guardianPhone(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianPhone: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _guardianPhone.ContainsKey(c) Then
                    _guardianPhone.Add(c, value)
                Else
                    _guardianPhone(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The email text is accepted as given; no format check is done before storing it.
        ''' </summary>
        Public Shared Property GuardianEmail(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianEmail: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _guardianEmail.ContainsKey(c) Then Return _guardianEmail(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GuardianEmail: UnitID is NOT prefixed with a 'u'")
                End If
                ' An empty value is stored as-is and reads back as "", the same as an absent
                ' entry.
                Dim c As String = Key(u, y)
                If Not _guardianEmail.ContainsKey(c) Then
                    _guardianEmail.Add(c, value)
                Else
                    _guardianEmail(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The groom fields follow the same three-dictionary split as the guardian fields: name,
        ''' phone and email are each set and read on their own.
        ''' </summary>
        Public Shared Property GroomName(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomName: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _groomName.ContainsKey(c) Then Return _groomName(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomName: UnitID is NOT prefixed with a 'u'")
                End If
                ' The year is part of the key, so a groom recorded for one year does not carry
                ' over to the next year automatically.
                Dim c As String = Key(u, y)
                If Not _groomName.ContainsKey(c) Then
                    _groomName.Add(c, value)
                Else
                    _groomName(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The phone is kept as text, so formatting such as a leading + or zero stays intact.
        ''' </summary>
        Public Shared Property GroomPhone(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomPhone: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _groomPhone.ContainsKey(c) Then Return _groomPhone(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomPhone: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _groomPhone.ContainsKey(c) Then
                    _groomPhone.Add(c, value)
                Else
                    _groomPhone(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like GuardianEmail, the value is stored exactly as passed.
        ''' </summary>
        Public Shared Property GroomEmail(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomEmail: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _groomEmail.ContainsKey(c) Then Return _groomEmail(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("GroomEmail: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _groomEmail.ContainsKey(c) Then
                    _groomEmail.Add(c, value)
                Else
                    _groomEmail(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The arena party name for a unit and year, read and written through the same Key-based
        ''' pattern as the rider fields.
        ''' </summary>
        Public Shared Property ArenaPartyName(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("ArenaPartyName: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _arenaPartyName.ContainsKey(c) Then Return _arenaPartyName(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("ArenaPartyName: UnitID is NOT prefixed with a 'u'")
                End If
                ' Each write replaces the earlier value for this unit and year, with no merging.
                Dim c As String = Key(u, y)
                If Not _arenaPartyName.ContainsKey(c) Then
                    _arenaPartyName.Add(c, value)
                Else
                    _arenaPartyName(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The club is stored separately from the arena party name, so either can be set without
        ''' the other.
        ''' </summary>
        Public Shared Property ArenaPartyClub(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("ArenaPartyClub: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _arenaPartyClub.ContainsKey(c) Then Return _arenaPartyClub(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("ArenaPartyClub: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _arenaPartyClub.ContainsKey(c) Then
                    _arenaPartyClub.Add(c, value)
                Else
                    _arenaPartyClub(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The assistant referee name, one of four per-unit, per-year referee values held in
        ''' separate dictionaries.
        ''' </summary>
        Public Shared Property AssRefName(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefName: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _assRefName.ContainsKey(c) Then Return _assRefName(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefName: UnitID is NOT prefixed with a 'u'")
                End If
                ' As in every other setter, the first write adds the entry and later writes
                ' overwrite it.
                Dim c As String = Key(u, y)
                If Not _assRefName.ContainsKey(c) Then
                    _assRefName.Add(c, value)
                Else
                    _assRefName(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The assistant referee's club as text, keyed by unit and year.
        ''' </summary>
        Public Shared Property AssRefClub(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefClub: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _assRefClub.ContainsKey(c) Then Return _assRefClub(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefClub: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _assRefClub.ContainsKey(c) Then
                    _assRefClub.Add(c, value)
                Else
                    _assRefClub(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The level is kept as the text supplied, so any ranking or comparison of levels has to
        ''' parse it.
        ''' </summary>
        Public Shared Property AssRefLevel(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefGrade: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _assRefLevel.ContainsKey(c) Then Return _assRefLevel(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefGrade: UnitID is NOT prefixed with a 'u'")
                End If
                ' Writes into _assRefLevel only; the other referee dictionaries are unaffected.
                Dim c As String = Key(u, y)
                If Not _assRefLevel.ContainsKey(c) Then
                    _assRefLevel.Add(c, value)
                Else
                    _assRefLevel(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The referee age is stored as text, like PonyAge, with no numeric check.
        ''' </summary>
        Public Shared Property AssRefAge(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefAge: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _assRefAge.ContainsKey(c) Then Return _assRefAge(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AssRefAge: UnitID is NOT prefixed with a 'u'")
                End If
                Dim c As String = Key(u, y)
                If Not _assRefAge.ContainsKey(c) Then
                    _assRefAge.Add(c, value)
                Else
                    _assRefAge(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' This property has only the UnitId as its index, with no year, so one value per unit
        ''' covers every year.
        ''' </summary>
        Public Shared Property AddInfo(u As String) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AddInfo: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                ' The raw u is the dictionary key. Dictionary's default string comparison is
                ' case-sensitive, so "u12" and "U12" are separate entries, and so are "12" and
                ' "u12".
                Dim c As String = u
                If _addInfo.ContainsKey(c) Then Return _addInfo(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("AddInfo: UnitID is NOT prefixed with a 'u'")
                End If
                ' Setting AddInfo for a unit replaces the single value that every year of that
                ' unit reads.
                Dim c As String = u
                If Not _addInfo.ContainsKey(c) Then
                    _addInfo.Add(c, value)
                Else
                    _addInfo(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The start number is stored as passed, and no zero-padding is applied here, so "7" and
        ''' "07" are different values. Callers must write the same form they later expect to read
        ''' back.
        ''' </summary>
        Public Shared Property RiderStartNumber(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderStartNumber: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _riderStartNumber.ContainsKey(c) Then Return _riderStartNumber(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderStartNumber: UnitID is NOT prefixed with a 'u'")
                End If
                ' The year is part of the key, so a unit can carry a different start number in
                ' each year.
                Dim c As String = Key(u, y)
                If Not _riderStartNumber.ContainsKey(c) Then
                    _riderStartNumber.Add(c, value)
                Else
                    _riderStartNumber(c) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The nationality is held per unit and per year, like the other Key-based fields, and
        ''' returns "" until it is set.
        ''' </summary>
        Public Shared Property Nationality(u As String, y As Integer) As String
            Get
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("Nationality: UnitID is NOT prefixed with a 'u'")
                End If
                If u = Nothing Or u = "" Then Return ""
                Dim c As String = Key(u, y)
                If _nationality.ContainsKey(c) Then Return _nationality(c)
                Return ""
            End Get
            Set(value As String)
                If M12.tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("Nationality: UnitID is NOT prefixed with a 'u'")
                End If
                ' Insert-or-overwrite, the same as every other setter in this region.
                Dim c As String = Key(u, y)
                If Not _nationality.ContainsKey(c) Then
                    _nationality.Add(c, value)
                Else
                    _nationality(c) = value
                End If
            End Set
        End Property
#End Region

    End Class
End Module
