''' <summary>
''' Lets the user pick one entry from a list the caller supplies, for action type 1 (a unit plus a
''' heat, semi-final or final), 2 (a race value) or 3 (a unit to rename). Elements from index 1 up
''' of the caller's array are the choices, and the pick is written back into element 0 of that same
''' array; for type 1 the chosen 1-based heat also goes into element 0 of the heat array. Load fills
''' the lists, SelectedIndexChanged records the pick, and OK returns OK only if element 0 holds a
''' value.
''' </summary>
Public Class frm_ChOss1Add

#Region " Declarations "
    Private wrkActionType As Integer
    Private wrkValues() As String
    Private wrkCompType As String
    Private wrkToHeat() As Integer
    Private wrkcS As Integer
    Private wrkNumHeats As Integer

#End Region

    ''' <summary>
    ''' Arrays are stored by reference, so writes to wrkValues(0) and wrkToHeat(0) reach the
    ''' caller's arrays. Action 1 needs newToHeat supplied, because btn_OK always indexes it and the
    ''' final branch of Load does too.
    ''' </summary>
    Public Sub New(ByVal newActionType As Integer, ByRef newValues() As String, ByVal newCompType As String, _
                   Optional ByRef newToHeat() As Integer = Nothing, _
                   Optional ByRef newcS As Integer = 0, _
                   Optional ByRef newNumHeats As Integer = 0)
        Me.InitializeComponent()
        wrkActionType = newActionType
        wrkValues = newValues
        wrkCompType = newCompType
        wrkToHeat = newToHeat
        wrkcS = newcS
        wrkNumHeats = newNumHeats
    End Sub

    ''' <summary>
    ''' The X coordinate centres on M11.F0's width: widths 1000 and 400 give 500 - 200 = 300.
    ''' </summary>
    Private Sub frm_ChOss1Add_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' align the popup dialog with main parent window
        Me.Location = New System.Drawing.Point( _
            CInt(M11.F0.Width / 2) - CInt(Me.Width / 2), _
            50)

        ' message translation
        Call ApplyLanguage()

        lbl_Info1.AutoSize = True
        If wrkActionType = 1 Or wrkActionType = 3 Then
            ' Races, Ranglist Changes, ChOss Changes
            Dim wrkArr1() As String
            ' Length + 1 slots, of which only 1 to Length - 1 get names; 4 values give 5 slots
            ' with three names. Sorting moves the two Nothing slots to the front, and the loop
            ' below skips them.
            ReDim wrkArr1(wrkValues.Length)
            Dim wrkArrIndx As Integer
            For wrkArrIndx = 1 To wrkValues.Length - 1
                ' The list shows names; SelectedIndexChanged maps the chosen name back to an id.
                wrkArr1(wrkArrIndx) = M3b.ChOss.UnitName(wrkValues(wrkArrIndx))
            Next
            Array.Sort(wrkArr1)

            ' Fill the Values cbox with the Sorted Names
            For Each pp As String In wrkArr1
                If pp IsNot Nothing Then
                    cbox_Values1.Items.Add(pp)
                End If
            Next

        ElseIf wrkActionType = 2 Then
            For wrkArrIndx = 1 To wrkValues.Length - 1
                cbox_Values1.Items.Add(wrkValues(wrkArrIndx))
            Next
        Else
            If tpAutoTest Then
                MsgBox("Internal Error in frm_ChOss1Add_Load!")
            End If
        End If

        If wrkActionType = 1 Then
            lbl_Info2.Visible = True
            cbox_Values2.Visible = True
            ' List index k corresponds to heat k + 1, and btn_OK relies on that.
            If Comp.isSession(wrkcS) Then
                For i = 1 To wrkNumHeats
                    cbox_Values2.Items.Add("Heat " & i)
                Next
                cbox_Values2.Text = "Heat 1"
            ElseIf Comp.isSemiFinal(wrkcS) Then
                For i = 1 To wrkNumHeats
                    cbox_Values2.Items.Add("Semi-Final " & i)
                Next
                cbox_Values2.Text = "Semi-Final 1"
            ElseIf Comp.isFinal(wrkcS) Then
                ' The blank entry 0 makes SFL(i) the i-th final, so at most 26 finals can be
                ' listed.
                Dim SFL() As String = New String() {"", "A-final", "B-final", "C-final", "D-final", _
                    "E-final", "F-final", "G-final", "H-final", "I-final", "J-final", "K-final", _
                    "L-final", "M-final", "N-final", "O-final", "P-final", "Q-final", "R-final", _
                    "S-final", "T-final", "U-final", "V-final", "W-final", "X-final", "Y-final", "Z-final"}
                For i = 1 To wrkNumHeats
                    cbox_Values2.Items.Add(SFL(i))
                Next
                ' Preselects the caller's current final: wrkToHeat(0) = 2 selects item 1, B-final.
                ' That value must lie between 1 and wrkNumHeats.
                cbox_Values2.Text = cbox_Values2.Items(wrkToHeat(0) - 1)
            ElseIf tpAutoTest Then
                MsgBox("ERROR")

            End If
        ElseIf wrkActionType = 2 Or wrkActionType = 3 Then
            lbl_Info2.Visible = False
            cbox_Values2.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' A wrkCompType other than Ind, Pair or Team leaves the designer's texts in place.
    ''' </summary>
    Private Sub ApplyLanguage()
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
        Select Case wrkActionType
            Case 1
                Select Case wrkCompType
                    Case "Ind"
                        Me.Text = txtF24T301
                        lbl_Heading.Text = txtF24T301
                        lbl_Info1.Text = txtF24T311
                    Case "Pair"
                        Me.Text = txtF24T302
                        lbl_Heading.Text = txtF24T302
                        lbl_Info1.Text = txtF24T312
                    Case "Team"
                        Me.Text = txtF24T303
                        lbl_Heading.Text = txtF24T303
                        lbl_Info1.Text = txtF24T313
                End Select
            Case 2
                Me.Text = "Adding a new Race"
                lbl_Heading.Text = "Adding a new Race"
                lbl_Info1.Text = "Chose the Race you want to add from the dropdown list below."
            Case 3
                Select Case wrkCompType
                    Case "Ind"
                        Me.Text = "Renaming a Rider"
                        lbl_Heading.Text = "Renaming a Rider"
                        lbl_Info1.Text = "Chose the rider you want to rename from the dropdown list below."
                    Case "Pair"
                        Me.Text = "Renaming a Pair"
                        lbl_Heading.Text = "Renaming a Pair"
                        lbl_Info1.Text = "Chose the pair you want to rename from the dropdown list below."
                    Case "Team"
                        Me.Text = "Renaming a Team"
                        lbl_Heading.Text = "Renaming a Team"
                        lbl_Info1.Text = "Chose the team you want to rename from the dropdown list below."
                End Select

            Case Else
                MsgBox("Internal Error")
        End Select
    End Sub

    ''' <summary>
    ''' Writes the result into the caller's array as soon as the selection changes.
    ''' </summary>
    Private Sub cbox_Values1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbox_Values1.SelectedIndexChanged
        If wrkActionType = 1 Then
            wrkValues(0) = ChOss.UnitIdFromUnitName(cbox_Values1.Text)
        End If
        If wrkActionType = 2 Then
            wrkValues(0) = cbox_Values1.Text
        End If
        If wrkActionType = 3 Then
            wrkValues(0) = ChOss.UnitIdFromUnitName(cbox_Values1.Text)
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' In VB a Nothing string equals "", so an unset slot also ends in Cancel.
        If wrkValues(0) <> "" Then
            If wrkActionType = 1 Then
                ' Turns the 0-based position into a heat number: Semi-Final 3 at index 2 becomes
                ' 3.
                wrkToHeat(0) = cbox_Values2.SelectedIndex + 1
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


End Class
