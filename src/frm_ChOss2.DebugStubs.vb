' Adds a Button1 click handler to the frm_ChOss2 form that shows, in three message boxes, the
' number of defined control rows and two width measurements of the heat panel.
Imports GemBox.Spreadsheet
Imports System.Drawing.Text
Imports System.Drawing.Font
Imports System.Drawing.Color

Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' MsgBox is modal, so each box must be closed before the next value is shown.
        MsgBox("Num Defined Control Rows: " & MaxUsedControlRows)
        ' ClientRectangle excludes borders and scrollbars, so comparing this with Width below
        ' shows the panel's non-client size.
        MsgBox("pnl_Heat.ClientRectangle.Width = " & pnl_Heat.ClientRectangle.Width)
        MsgBox("pnl_Heat.Width = " & pnl_Heat.Width)
    End Sub

    Private Sub Handler_btn_SwapFirstLastRacesH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub Handler_btn_SwapAllRacesH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub CreateControlsOLD(ByVal DisplayType As String)
    End Sub
    Private Sub CreateSessionControls(ByVal S As Integer, ByVal DisplayButtons As Boolean)
    End Sub
    Private Sub CreateHeatControls(ByVal S As Integer)
    End Sub
    Private Sub CSCR2(ByVal RowIndex As Integer)
    End Sub

End Class
