' Recomputes which main-menu items on the shared F0 form are enabled, depending on which
' competition forms are saved and hold their mandatory data. It also renames M3 by competition
' type and highlights the item for the active child form. A helper finds a competition file in
' spCompFolder by matching its CompID prefix. One button handler exits the application.
Imports GemBox.Spreadsheet
Imports GemBox.Spreadsheet.Pdf

Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.IO

Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Drawing.Layout

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

    Public Sub UpdateMainMenuItems9()
        'This updates which Main menu options are enabled on all the forms

        'First set all main menu items to false, then set the ones that should be true
        F0.tsmi_M1.Enabled = False
        F0.M2.Enabled = False
        F0.M3.Enabled = False
        F0.M4.Enabled = False
        F0.M5.Enabled = False
        F0.M6.Enabled = False

        F0.M6.Enabled = False
        F0.tsmi_M6_Signs.Enabled = False
        F0.tsmi_M6_AP.Enabled = False
        F0.tsmi_M6_AR.Enabled = False
        F0.AllPrintoutsToolStripMenuItem.Enabled = False

        ' M1 depends only on whether Frm(frm.A, 1) exists, not on saved state.
        If Not Frm(frm.A, 1) Is Nothing Then F0.tsmi_M1.Enabled = True
        ' M2, M3 and the Export subitem are enabled only when form A is saved and holds mandatory
        ' data.
        If Comp.FormIsSaved(frm.A) AndAlso Comp.FormHasMandentoryData(1, frm.A) Then
            F0.M2.Enabled = True
            F0.M3.Enabled = True
            F0.tsmi_M1_Export.Enabled = True
        End If
        If Comp.FormIsSaved(frm.B) AndAlso Comp.FormHasMandentoryData(1, frm.B) Then F0.M4.Enabled = True
        ' All four checks must hold for M5; the plain And operands are evaluated without
        ' short-circuiting.
        If Comp.FormIsSaved(frm.C) And Comp.FormIsSaved(frm.D) _
            AndAlso Comp.FormHasMandentoryData(1, frm.C) And Comp.FormHasMandentoryData(1, frm.D) Then F0.M5.Enabled = True

        ' M5 is also enabled when both print-empty-score-sheet flags are set, even if forms C and
        ' D lack data.
        If Comp.RaceOnlyPrintEmptySS And Comp.DrawOnlyPrintEmptySS Then
            F0.M5.Enabled = True
        End If
        ' In auto-test mode, this reports a contradiction: C and D both hold data while both
        ' print-empty flags are still set.
        If tpAutoTest Then
            If Comp.FormHasMandentoryData(1, frm.C) And Comp.FormHasMandentoryData(1, frm.D) _
                And (Comp.RaceOnlyPrintEmptySS And Comp.DrawOnlyPrintEmptySS) Then
                MsgBox("Internal Error: Comp.PrintEmptyScoreSheetsOnly = True when it should not")
            End If
        End If

        ' The Signs and All Printouts items share M4's condition on form B.
        If Comp.FormIsSaved(frm.B) AndAlso Comp.FormHasMandentoryData(1, frm.B) Then
            F0.tsmi_M6_Signs.Enabled = True
            F0.AllPrintoutsToolStripMenuItem.Enabled = True
        End If
        ' AP and AR both depend only on form E being saved.
        If Comp.FormIsSaved(frm.E) Then F0.tsmi_M6_AP.Enabled = True
        If Comp.FormIsSaved(frm.E) Then F0.tsmi_M6_AR.Enabled = True
        ' The M6 parent is enabled when any of its three subitems is enabled.
        If F0.tsmi_M6_Signs.Enabled Or F0.tsmi_M6_AP.Enabled Or F0.tsmi_M6_AR.Enabled Then
            F0.M6.Enabled = True
        End If

        ' Any other Comp.Type leaves M3's text as it was.
        Select Case Comp.Type
            Case "Ind"
                F0.M3.Text = "Riders"
            Case "Pair"
                F0.M3.Text = "Pairs"
            Case "Team"
                F0.M3.Text = "Teams"
        End Select

        ' Every top item is reset to the default color first, so only the current active item
        ' stays highlighted.
        F0.tsmi_M1.BackColor = spMenuStripBackColor
        F0.M2.BackColor = spMenuStripBackColor
        F0.M3.BackColor = spMenuStripBackColor
        F0.M4.BackColor = spMenuStripBackColor
        F0.M5.BackColor = spMenuStripBackColor
        F0.M6.BackColor = spMenuStripBackColor

        ' Form numbers 6, 7 and 8 all highlight M6; any value outside 1 to 8 shows a message
        ' instead.
        If Not F0.ActiveMdiChild Is Nothing Then
            Select Case sp_ActiveFormNum
                Case 1
                    F0.tsmi_M1.BackColor = spActiveTSMIBackColor
                Case 2
                    F0.M2.BackColor = spActiveTSMIBackColor
                Case 3
                    F0.M3.BackColor = spActiveTSMIBackColor
                Case 4
                    F0.M4.BackColor = spActiveTSMIBackColor
                Case 5
                    F0.M5.BackColor = spActiveTSMIBackColor
                Case 6
                    F0.M6.BackColor = spActiveTSMIBackColor
                Case 7
                    F0.M6.BackColor = spActiveTSMIBackColor
                Case 8
                    F0.M6.BackColor = spActiveTSMIBackColor
                Case Else
                    MsgBox("Invalid value in UpdateMenuItems: " & sp_ActiveFormNum)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Returns the name of the last file in spCompFolder whose name starts with CompID. With no
    ''' match, or when the folder can't be read, the unassigned String is returned as Nothing.
    ''' </summary>
    Private Function xFindCompFileName(CompID As String) As String

        'This function fills @CompFileName with the actual Comp File Name of the passed CompID

        'WARNING!! There is similar code in ReadSCFile()

        Dim xNoOfComps As Integer    'Number of Comps matching CompID: if > 1 then there is an error
        Dim xCompFileName As String
        Dim thisFiles() As String
        Dim FileCount As Integer

        Try
            ' A read failure jumps straight to the return, skipping the count messages and the
            ' log.
            thisFiles = Directory.GetFiles(spCompFolder)
        Catch ex As Exception
            MsgBox("Unable to read any Competitions!")
            GoTo KeepStartData
        End Try

        For FileCount = 0 To thisFiles.Length - 1
            ' Compares the first 21 characters of the name from FindFileName. For example, a
            ' 21-character CompID matches any longer name with that prefix, while a shorter CompID
            ' matches only a name exactly equal to it.
            If CompID = Strings.Left(FindFileName(thisFiles(FileCount), False), 21) Then
                xNoOfComps += 1
                xCompFileName = FindFileName(thisFiles(FileCount), False)
            End If
        Next FileCount

        If xNoOfComps = 0 Then
            MessageBox.Show("Could not find Competition with CompID = " + CompID + "!", "Competition not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        If xNoOfComps > 1 Then
            MessageBox.Show("WARNING!! More than one Competition with CompID = " + _
                            CompID + " was found! Last one used", "Multiple Competitions found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        ' In forms-test mode, the method name and found file name are logged.
        If sp_FormsTest Then LogActiveSub2(Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name, _
                                          Reflection.MethodBase.GetCurrentMethod().Name, False, "", True, xCompFileName)

KeepStartData:
        Return xCompFileName
    End Function

    ''' <summary>
    ''' The exit button closes the whole application.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles btn_ExitSyveVel.Click
        Application.Exit()
    End Sub

    Private Sub TestToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem1.Click
        MsgBox("Running TestIntegrity1()")
    End Sub

End Class
