' Holds the entry details for a competition in process-wide Shared dictionaries of strings, one
' per field, and exposes each field as a Shared indexed property keyed by a unit ID. Unit and
' trainer fields take only the unit ID, while rider and pony fields also take an Integer position
' y. Getters give "" for an empty ID or an unknown key, with three exceptions: the two age getters
' give Nothing for an unknown key, and UnitClub gives Nothing for an empty ID. Setters add or
' replace the entry, except that the trainer setters skip an empty value for a new key. When _type
' equals "Ind", the unit name, club, phone and email setters copy the value to rider position 1,
' and the rider name, club, phone and email setters copy it back to the unit side, so either side
' can be written first.
Partial Public Module M3b

    Partial Public NotInheritable Class Comp
        ''' <summary>
        ''' Read only by setters, which compare it with "Ind". Only on that match are the name,
        ''' club, phone and email values copied between the unit dictionaries and the rider
        ''' dictionaries. With any other value, including Nothing, each setter touches only its own
        ''' dictionary.
        ''' </summary>
        Private Shared _type As String
        ''' <summary>
        ''' These dictionaries are Shared, so the whole process holds one set of entry details.
        ''' </summary>
        Private Shared _unitName As New Dictionary(Of String, String)
        Private Shared _ridingColor As New Dictionary(Of String, String)
        Private Shared _unitClub As New Dictionary(Of String, String)
        Private Shared _unitPhone As New Dictionary(Of String, String)
        Private Shared _unitEmail As New Dictionary(Of String, String)
        Private Shared _trainerName As New Dictionary(Of String, String)
        Private Shared _trainerClub As New Dictionary(Of String, String)
        Private Shared _trainerLicence As New Dictionary(Of String, String)
        Private Shared _trainerAge As New Dictionary(Of String, String)
        Private Shared _trainerPhone As New Dictionary(Of String, String)
        Private Shared _trainerEmail As New Dictionary(Of String, String)
        ''' <summary>
        ''' Rider and pony dictionaries hold one value per rider position. Each is looked up by
        ''' Key(u, y), so a value is found only when both the unit ID and the same y are given
        ''' again.
        ''' </summary>
        Private Shared _riderName As New Dictionary(Of String, String)
        Private Shared _riderClub As New Dictionary(Of String, String)
        Private Shared _riderLicence As New Dictionary(Of String, String)
        Private Shared _riderAge As New Dictionary(Of String, String)
        Private Shared _riderPhone As New Dictionary(Of String, String)
        Private Shared _riderEmail As New Dictionary(Of String, String)
        Private Shared _riderHeight As New Dictionary(Of String, String)
        Private Shared _riderWeight As New Dictionary(Of String, String)
        Private Shared _ponyName As New Dictionary(Of String, String)


        ''' <summary>
        ''' For an individual entry, the name can also be read back through RiderName(u, 1).
        ''' </summary>
        Public Shared Property UnitName(ByVal u As String) As String
            Get
                ' Only when tpAutoTest is on: an ID such as "12" passes IsNumeric and pops a
                ' message box, while "u12" fails IsNumeric and passes silently. In both cases the
                ' lookup still goes ahead after the box is closed.
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")

                ' VB treats a Nothing string as equal to "", so an unset or empty ID returns ""
                ' here. It never reaches ContainsKey, which would throw on a Nothing key.
                If u = Nothing Or u = "" Then Return ""

                ' The raw ID is the key, with no call to Key(u).
                Dim itemKey = u
                If _unitName.ContainsKey(itemKey) Then
                    Return _unitName(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                ' Like every setter here, there is no empty-ID guard. With the raw ID as key, a
                ' Nothing u reaches Dictionary.Add or the indexer, which throws
                ' ArgumentNullException.
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("UnitName: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = u
                ' Adds the first value for this ID or overwrites an existing one. The value is
                ' stored as given, even Nothing or "".
                If Not _unitName.ContainsKey(itemKey) Then
                    _unitName.Add(itemKey, value)
                Else
                    _unitName(itemKey) = value
                End If

                ' For an individual entry, the name also goes into _riderName at position 1. The
                ' write goes straight to the dictionary rather than through RiderName, so the
                ' RiderName setter's own copy back to the unit side does not run.
                If _type = "Ind" Then
                    itemKey = Key(u, 1)
                    If Not _riderName.ContainsKey(itemKey) Then
                        _riderName.Add(itemKey, value)
                    Else
                        _riderName(itemKey) = value
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Unit-level value under the raw ID, never copied to or from any rider field, so it stays
        ''' the same whatever _type holds.
        ''' </summary>
        Public Shared Property RidingColor(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("RidingColor: UnitID is NOT prefixed with a 'u'")

                ' The same empty-ID rule as UnitName: Nothing and "" both give "".
                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = u
                If _ridingColor.ContainsKey(itemKey) Then
                    Return _ridingColor(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("RidingColor: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = u
                If Not _ridingColor.ContainsKey(itemKey) Then
                    ' Upsert with no other side effects; a later write to the same ID replaces the
                    ' colour outright.
                    _ridingColor.Add(itemKey, value)
                Else
                    _ridingColor(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property UnitClub(ByVal u As String) As String
            Get
                ' An empty or Nothing ID returns Nothing here, and this happens before the
                ' auto-test warning. Callers that use String members, such as Length, on the
                ' result must allow for Nothing.
                If u = Nothing Then Return Nothing

                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("UnitClub: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' Like UnitName, the raw ID is the key.
                Dim itemKey = u
                If _unitClub.ContainsKey(itemKey) Then
                    Return _unitClub(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("UnitClub: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = u
                If Not _unitClub.ContainsKey(itemKey) Then
                    _unitClub.Add(itemKey, value)
                Else
                    _unitClub(itemKey) = value
                End If

                ' As with the name, an individual entry copies the club to rider position 1, so
                ' RiderClub(u, 1) reads back what was set here.
                If _type = "Ind" Then
                    itemKey = Key(u, 1)
                    If Not _riderClub.ContainsKey(itemKey) Then
                        _riderClub.Add(itemKey, value)
                    Else
                        _riderClub(itemKey) = value
                    End If
                End If
            End Set
        End Property


        Public Shared Property UnitPhone(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("UnitPhone: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' Looked up through Key(u), unlike the name, colour and club getters above, which
                ' use the raw ID.
                Dim itemKey = Key(u)
                If _unitPhone.ContainsKey(itemKey) Then
                    Return _unitPhone(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("UnitPhone: UnitID is NOT prefixed with a 'u'")
                End If

                ' The setter and the getter both use Key(u), so a value set here is read back by
                ' the same ID.
                Dim itemKey = Key(u)
                If Not _unitPhone.ContainsKey(itemKey) Then
                    _unitPhone.Add(itemKey, value)
                Else
                    _unitPhone(itemKey) = value
                End If

                ' For an individual entry, the phone is also written to rider position 1 under
                ' Key(u, 1).
                If _type = "Ind" Then
                    itemKey = Key(u, 1)
                    If Not _riderPhone.ContainsKey(itemKey) Then
                        _riderPhone.Add(itemKey, value)
                    Else
                        _riderPhone(itemKey) = value
                    End If
                End If
            End Set
        End Property


        Public Shared Property UnitEmail(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("UnitEmail: UnitID is NOT prefixed with a 'u'")

                If u = Nothing Or u = "" Then Return ""

                ' Key(u) again, matching the setter below.
                Dim itemKey = Key(u)
                If _unitEmail.ContainsKey(itemKey) Then
                    Return _unitEmail(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("UnitEmail: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = Key(u)
                If Not _unitEmail.ContainsKey(itemKey) Then
                    _unitEmail.Add(itemKey, value)
                Else
                    _unitEmail(itemKey) = value
                End If

                ' For an individual entry, the email is also written to rider position 1, the same
                ' way as the phone.
                If _type = "Ind" Then
                    itemKey = Key(u, 1)
                    If Not _riderEmail.ContainsKey(itemKey) Then
                        _riderEmail.Add(itemKey, value)
                    Else
                        _riderEmail(itemKey) = value
                    End If
                End If
            End Set
        End Property


        Public Shared Property TrainerName(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerName: UnitID is NOT prefixed with a 'u'")

                If u = Nothing Or u = "" Then Return ""

                ' Trainer fields are per unit, not per rider, so there is no position argument.
                Dim itemKey = Key(u)
                If _trainerName.ContainsKey(itemKey) Then
                    Return _trainerName(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerName: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = Key(u)
                ' A new entry is created only for a non-empty value. Because "" compares equal to
                ' Nothing, setting "" for an unknown unit stores nothing, and the getter keeps
                ' returning "". Once a name exists, though, the Else branch overwrites it even
                ' with "" or Nothing.
                If Not _trainerName.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerName.Add(itemKey, value)
                Else
                    _trainerName(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property TrainerClub(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerClub: UnitID is NOT prefixed with a 'u'")

                If u = Nothing Or u = "" Then Return ""

                ' Reads back "" both for an empty ID and for a unit whose club was never set with
                ' a non-empty value.
                Dim itemKey = Key(u)
                If _trainerClub.ContainsKey(itemKey) Then
                    Return _trainerClub(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerClub: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = Key(u)
                ' Same rule as TrainerName: an empty value never creates an entry but does replace
                ' an existing one.
                If Not _trainerClub.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerClub.Add(itemKey, value)
                Else
                    _trainerClub(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property TrainerLicence(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerLicence: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' An empty ID, or a key never stored, both yield "".
                Dim itemKey = Key(u)
                If _trainerLicence.ContainsKey(itemKey) Then
                    Return _trainerLicence(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerLicence: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u)
                ' A first value must be non-empty to be stored; later writes replace it
                ' unconditionally.
                If Not _trainerLicence.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerLicence.Add(itemKey, value)
                Else
                    _trainerLicence(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property TrainerAge(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerAge: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' Unlike most getters, a missing age comes back as Nothing, not "", while an empty
                ' ID still gives "". VB's = comparison treats both alike, but calling a String
                ' method on Nothing throws NullReferenceException.
                Dim itemKey = Key(u)
                If _trainerAge.ContainsKey(itemKey) Then
                    Return _trainerAge(itemKey)
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerAge: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u)
                ' Same first-write rule as the other trainer setters; the age is kept as a string
                ' and never parsed.
                If Not _trainerAge.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerAge.Add(itemKey, value)
                Else
                    _trainerAge(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property TrainerPhone(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerPhone: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' A missing phone gives "", unlike the trainer age.
                Dim itemKey = Key(u)
                If _trainerPhone.ContainsKey(itemKey) Then
                    Return _trainerPhone(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("TrainerPhone: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u)
                ' An empty value is skipped only for a unit with no phone yet.
                If Not _trainerPhone.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerPhone.Add(itemKey, value)
                Else
                    _trainerPhone(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property TrainerEmail(ByVal u As String) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerEmail: UnitID is NOT prefixed with a 'u'")

                If u = Nothing Or u = "" Then Return ""

                ' Lookup through Key(u), the same as the setter below.
                Dim itemKey = Key(u)
                If _trainerEmail.ContainsKey(itemKey) Then
                    Return _trainerEmail(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then MsgBox("TrainerEmail: UnitID is NOT prefixed with a 'u'")

                Dim itemKey = Key(u)
                ' The same first-write rule as the other trainer fields: "" or Nothing cannot
                ' create an entry but can clear an existing one.
                If Not _trainerEmail.ContainsKey(itemKey) Then
                    If value = Nothing Then Exit Property
                    _trainerEmail.Add(itemKey, value)
                Else
                    _trainerEmail(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property RiderName(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderName: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' y selects the rider within the unit, and Key(u, y) turns the pair into the
                ' dictionary key.
                Dim itemKey = Key(u, y)
                If _riderName.ContainsKey(itemKey) Then
                    Return _riderName(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderName: UnitID is NOT prefixed with a 'u'")
                End If

                ' Rider setters store any value, including "" or Nothing, with no skip rule like
                ' the trainer setters.
                Dim itemKey = Key(u, y)
                If Not _riderName.ContainsKey(itemKey) Then
                    _riderName.Add(itemKey, value)
                Else
                    _riderName(itemKey) = value
                End If

                ' For an individual entry, the name for any position, not only y = 1, is copied to
                ' the unit side. So writing RiderName(u, 2) under "Ind" also replaces the unit
                ' name stored under Key(u).
                If _type = "Ind" Then
                    ' The unit-side copy goes directly into _unitName under Key(u), without
                    ' calling the UnitName setter, so nothing is copied back to the rider side.
                    itemKey = Key(u)
                    If Not _unitName.ContainsKey(itemKey) Then
                        _unitName.Add(itemKey, value)
                    Else
                        _unitName(itemKey) = value
                    End If
                End If
            End Set
        End Property


        Public Shared Property RiderClub(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderClub: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' A missing club for this position gives "".
                Dim itemKey = Key(u, y)
                If _riderClub.ContainsKey(itemKey) Then
                    Return _riderClub(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderClub: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u, y)
                If Not _riderClub.ContainsKey(itemKey) Then
                    _riderClub.Add(itemKey, value)
                Else
                    _riderClub(itemKey) = value
                End If

                ' As with the name, any position's club is copied to the unit side for an
                ' individual entry, under Key(u).
                If _type = "Ind" Then
                    itemKey = Key(u)
                    If Not _unitClub.ContainsKey(itemKey) Then
                        _unitClub.Add(itemKey, value)
                    Else
                        _unitClub(itemKey) = value
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Licence is kept per rider only and is never copied to or from a unit field, whatever
        ''' _type holds.
        ''' </summary>
        Public Shared Property RiderLicence(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderLicence: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = Key(u, y)
                If _riderLicence.ContainsKey(itemKey) Then
                    Return _riderLicence(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderLicence: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u, y)
                ' Add or overwrite for this unit and position; no other dictionary changes.
                If Not _riderLicence.ContainsKey(itemKey) Then
                    _riderLicence.Add(itemKey, value)
                Else
                    _riderLicence(itemKey) = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' Age is stored per rider as a string, with no numeric check in either accessor.
        ''' </summary>
        Public Shared Property RiderAge(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderAge: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = Key(u, y)
                If _riderAge.ContainsKey(itemKey) Then
                    Return _riderAge(itemKey)
                Else
                    ' A missing age returns Nothing, like TrainerAge, while an empty ID returns
                    ' "".
                    Return Nothing
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderAge: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u, y)
                If Not _riderAge.ContainsKey(itemKey) Then
                    _riderAge.Add(itemKey, value)
                Else
                    _riderAge(itemKey) = value
                End If
            End Set
        End Property


        Public Shared Property RiderPhone(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderPhone: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' Rider phone for position y; under "Ind" the setter below also feeds the unit
                ' phone.
                Dim itemKey = Key(u, y)
                If _riderPhone.ContainsKey(itemKey) Then
                    Return _riderPhone(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderPhone: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u, y)
                If Not _riderPhone.ContainsKey(itemKey) Then
                    _riderPhone.Add(itemKey, value)
                Else
                    _riderPhone(itemKey) = value
                End If

                ' For an individual entry, the phone is copied to _unitPhone under Key(u), the
                ' same key the UnitPhone getter reads.
                If _type = "Ind" Then
                    itemKey = Key(u)
                    If Not _unitPhone.ContainsKey(itemKey) Then
                        _unitPhone.Add(itemKey, value)
                    Else
                        _unitPhone(itemKey) = value
                    End If
                End If
            End Set
        End Property


        Public Shared Property RiderEmail(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderEmail: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                ' Looked up per position, with "" for a missing key.
                Dim itemKey = Key(u, y)
                If _riderEmail.ContainsKey(itemKey) Then
                    Return _riderEmail(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderEmail: UnitID is NOT prefixed with a 'u'")
                End If

                Dim itemKey = Key(u, y)
                If Not _riderEmail.ContainsKey(itemKey) Then
                    _riderEmail.Add(itemKey, value)
                Else
                    _riderEmail(itemKey) = value
                End If

                ' For an individual entry, the email is copied to _unitEmail under Key(u), so
                ' UnitEmail(u) then returns the last value written by either setter.
                If _type = "Ind" Then
                    itemKey = Key(u)
                    If Not _unitEmail.ContainsKey(itemKey) Then
                        _unitEmail.Add(itemKey, value)
                    Else
                        _unitEmail(itemKey) = value
                    End If
                End If
            End Set
        End Property


        ''' <summary>
        ''' Height is kept as given, per rider, with no unit mirror and no conversion.
        ''' </summary>
        Public Shared Property RiderHeight(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderHeight: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = Key(u, y)
                If _riderHeight.ContainsKey(itemKey) Then
                    Return _riderHeight(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderHeight: UnitID is NOT prefixed with a 'u'")
                End If

                ' Add or overwrite for this position only.
                Dim itemKey = Key(u, y)
                If Not _riderHeight.ContainsKey(itemKey) Then
                    _riderHeight.Add(itemKey, value)
                Else
                    _riderHeight(itemKey) = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' Weight follows the same per-rider, unmirrored pattern as height.
        ''' </summary>
        Public Shared Property RiderWeight(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderWeight: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = Key(u, y)
                If _riderWeight.ContainsKey(itemKey) Then
                    Return _riderWeight(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("RiderWeight: UnitID is NOT prefixed with a 'u'")
                End If

                ' Any string, including "", is stored and later returned as is.
                Dim itemKey = Key(u, y)
                If Not _riderWeight.ContainsKey(itemKey) Then
                    _riderWeight.Add(itemKey, value)
                Else
                    _riderWeight(itemKey) = value
                End If
            End Set
        End Property


        ''' <summary>
        ''' The pony is stored per rider position through Key(u, y), with no unit-level copy, even
        ''' for an individual entry.
        ''' </summary>
        Public Shared Property PonyName(ByVal u As String, ByVal y As Integer) As String
            Get
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyName: UnitID is NOT prefixed with a 'u'")
                End If

                If u = Nothing Or u = "" Then Return ""

                Dim itemKey = Key(u, y)
                If _ponyName.ContainsKey(itemKey) Then
                    Return _ponyName(itemKey)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If tpAutoTest AndAlso IsNumeric(u) Then
                    MsgBox("PonyName: UnitID is NOT prefixed with a 'u'")
                End If

                ' Add or overwrite. Writing a pony for one position leaves the other positions of
                ' the same unit unchanged.
                Dim itemKey = Key(u, y)
                If Not _ponyName.ContainsKey(itemKey) Then
                    _ponyName.Add(itemKey, value)
                Else
                    _ponyName(itemKey) = value
                End If
            End Set
        End Property

    End Class

End Module
