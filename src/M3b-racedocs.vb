Partial Public Module M3b

    Partial Public Class Comp

        Public Shared Property Name As String       'competition name (frm_WorkerP, M3b.3)
        Public Shared Property Location As String   'competition place (frm_WorkerP, M3b.3)
        Public Shared Property Duration As String   'competition date(s) (frm_WorkerP, M3b.3)
        Public Shared Property Type As String           'Ind / Pair / Team, kept in _type (frm_Race, frm_Label, frm_WorkerP, M3b.3)
            Get
                Return _type
            End Get
            Set(value As String)
                _type = value
            End Set
        End Property
        Public Shared Property NumSemiFinals As Integer 'not incl. sessions (frm_Race, frm_Worker, frm_WorkerP, M3b.3)
        Public Shared Property NumFinals As Integer 'not incl. EmFins (frm_Race, frm_Worker, frm_WorkerP, M3b.3)
        Public Shared Property SpecifyRacesIndividualy As Boolean '(frm_Race.4, M3b.3)
        Public Shared Property MaxNumRaces As Integer 'used for printing the headline (frm_Race, M3b.3)
        Public Shared Property RaceType As String   '(frm_Race, M3b.3)
        Public Shared Property NumTBRaces As Integer 'number of tie-break races (frm_Race, M3b.3)
        Public Shared Property UseSwapRacesInEvenHeats As Integer '0 = not set, 1 = swap, 2 = reverse order (frm_Race.3, M3b.3)
        Public Shared Property UseNationalFlags As Boolean '(frm_Label.4, M3b.3)
        Public Shared Property RaceOnlyPrintEmptySS As Boolean 'some race name missing: only empty score sheets (frm_Race.5, M3b.3)

        Private Shared _formIsSaved As New Dictionary(Of String, Boolean) '(frm_Race, frm_Label, frm_Worker, M3b.3)
        Private Shared _formHasMandentoryData As New Dictionary(Of String, Boolean) '(frm_Race.5, M3b.3)
        Private Shared _numRacesInSession As New Dictionary(Of String, Integer) 'races in session s (frm_Race, M3b.3)
        Private Shared _raceName As New Dictionary(Of String, String) '(frm_Race, M3b.3)
        Private Shared _afinalOnly As New Dictionary(Of String, Boolean) 'race r of session s has the A-final's entries; r = 0: any set (frm_Race, M3b.3)
        Private Shared _tb_Race As New Dictionary(Of String, String) 'tie-break race i (frm_Race, M3b.3)
        Private Shared _swapRacesInThisSession As New Dictionary(Of String, Boolean) '(frm_Race, M3b.3)

        Public Shared Property FormIsSaved(ByVal f As Integer) As Boolean
            Get
                Dim k = Key(f)
                If _formIsSaved.ContainsKey(k) Then
                    Return _formIsSaved(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(f)
                If Not _formIsSaved.ContainsKey(k) Then
                    _formIsSaved.Add(k, value)
                Else
                    _formIsSaved.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property FormHasMandentoryData(ByVal s As Integer, ByVal f As Integer) As Boolean
            Get
                Dim k = Key(s, f)
                If _formHasMandentoryData.ContainsKey(k) Then
                    Return _formHasMandentoryData(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(s, f)
                If Not _formHasMandentoryData.ContainsKey(k) Then
                    _formHasMandentoryData.Add(k, value)
                Else
                    _formHasMandentoryData.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property NumRaces(ByVal s As Integer) As Integer
            Get
                Dim k = Key(s)
                If _numRacesInSession.ContainsKey(k) Then
                    Return _numRacesInSession(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Integer)
                Dim k = Key(s)
                If Not _numRacesInSession.ContainsKey(k) Then
                    _numRacesInSession.Add(k, value)
                Else
                    _numRacesInSession.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property RaceName(ByVal s As Integer, ByVal r As Integer) As String
            Get
                Dim k = Key(s, r)
                If _raceName.ContainsKey(k) Then
                    Return _raceName(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                Dim k = Key(s, r)
                If Not _raceName.ContainsKey(k) Then
                    _raceName.Add(k, value)
                Else
                    _raceName.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property AfinalOnly(ByVal s As Integer, ByVal r As Integer) As Boolean
            Get
                Dim k = Key(s, r)
                If _afinalOnly.ContainsKey(k) Then
                    Return _afinalOnly(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(s, r)
                If Not _afinalOnly.ContainsKey(k) Then
                    _afinalOnly.Add(k, value)
                Else
                    _afinalOnly.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property TB_Race(ByVal i As Integer) As String
            Get
                Dim k = Key(i)
                If _tb_Race.ContainsKey(k) Then
                    Return _tb_Race(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As String)
                Dim k = Key(i)
                If Not _tb_Race.ContainsKey(k) Then
                    _tb_Race.Add(k, value)
                Else
                    _tb_Race.Item(k) = value
                End If
            End Set
        End Property
        Public Shared Property SwapRacesInThisSession(ByVal s As Integer) As Boolean
            Get
                Dim k = Key(s)
                If _swapRacesInThisSession.ContainsKey(k) Then
                    Return _swapRacesInThisSession(k)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Boolean)
                Dim k = Key(s)
                If Not _swapRacesInThisSession.ContainsKey(k) Then
                    _swapRacesInThisSession.Add(k, value)
                Else
                    _swapRacesInThisSession.Item(k) = value
                End If
            End Set
        End Property

    End Class

End Module
