Imports System.IO
''' <summary>
''' Modal list of the competition files in spCompFolder, read the way frm_FileMaint reads them.
''' OK hands the chosen competition ID back in AccessibleName with DialogResult OK.
''' </summary>
Public Class frm_OpnComp
    ''' <summary>
    ''' TotNumComps is the number of files found in the folder, or 0 when the folder could not be
    ''' read; the four Comp arrays are filled from index 1 up to it.
    ''' </summary>
    Dim TotNumComps As Integer
    Dim CompID() As String
    Dim CompName() As String
    Dim CompPlace() As String
    Dim CompDate() As String
    ' Row N of the list shows competition RowComp(N).
    Dim RowComp() As Integer

    ''' <summary>
    ''' The order matters: ShowAllComps reads the arrays that ReadAllComps fills.
    ''' </summary>
    Private Sub frm_OpnComp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ApplyLanguage()
        ReadAllComps()
        ShowAllComps()
    End Sub

    Private Sub ApplyLanguage()
        lbl_Heading.Text = txtF41T101
        gbox_SortOn.Text = txtF41T111
        rbtn_SortName.Text = txtF41T112
        rbtn_SortPlace.Text = txtF41T113
        rbtn_SortDate.Text = txtF41T114
        btn_OK.Text = txtComT010
        btn_Cancel.Text = txtComT011
    End Sub

    Private Sub ReadAllComps()
        Dim FullFileName() As String
        Try
            FullFileName = Directory.GetFiles(spCompFolder)
            TotNumComps = FullFileName.Length
        Catch ex As Exception
            ' With 0 the fill loop below does not run, so FullFileName is never read after a
            ' failure.
            TotNumComps = 0
            MsgBox("Could not read any files")
        End Try

        ' Index 0 is not used, as in frm_FileMaint.
        ReDim CompID(TotNumComps), CompName(TotNumComps), CompPlace(TotNumComps), CompDate(TotNumComps)
        For iComp As Integer = 1 To TotNumComps
            ' FullFileName is 0-based while the Comp arrays start at 1, hence iComp - 1.
            SplitCompFileName2(Path.GetFileName(FullFileName(iComp - 1)), CompID(iComp), CompName(iComp), CompPlace(iComp), CompDate(iComp))
        Next iComp
    End Sub

    Private Sub ShowAllComps()
        Dim SortKey() As String
        ' With no competitions both arrays get upper bound -1, so they are empty and the list
        ' stays blank.
        ReDim SortKey(TotNumComps - 1)
        ReDim RowComp(TotNumComps - 1)
        For iComp As Integer = 1 To TotNumComps
            If rbtn_SortPlace.Checked Then
                SortKey(iComp - 1) = CompPlace(iComp)
            ElseIf rbtn_SortDate.Checked Then
                SortKey(iComp - 1) = CompDate(iComp)
            Else
                SortKey(iComp - 1) = CompName(iComp)
            End If
            RowComp(iComp - 1) = iComp
        Next iComp
        ' Array.Sort reorders RowComp together with the keys. Example: names "B", "A" give SortKey
        ' {"A","B"} and RowComp {2,1}, so row 0 shows competition 2.
        Array.Sort(SortKey, RowComp)

        lbox_Comps.Items.Clear()
        For iRow As Integer = 0 To TotNumComps - 1
            ' Shown as "Name -- Place -- Date - (ID)".
            lbox_Comps.Items.Add(CompName(RowComp(iRow)) & " -- " & CompPlace(RowComp(iRow)) & " -- " & CompDate(RowComp(iRow)) & " - (" & CompID(RowComp(iRow)) & ")")
        Next iRow
    End Sub

    Private Sub rbtn_Sort_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_SortName.CheckedChanged, rbtn_SortPlace.CheckedChanged, rbtn_SortDate.CheckedChanged
        ' CheckedChanged fires for the button being cleared and for the one being set, so this
        ' test redraws the list only once.
        If CType(sender, RadioButton).Checked Then ShowAllComps()
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click, lbox_Comps.DoubleClick
        If lbox_Comps.SelectedIndex < 0 Then Exit Sub
        If MessageBox.Show(CStr(lbox_Comps.SelectedItem), txtF41T121, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            ' The list row is mapped through RowComp to the competition, because the list order
            ' follows the sort and not the file order.
            Me.AccessibleName = CompID(RowComp(lbox_Comps.SelectedIndex))
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
