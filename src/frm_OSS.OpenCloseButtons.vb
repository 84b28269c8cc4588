' Builds multi-line captions for the race-closing buttons and decides which of the form's heat
' buttons, open or close, is shown and with what caption. Each caption function takes a configured
' text, checks its number of spaces, and turns each space into a line break. It falls back to a
' two-line error caption when the count is wrong. ResetOpenCloseButtonStatus picks its wording by
' session kind (heat, semi-final or final) and picks the button by the heat status from
' Comp.OssHS.
Imports BralaRa.M14
Imports BralaRa.M3b

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    Private Function CloseRaceButtonText() As String

        Dim n As Integer
        ' Exactly one space is required so the caption splits into two lines. For example, "Close
        ' Race" becomes "Close\nRace", and Regex.Unescape turns the literal \n into a real
        ' newline.
        n = M15.txtF05T321.Count(Function(eachChar) eachChar = Chr(32))
        If n = 1 Then
            CloseRaceButtonText = Regex.Unescape(M15.txtF05T321.Replace(" ", "\n"))
        Else
            CloseRaceButtonText = Regex.Unescape("LGU\nERROR")
        End If

    End Function

    Private Function CloseAllRacesButtonText() As String

        Dim n As Integer
        n = M15.txtF05T322.Count(Function(eachChar) eachChar = Chr(32))
        ' Exactly two spaces are required, giving three lines. For example, "Close All Races"
        ' becomes "Close", "All" and "Races" on separate lines.
        If n = 2 Then
            CloseAllRacesButtonText = Regex.Unescape(M15.txtF05T322.Replace(" ", "\n"))
        Else
            CloseAllRacesButtonText = Regex.Unescape("LGU\nERROR")
        End If

    End Function

    Private Sub ResetOpenCloseButtonStatus(cS As Integer, cH As Integer)

        ' Both buttons are hidden first so at most one ends up visible. In every error branch,
        ' both stay hidden.
        btn_OpenHeat.Visible = False
        btn_CloseHeat.Visible = False
        If Comp.isSession(cS) Then
            If Comp.OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Heat"
                ' Auto-test mode replaces the caption with a fixed "Close_Heat", the same for
                ' every session kind.
                If M12.tpAutoTest = True Then btn_CloseHeat.Text = "Close_Heat"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.Closed Or Comp.OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Heat"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Heat"
            Else
                ' Any other status shows this message and leaves both buttons hidden.
                MsgBox("Internal Error in LoadHeat! Heat Status not found (1).")
            End If
        ElseIf Comp.isSemiFinal(cS) Then
            If Comp.OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Semi-Final"
                If M12.tpAutoTest = True Then btn_CloseHeat.Text = "Close_Heat"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.Closed Or Comp.OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Semi-Final"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Semi-Final"
            Else
                MsgBox("Internal Error in LoadHeat! Heat Status not found (2).")
            End If
        ElseIf Comp.isFinal(cS) Then
            If Comp.OssHS(cS, cH) = HeatStatus.Active Then
                btn_CloseHeat.Visible = True
                btn_CloseHeat.Text = "Close this Final"
                If M12.tpAutoTest = True Then btn_CloseHeat.Text = "Close_Heat"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.Closed Or Comp.OssHS(cS, cH) = HeatStatus.ClosedSorted Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Final"
            ElseIf Comp.OssHS(cS, cH) = HeatStatus.NotOpenedYet Then
                btn_OpenHeat.Visible = True
                btn_OpenHeat.Text = "Open this Final"
            Else
                MsgBox("Internal Error in LoadHeat! Heat Status not found (3).")
            End If
        Else
            ' Reached when cS is neither a session, a semi-final nor a final.
            MsgBox("Internal Error in LoadHeat! Session type not found.")
        End If

    End Sub


End Class
