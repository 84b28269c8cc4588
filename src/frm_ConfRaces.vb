''' <summary>
''' Race Configuration (texts txtF42*, txtF43*): adds, renames and deletes the races of one race
''' list, Races_&lt;Type&gt;_&lt;RaceType&gt;.dat in spRacesFolder, and edits the equipment of each
''' race, row for row in Equ_&lt;Type&gt;_&lt;RaceType&gt;.dat in spEquipmentFolder. Save writes both files.
''' </summary>
Public Class frm_ConfRaces
    Inherits System.Windows.Forms.Form

    Private WithEvents lbox_Races As ListBox
    Private tbox_RaceName As TextBox
    Private lbl_NumRaces As Label
    Private lbl_EquFor As Label
    ''' <summary>
    ''' Only elements 1 to 3 are created, and element 0 stays Nothing, so each box's index matches
    ''' equipment column k of an Equ row.
    ''' </summary>
    Private tbox_Equ(3) As TextBox
    Private WithEvents btn_Add As Button
    Private WithEvents btn_Rename As Button
    Private WithEvents btn_Delete As Button
    Private WithEvents btn_Save As Button
    Private WithEvents btn_Close As Button

    Dim RaceFile As String
    Dim EquFile As String
    ''' <summary>
    ''' Races and Equ run in parallel: Equ(i) holds the equipment of Races(i), with element 0 always
    ''' blank and columns 1 to 3 used. Every add and delete changes both lists at the same index.
    ''' </summary>
    Dim Races As New List(Of String)
    Dim Equ As New List(Of String())

    Public Sub New(ByVal CompType As String, ByVal RaceType As String)
        Dim RT As New xOriginalRaces
        Dim ET As New xOriginalEquipment
        Dim ReadOK As Boolean
        Dim i As Integer

        RaceFile = "Races_" & CompType & "_" & RaceType & ".dat"
        EquFile = "Equ_" & CompType & "_" & RaceType & ".dat"
        xReadAllRaces(RaceFile, RT, ReadOK)
        xReadAllEquipment(EquFile, ET, ReadOK)
        ' Both file arrays are 1-based, so element 0 is skipped and file race i becomes list index
        ' i-1. A race without an equipment row gets blanks; for example, 5 races and 3 equipment
        ' rows give 2 blank rows.
        If RT.Race IsNot Nothing Then
            For i = 1 To RT.Race.GetUpperBound(0)
                Races.Add(RT.Race(i))
                If ET.Equipment IsNot Nothing AndAlso i <= ET.Equipment.GetUpperBound(0) Then
                    Equ.Add({"", ET.Equipment(i, 1), ET.Equipment(i, 2), ET.Equipment(i, 3)})
                Else
                    Equ.Add({"", "", "", ""})
                End If
            Next
        End If

        Text = txtF42T101 & " - " & CompType & " - " & RaceType
        Size = New Size(720, 560)
        StartPosition = FormStartPosition.CenterScreen
        lbox_Races = New ListBox With {.Location = New Point(20, 20), .Size = New Size(300, 400)}
        lbl_NumRaces = New Label With {.Location = New Point(20, 430), .AutoSize = True}
        tbox_RaceName = New TextBox With {.Location = New Point(340, 20), .Width = 340}
        btn_Add = New Button With {.Location = New Point(340, 50), .Size = New Size(110, 40), .Text = txtF42T152}
        btn_Rename = New Button With {.Location = New Point(455, 50), .Size = New Size(110, 40), .Text = txtComT014}
        btn_Delete = New Button With {.Location = New Point(570, 50), .Size = New Size(110, 40), .Text = txtF42T311}
        lbl_EquFor = New Label With {.Location = New Point(340, 120), .AutoSize = True, .Text = txtF43T151}
        Controls.AddRange({lbox_Races, lbl_NumRaces, tbox_RaceName, btn_Add, btn_Rename, btn_Delete, lbl_EquFor})
        ' Element 0 is blank so the captions line up with the 1-based boxes, whose rows sit at y =
        ' 155, 190 and 225.
        Dim EquText() As String = {"", txtF43T152, txtF43T153, txtF43T154}
        For i = 1 To 3
            Controls.Add(New Label With {.Location = New Point(340, 120 + 35 * i), .Size = New Size(110, 20), .Text = EquText(i)})
            tbox_Equ(i) = New TextBox With {.Location = New Point(455, 120 + 35 * i), .Width = 225}
            AddHandler tbox_Equ(i).TextChanged, AddressOf tbox_Equ_TextChanged
            Controls.Add(tbox_Equ(i))
        Next
        Controls.Add(New Label With {.Location = New Point(340, 300), .Size = New Size(340, 60), .Text = txtF42T161})
        btn_Save = New Button With {.Location = New Point(340, 440), .Size = New Size(110, 40), .Text = txtComT001}
        btn_Close = New Button With {.Location = New Point(570, 440), .Size = New Size(110, 40), .Text = txtComT002}
        Controls.AddRange({btn_Save, btn_Close})
        ' Selecting index 0 fires SelectedIndexChanged, which fills the name and equipment boxes.
        ' With no races, nothing is selected.
        ShowRaces(0)
    End Sub

    Private Sub ShowRaces(ByVal Selected As Integer)
        lbox_Races.Items.Clear()
        lbox_Races.Items.AddRange(Races.ToArray)
        lbl_NumRaces.Text = txtF42T301 & " " & Races.Count
        ' With an empty list no index is set, so the text boxes keep whatever they showed before.
        If Selected < Races.Count Then lbox_Races.SelectedIndex = Selected
    End Sub

    Private Sub lbox_Races_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbox_Races.SelectedIndexChanged
        Dim i As Integer = lbox_Races.SelectedIndex
        If i < 0 Then Return
        tbox_RaceName.Text = Races(i)
        lbl_EquFor.Text = txtF43T151 & " " & Races(i)
        ' Each assignment fires tbox_Equ_TextChanged, which writes the same value back into the
        ' newly selected row, so Equ does not change.
        For k = 1 To 3
            tbox_Equ(k).Text = Equ(i)(k)
        Next
    End Sub

    Private Sub tbox_Equ_TextChanged(sender As Object, e As EventArgs)
        If lbox_Races.SelectedIndex < 0 Then Return
        ' IndexOf gives 1 to 3 for the sending box, which is the matching Equ column. Edits go
        ' straight into Equ; only Save puts them on disk.
        Equ(lbox_Races.SelectedIndex)(Array.IndexOf(tbox_Equ, sender)) = CType(sender, TextBox).Text
    End Sub

    Private Sub btn_Add_Click(sender As Object, e As EventArgs) Handles btn_Add.Click
        If tbox_RaceName.Text.Trim = "" Then
            MsgBox(txtF42T151)
            Return
        End If
        ' A name already in the list is added again as a separate race. The new race is last and
        ' gets selected.
        Races.Add(tbox_RaceName.Text.Trim)
        Equ.Add({"", "", "", ""})
        ShowRaces(Races.Count - 1)
    End Sub

    Private Sub btn_Rename_Click(sender As Object, e As EventArgs) Handles btn_Rename.Click
        Dim i As Integer = lbox_Races.SelectedIndex
        If i < 0 Or tbox_RaceName.Text.Trim = "" Then Return
        ' Only the name changes; the equipment row stays at the same index.
        Races(i) = tbox_RaceName.Text.Trim
        ShowRaces(i)
    End Sub

    Private Sub btn_Delete_Click(sender As Object, e As EventArgs) Handles btn_Delete.Click
        Dim i As Integer = lbox_Races.SelectedIndex
        If i < 0 Then Return
        Races.RemoveAt(i)
        Equ.RemoveAt(i)
        ' Selects the race before the deleted one; for example, deleting index 3 selects 2, and
        ' deleting index 0 selects the new first race. Deleting the only race leaves nothing
        ' selected, so equipment edits are ignored.
        ShowRaces(Math.Max(0, i - 1))
    End Sub

    Private Sub btn_Save_Click(sender As Object, e As EventArgs) Handles btn_Save.Click
        Dim RT As New xOriginalRaces
        Dim ET As New xOriginalEquipment
        Dim WriteFail, EquWriteFail As Boolean
        ' The arrays are sized to Count so indexes 1 to Count hold the races, with element and
        ' column 0 unused, matching the layout the constructor reads. For example, 3 races give
        ' Race(0 To 3).
        ReDim RT.Race(Races.Count)
        ReDim ET.Equipment(Races.Count, 3)
        For i = 1 To Races.Count
            RT.Race(i) = Races(i - 1)
            For k = 1 To 3
                ET.Equipment(i, k) = Equ(i - 1)(k)
            Next
        Next
        ' Both files are written even when the first write reports a failure.
        xWriteAllRaces(RaceFile, RT, WriteFail)
        xWriteAllEqu(EquFile, ET, EquWriteFail)
        ' Setting DialogResult closes the form when shown modally; after a failed write it stays
        ' open.
        If Not (WriteFail Or EquWriteFail) Then DialogResult = DialogResult.OK
    End Sub

    Private Sub btn_Close_Click(sender As Object, e As EventArgs) Handles btn_Close.Click
        ' Nothing is written, so list and equipment changes since the last Save are not kept.
        DialogResult = DialogResult.Cancel
    End Sub
End Class
