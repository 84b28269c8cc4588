' Places two panels side by side in a new row below a previous panel, splitting a usable width
' between them by percentage.
Imports System.Data.OleDb
Imports O = Microsoft.Office.Interop

Partial Public Class frm_TPI
    Inherits Form

    Private Sub RedisplayTwoPanels(thisPanel1 As Panel, thisPanel2 As Panel, previousPanel As Panel, pW1 As Integer, pW2 As Integer, internalUsableWidth As Integer, spaceBetweenPanels As Integer, Optional panelHeight As Integer = 0)

        If tpAutoTest = True Then
            ' Under auto-test the two percentages must total 100; otherwise an error box shows,
            ' but layout still proceeds.
            If pW1 + pW2 <> 100 Then
                MsgBox("ERROR")
            End If
        End If


        'Use percentage Width and convert to actual Width
        pW1 = internalUsableWidth * pW1 / 100
        ' The Double result is rounded to Integer, so 50% of 333 gives 166.5 and then 166.
        pW2 = internalUsableWidth * pW2 / 100

        'Position and Size each Panel.
        thisPanel1.Location = New Point(0, previousPanel.Location.Y + previousPanel.Height + spaceBetweenPanels)
        thisPanel1.Width = pW1

        ' The second panel begins one gap past the first.
        thisPanel2.Location = New Point(thisPanel1.Location.X + pW1 + spaceBetweenPanels, thisPanel1.Location.Y)
        thisPanel2.Width = pW2

        ' A zero or negative height leaves both heights unchanged.
        If panelHeight > 0 Then
            thisPanel1.Height = panelHeight
        End If
        If panelHeight > 0 Then
            thisPanel2.Height = panelHeight
        End If

    End Sub

End Class
