''' <summary>
''' Dialog for adding, renaming or deleting a named entry, with the mode in element 1 of the
''' caller's parameter array and the current name or key in element 2. On OK it checks that the
''' trimmed text is not empty and, except when deleting, not already in the list of current names,
''' then writes it back into element 2 and returns DialogResult.OK.
''' </summary>
Public Class frm_TPIa
    Private wrk_Parameter() As String
    Private wrk_AllCurrentTPIs() As String

    Sub New(ByRef new_Parameter() As String, ByVal new_AllCurrentTPIs() As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        wrk_AllCurrentTPIs = new_AllCurrentTPIs

        ' The array is kept by reference, so the write to element 2 on OK is seen by the caller.
        wrk_Parameter = new_Parameter

    End Sub

    Private Sub frm_TPIa_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' An unknown mode only shows a message; loading goes on, no Case matches, and the box
        ' stays empty and editable.
        If wrk_Parameter(1) <> "Rename" And wrk_Parameter(1) <> "Add" And wrk_Parameter(1) <> "Delete" Then
            MsgBox("Invalied parameter (" & wrk_Parameter(1) & ") in frm_TPIa_Load")
        End If

        Select Case wrk_Parameter(1)
            Case "Rename"
                Me.Text = "Rename a " & M3b.Comp.DisplayTypeSingel
                lbl_Info1.Text = "Remane a " & M3b.Comp.DisplayTypeSingel
                ' For Rename, element 2 is the key passed to M3b.Comp.UnitName to fetch the shown
                ' name, whereas Delete shows element 2 itself.
                tbox_TPI.Text = M3b.Comp.UnitName(wrk_Parameter(2))
            Case "Add"
                Me.Text = "Add a " & M3b.Comp.DisplayTypeSingel
                lbl_Info1.Text = "Add a " & M3b.Comp.DisplayTypeSingel
            Case "Delete"
                Me.Text = "Delete a " & M3b.Comp.DisplayTypeSingel
                lbl_Info1.Text = "Delete a " & M3b.Comp.DisplayTypeSingel
                tbox_TPI.Text = wrk_Parameter(2)
                tbox_TPI.ReadOnly = True
                tbox_TPI.TabStop = False
                tbox_TPI.BackColor = Color.White
        End Select

        tbox_TPI.SelectionLength = 1
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Text made only of spaces counts as empty.
        If LTrim(RTrim(tbox_TPI.Text)) = "" Then
            Dim caption As String = "Name Field is Empty"
            Dim msg1 As String = "The name field can not be empty." + ControlChars.CrLf + ControlChars.CrLf
            Dim msg2 As String = "Please enter a name or press Cancel."
            MessageBox.Show(msg1 + msg2, caption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        ' The loop starts at index 1, so element 0 of the names list is never compared.
        For i = 1 To wrk_AllCurrentTPIs.GetUpperBound(0)
            If wrk_Parameter(1) <> "Delete" And LTrim(RTrim(tbox_TPI.Text)) = wrk_AllCurrentTPIs(i) Then
                Dim caption As String = "New Name is not Unique"
                Dim msg1 As String = "The new Name must be unique." + ControlChars.CrLf + ControlChars.CrLf
                Dim msg2 As String = "Please enter an unique name or press Cancel."
                MessageBox.Show(msg1 + msg2, caption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If
        Next

        ' The text goes back trimmed, the same text the checks above used.
        wrk_Parameter(2) = LTrim(RTrim(tbox_TPI.Text))
        ' Setting DialogResult closes a modal dialog; Cancel leaves element 2 untouched.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
