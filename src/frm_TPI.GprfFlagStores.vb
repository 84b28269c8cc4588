' Holds shared lookup stores nested in the form: GPRF and Flag map string keys to strings, and RF
' maps integer indexes to strings for several fields plus one AddInfo value. Each indexed getter
' returns "" for an absent key, and each indexed setter skips an empty or Nothing value, so an
' entry keeps its text once set. All storage is Shared, so every frm_TPI instance sees the same
' data and it outlives any one form until a ClearAll.
Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    Private NotInheritable Class GPRF

        ''' <summary>
        ''' The default comparer is used, so keys are case-sensitive: "Name" and "name" are separate
        ''' entries.
        ''' </summary>
        Private Shared _gprfInput As New Dictionary(Of String, String)
        Public Shared Property GprfInput(ByVal x As String) As String
            Get
                ' A Nothing key makes ContainsKey throw ArgumentNullException, while an unknown
                ' key gives "".
                If _gprfInput.ContainsKey(x) Then
                    Return _gprfInput(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                ' Setting with an empty key or value does nothing, so GprfInput("a") = "x"
                ' followed by GprfInput("a") = "" still reads "x".
                If String.IsNullOrEmpty(x) Then Exit Property
                If String.IsNullOrEmpty(value) Then Exit Property
                _gprfInput(x) = value
            End Set
        End Property

        ''' <summary>
        ''' Removing entries is left to ClearAll, since the setter never deletes.
        ''' </summary>
        Public Shared Sub ClearAll()
            _gprfInput.Clear()
        End Sub

    End Class

    Private NotInheritable Class SS
        Private Shared _cellcontent As New Dictionary(Of String, String)
    End Class

    Private NotInheritable Class Flag
        ''' <summary>
        ''' OrdinalIgnoreCase means "Report" and "REPORT" read and write the same entry.
        ''' </summary>
        Private Shared _fileName As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Shared Property FileName(ByVal x As String) As String
            Get
                If _fileName.ContainsKey(x) Then
                    Return _fileName(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                ' Only the value is checked here; a Nothing key reaches the indexer, which throws
                ' ArgumentNullException.
                If String.IsNullOrEmpty(value) Then Exit Property
                _fileName(x) = value
            End Set
        End Property
    End Class

    Partial Private NotInheritable Class RF

        ''' <summary>
        ''' RF indexes take any Int32, negatives included, and an index never set reads as "".
        ''' </summary>
        Public Shared Property ArenaPartyClub(ByVal x As Int32) As String
            Get
                If _arenaPartyClub.ContainsKey(x) Then
                    Return _arenaPartyClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                ' Same rule as the other stores: an empty value leaves the stored text, so these
                ' fields cannot be blanked by assignment.
                If String.IsNullOrEmpty(value) Then Exit Property
                _arenaPartyClub(x) = value
            End Set
        End Property

        Public Shared Property AssRefName(ByVal x As Int32) As String
            Get
                If _assRefName.ContainsKey(x) Then
                    Return _assRefName(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Exit Property
                _assRefName(x) = value
            End Set
        End Property

        Public Shared Property AssRefClub(ByVal x As Int32) As String
            Get
                If _assRefClub.ContainsKey(x) Then
                    Return _assRefClub(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Exit Property
                _assRefClub(x) = value
            End Set
        End Property

        Public Shared Property AssRefLevel(ByVal x As Int32) As String
            Get
                If _assRefLevel.ContainsKey(x) Then
                    Return _assRefLevel(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Exit Property
                _assRefLevel(x) = value
            End Set
        End Property

        Public Shared Property AssRefAge(ByVal x As Int32) As String
            Get
                If _assRefAge.ContainsKey(x) Then
                    Return _assRefAge(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Exit Property
                _assRefAge(x) = value
            End Set
        End Property

        Public Shared Property Nationality(ByVal x As Int32) As String
            Get
                If _nationality.ContainsKey(x) Then
                    Return _nationality(x)
                Else
                    Return ""
                End If
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Exit Property
                _nationality(x) = value
            End Set
        End Property

        ''' <summary>
        ''' AddInfo is one value with no index, and unlike the indexed properties its setter stores
        ''' "" or Nothing as given.
        ''' </summary>
        Public Shared Property AddInfo() As String
            Get
                Return _addInfo
            End Get
            Set(ByVal value As String)
                _addInfo = value
            End Set
        End Property

        ''' <summary>
        ''' Scalar unit and trainer fields go to Nothing while the indexed dictionaries are emptied
        ''' in place, so afterwards each indexed getter returns "".
        ''' </summary>
        Public Shared Sub ClearAll()
            _unitName = Nothing
            _unitColor = Nothing
            _unitClub = Nothing
            _unitPhone = Nothing
            _unitEmail = Nothing
            _trainerName = Nothing
            _trainerAge = Nothing
            _trainerPhone = Nothing
            _trainerEmail = Nothing
            _trainerClub = Nothing
            _trainerLicence = Nothing
            _riderName.Clear()
            _riderAge.Clear()
            _riderPhone.Clear()
            _riderEmail.Clear()
            _riderLicence.Clear()
            _riderHeight.Clear()
            _riderWeight.Clear()
            _ponyName.Clear()
            _ponySex.Clear()
            _ponyAge.Clear()
            _ponyID.Clear()
            _ponyHeight.Clear()
            _ponyOwner.Clear()
            _guardianName.Clear()
            _guardianPhone.Clear()
            _guardianEmail.Clear()
            _groomName.Clear()
            _groomPhone.Clear()
            _groomEmail.Clear()
            _arenaPartyName.Clear()
            _arenaPartyClub.Clear()
            _assRefName.Clear()
            _assRefClub.Clear()
            _assRefLevel.Clear()
            _assRefAge.Clear()
            _nationality.Clear()
            ' AddInfo is reset to Nothing, not "", so its getter returns Nothing until set again.
            _addInfo = Nothing
        End Sub

    End Class

End Class
