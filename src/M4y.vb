''' <summary>
''' Writes the competition name and a "place, date" line into the header labels of the forms held in
''' slots (1, 2) to (1, 5) of Frm, casting each slot to its own form type. Empty slots are skipped,
''' so this can be called whichever of those forms currently exist.
''' </summary>
Public Module M4y

    Public Sub UpdateFormHeaders(ByVal SlotNum As Integer,
                                 ByVal CompName As String,
                                 ByVal CompPlace As String,
                                 ByVal CompDate As String)

        ' Update the CompName
        If Frm(1, 2) IsNot Nothing Then
            ' The cast assumes slot (1, 2) holds a frm_Race; any other non-Nothing object there
            ' makes CType throw.
            CType(Frm(1, 2), frm_Race).lbl_CompName.Text = CompName
            ' Update the CompPlaceDate
            CType(Frm(1, 2), frm_Race).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        ' Slots 3, 4 and 5 follow the same pattern, each tied to a different form type.
        If Frm(1, 3) IsNot Nothing Then
            CType(Frm(1, 3), frm_TPI).lbl_CompName.Text = CompName
            ' Update the CompPlaceDate
            CType(Frm(1, 3), frm_TPI).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 4) IsNot Nothing Then
            CType(Frm(1, 4), frm_Draw).lbl_CompName.Text = CompName
            ' Update the CompPlaceDate
            CType(Frm(1, 4), frm_Draw).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If

        If Frm(1, 5) IsNot Nothing Then
            CType(Frm(1, 5), frm_OSS).lbl_CompName.Text = CompName
            ' Update the CompPlaceDate
            CType(Frm(1, 5), frm_OSS).lbl_CompPlaceDate.Text = CompPlace & ", " & CompDate
        End If


    End Sub


End Module
