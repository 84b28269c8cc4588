' Builds the on-screen race rows for the session and heat panels and handles adding a race to, or
' deleting one from, the active session. CSCR and CHCR each create one row: a Panel holding a
' race-number label, action buttons, a race-name label and initially hidden combo boxes and cancel
' buttons, all stored in per-row arrays and wired to their event handlers. Both place controls
' with the shared form-level cursor fields XX, YY, XXX and YYY. Row 1 must be built before any
' other row, because later rows take their vertical position from row 1's panel height. The add
' and delete handlers first check ControlEnabled, then confirm through dialogs unless
' spDisSaveMsg2 is set, then call the common add or delete routine, redraw the session panel,
' register the input and set tmpReSeed when the session has points.
Imports System.Drawing, System.Drawing.Printing, System.Runtime.InteropServices

Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

#Region " Add/Remove and Merge/Split Sessions Variable Declarations "
    ' {---------------------------------------------------}
    ' { Routine Creates Controls for Race Panels         }
    ' {                                                   }
    ' { Input: RowIndex = The Race Panel to Create      }
    ' {                                                   }
    ' { Output: above structures are filled               }
    ' {         and variables pnl_RaceS[...]            }
    ' {              lbl_RaceNumS[...]                  }
    ' {              lbl_RaceNameS[...]                 }
    ' {              btn_CancelChangeS[...]            }
    ' {              btn_ChangeRaceS[...]              }
    ' {              btn_DelRaceS[...]                 }
    ' {              btn_MoveRaceToPosS[...]           }
    ' {              cbox_NewRaceNameS[...]            }
    ' {               btn_CancelMoveRaceToPosS[...]    }
    ' {               lbl_MoveRaceToPosLeadTextS[...]  }
    ' {               cbox_NewPosNumS[...]             }
    ' {                   are filled with data            }
    ' {                   and must be Displayed        }
    ' {                                                   }
    Private Sub CSCR(ByVal RowIndex As Integer)
        ' Row 1 sits at the top margin. It cannot use the general formula, because pnl_RaceS(1)
        ' does not exist yet when row 1 is being built.
        If RowIndex = 1 Then
            YY = MarginYY
        Else
            ' Rows are stacked at a fixed pitch taken from row 1's panel height. For example, with
            ' MarginYY 10, a row-1 height of 40 and a spacing of 5, row 3 is placed at 10 + 2 * 45
            ' = 100.
            YY = MarginYY + (RowIndex - 1) * (pnl_RaceS(1).Height + SpaceBetweenRacePanels)
        End If
        XX = MarginXX

        pnl_RaceS(RowIndex) = New Panel
        pnl_RaceS(RowIndex).Location = New System.Drawing.Point(XX, YY)
        pnl_RaceS(RowIndex).BackColor = PanelBackColor
        pnl_RaceS(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_RaceS(RowIndex).Width = RacePanelLength
        ' to add a vertical scroll bar to the
        ' RaceS panel dock it to the upper
        ' edge of the SessionS Panel
        pnl_Session.Controls.Add(pnl_RaceS(RowIndex))
        ' The panel is added to pnl_Session hidden. Its row is not shown until other code sets
        ' Visible.
        pnl_RaceS(RowIndex).Visible = False

        ' Race Number Label
        XXX = MarginXXX
        ' XXX and YYY are a left-to-right cursor inside the race panel, restarted at the inner
        ' margins for every row.
        YYY = MarginYYY
        lbl_RaceNumS(RowIndex) = New Label
        lbl_RaceNumS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        ' A new Font object is created for each control of each row rather than shared.
        lbl_RaceNumS(RowIndex).Font = New Font(spScreenFontName, FontSizeRaceNum, FontStyle.Bold Or FontStyle.Italic)

        lbl_RaceNumS(RowIndex).AutoSize = True
        ' The label shows the row index, so the displayed race number is the position of the row,
        ' not a stored value.
        lbl_RaceNumS(RowIndex).Text = "Race " & RowIndex
        pnl_RaceS(RowIndex).Controls.Add(lbl_RaceNumS(RowIndex))

        ' Each step advances XXX by the fixed length constant of the control just placed plus a
        ' gap, not by that control's measured width.
        XXX = XXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Delete Race Button
        btn_DelRaceS(RowIndex) = New System.Windows.Forms.Button
        btn_DelRaceS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        ' Button fonts use the fixed family Arial, while the two labels use spScreenFontName.
        btn_DelRaceS(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_DelRaceS(RowIndex).AutoSize = True
        btn_DelRaceS(RowIndex).BackColor = ButtonBackColor
        btn_DelRaceS(RowIndex).Text = ButtonTextDeleteRace
        ' One handler serves the Delete button of every row. It works out the session and race
        ' from the clicked button's Name, not from RowIndex.
        AddHandler btn_DelRaceS(RowIndex).Click, AddressOf Handler_btn_DelRaceS_Click
        pnl_RaceS(RowIndex).Controls.Add(btn_DelRaceS(RowIndex))

        ' Although the Delete button is AutoSize, the cursor advances by LengthButton1, so a long
        ' ButtonTextDeleteRace could overlap the next button.
        XXX = XXX + LengthButton1 + SpaceBetweenControlsXXX

        ' Change Race Button
        btn_ChangeRaceS(RowIndex) = New System.Windows.Forms.Button
        btn_ChangeRaceS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_ChangeRaceS(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_ChangeRaceS(RowIndex).AutoSize = True
        btn_ChangeRaceS(RowIndex).BackColor = ButtonBackColor
        btn_ChangeRaceS(RowIndex).Text = ButtonTextChangeRace
        AddHandler btn_ChangeRaceS(RowIndex).Click, AddressOf Handler_btn_ChangeRaceS_Click
        pnl_RaceS(RowIndex).Controls.Add(btn_ChangeRaceS(RowIndex))

        XXX = XXX + LengthButton2 + SpaceBetweenControlsXXX

        ' Move Race To Position Number Button
        btn_MoveRaceToPosS(RowIndex) = New System.Windows.Forms.Button
        btn_MoveRaceToPosS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_MoveRaceToPosS(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveRaceToPosS(RowIndex).AutoSize = True
        btn_MoveRaceToPosS(RowIndex).BackColor = ButtonBackColor
        btn_MoveRaceToPosS(RowIndex).Text = ButtonTextMoveRaceToPos
        ' Width is set after AutoSize, so the button reserves at least LengthButton3, which
        ' matches the advance on the next step.
        btn_MoveRaceToPosS(RowIndex).Width = LengthButton3
        AddHandler btn_MoveRaceToPosS(RowIndex).Click, AddressOf Handler_btn_MoveRaceToPosS_Click
        pnl_RaceS(RowIndex).Controls.Add(btn_MoveRaceToPosS(RowIndex))

        XXX = XXX + LengthButton3 + SpaceBetweenControlsXXX

        ' Display the current Race Name
        lbl_RaceNameS(RowIndex) = New Label
        ' The race-name label starts after the three buttons. It is left without text here and
        ' filled in by other code.
        lbl_RaceNameS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        lbl_RaceNameS(RowIndex).Font = New Font(spScreenFontName, FontSizeRaceName, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNameS(RowIndex).AutoSize = True
        lbl_RaceNameS(RowIndex).Visible = True
        pnl_RaceS(RowIndex).Controls.Add(lbl_RaceNameS(RowIndex))

        ' XXX is reset to just after the race-number label, so the hidden cancel button and
        ' race-name combo box occupy the same horizontal slot as the Delete, Change and Move
        ' buttons on the same row.
        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Cancel Cancel a race Change during TAL
        btn_CancelChangeS(RowIndex) = New System.Windows.Forms.Button
        btn_CancelChangeS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_CancelChangeS(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelChangeS(RowIndex).AutoSize = True
        btn_CancelChangeS(RowIndex).BackColor = ButtonBackColor
        btn_CancelChangeS(RowIndex).Text = ButtonTextCancelChangeRace
        btn_CancelChangeS(RowIndex).Width = LengthButton4
        AddHandler btn_CancelChangeS(RowIndex).Click, AddressOf Handler_btn_CancelChangeS_Click
        pnl_RaceS(RowIndex).Controls.Add(btn_CancelChangeS(RowIndex))
        ' Hidden after being added, so it only overlaps the normal buttons on screen if both are
        ' made visible.
        btn_CancelChangeS(RowIndex).Visible = False

        XXX = XXX + LengthButton4 + SpaceBetweenControlsXXX

        ' Change a Race Name
        cbox_NewRaceNameS(RowIndex) = New System.Windows.Forms.ComboBox()
        cbox_NewRaceNameS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        cbox_NewRaceNameS(RowIndex).Font = New Font("Arial", 8)
        ' The size is fixed at 200 pixels wide rather than following the content.
        cbox_NewRaceNameS(RowIndex).Size = New Size(200, cbox_NewRaceNameS(RowIndex).Width)
        ' DropDownList lets the user only pick an existing entry, so a selection always matches
        ' one of the items added below.
        cbox_NewRaceNameS(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewRaceNameS(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewRaceNameS_SelectedIndexChanged
        pnl_RaceS(RowIndex).Controls.Add(cbox_NewRaceNameS(RowIndex))
        ' Item 0 is an empty entry and items 1 to tmpOrgNumRaces follow xRT.Race in order, so
        ' combo index j corresponds to xRT.Race(j).
        cbox_NewRaceNameS(RowIndex).Items.Add("".ToString)
        ' If tmpOrgNumRaces is 0 or less the loop does not run and the list holds only the blank
        ' entry.
        For j As Integer = 1 To tmpOrgNumRaces
            cbox_NewRaceNameS(RowIndex).Items.Add(xRT.Race(j).ToString)
        Next
        ' Up to 30 race names are shown in the drop-down before it scrolls.
        cbox_NewRaceNameS(RowIndex).MaxDropDownItems = 30
        cbox_NewRaceNameS(RowIndex).Visible = False

        ' Reset again to the same start position, so the cancel-move button shares the slot used
        ' by the cancel-change button and the race-name combo box.
        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Cancel a Race Change
        btn_CancelMoveRaceToPosS(RowIndex) = New System.Windows.Forms.Button
        btn_CancelMoveRaceToPosS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_CancelMoveRaceToPosS(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        ' Unlike the other buttons this one is not AutoSize, so its size comes only from
        ' LengthButton5 and the default height.
        btn_CancelMoveRaceToPosS(RowIndex).AutoSize = False
        btn_CancelMoveRaceToPosS(RowIndex).BackColor = ButtonBackColor
        btn_CancelMoveRaceToPosS(RowIndex).Text = ButtonTextCancelMoveRace
        btn_CancelMoveRaceToPosS(RowIndex).Width = LengthButton5
        AddHandler btn_CancelMoveRaceToPosS(RowIndex).Click, AddressOf Handler_btn_CancelMoveRaceToPosS_Click
        pnl_RaceS(RowIndex).Controls.Add(btn_CancelMoveRaceToPosS(RowIndex))
        btn_CancelMoveRaceToPosS(RowIndex).Visible = False

        XXX = XXX + LengthButton5 + SpaceBetweenControlsXXX

        ' Move Race to Position Lead Text
        lbl_MoveRaceToPosLeadTextS(RowIndex) = New Label
        lbl_MoveRaceToPosLeadTextS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        lbl_MoveRaceToPosLeadTextS(RowIndex).Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveRaceToPosLeadTextS(RowIndex).AutoSize = True
        pnl_RaceS(RowIndex).Controls.Add(lbl_MoveRaceToPosLeadTextS(RowIndex))
        lbl_MoveRaceToPosLeadTextS(RowIndex).Visible = False

        ' The lead-text label gets a fixed 100-pixel allowance instead of a length constant, so
        ' the position combo box starts 100 pixels after the label's left edge.
        XXX = XXX + 100

        ' Pos Num Combobox
        cbox_NewPosNumS(RowIndex) = New System.Windows.Forms.ComboBox()
        cbox_NewPosNumS(RowIndex).Text = ""
        cbox_NewPosNumS(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        cbox_NewPosNumS(RowIndex).Font = New Font("Arial", 8)
        ' A 30-pixel-wide box that keeps its default height, enough for a short position number.
        cbox_NewPosNumS(RowIndex).Size = New Size(30, cbox_NewPosNumS(RowIndex).Height)
        cbox_NewPosNumS(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewPosNumS(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewPosNumS_SelectedIndexChanged
        pnl_RaceS(RowIndex).Controls.Add(cbox_NewPosNumS(RowIndex))
        cbox_NewPosNumS(RowIndex).Visible = False

        ' The panel height is the button height plus the top and bottom margins. Row 1's value
        ' becomes the pitch used by every later row in the formula above, so changing this changes
        ' the whole panel's stacking.
        pnl_RaceS(RowIndex).Height = MarginYYY + btn_CancelChangeS(RowIndex).Height + MarginYYY

    End Sub
    ' {---------------------------------------------------}

    ' {---------------------------------------------------}
    ' { Routine Creates Controls for Race Panels         }
    ' {                                                   }
    ' { Input: RowIndex = The Race Panel to Create      }
    ' {                                                   }
    ' { Output: above structures are filled               }
    ' {         and variables pnl_RaceH[...]            }
    ' {              lbl_RaceNumH[...]                  }
    ' {              lbl_RaceNameH[...]                 }
    ' {              btn_CancelChangeH[...]            }
    ' {              btn_ChangeRaceH[...]              }
    ' {              btn_DelRaceH[...]                 }
    ' {              btn_MoveRaceToPosH[...]           }
    ' {              cbox_NewRaceNameH[...]            }
    ' {               btn_CancelMoveRaceToPosH[...]    }
    ' {               lbl_MoveRaceToPosLeadTextH[...]  }
    ' {               cbox_NewPosNumH[...]             }
    ' {                   are filled with data            }
    ' {                   and must be Displayed        }
    ' {                                                   }
    Private Sub CHCR(ByVal RowIndex As Integer)
        ' Same positioning rule as CSCR, but based on pnl_RaceH(1), so the heat rows also must be
        ' built starting at row 1.
        If RowIndex = 1 Then
            YY = MarginYY
        Else
            YY = MarginYY + (RowIndex - 1) * (pnl_RaceH(1).Height + SpaceBetweenRacePanels)
        End If
        XX = MarginXX

        pnl_RaceH(RowIndex) = New Panel
        pnl_RaceH(RowIndex).Location = New System.Drawing.Point(XX, YY)
        pnl_RaceH(RowIndex).BackColor = PanelBackColor
        pnl_RaceH(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_RaceH(RowIndex).Width = RacePanelLength
        ' to add a vertical scroll bar to the
        ' RaceH panel dock it to the upper
        ' edge of the SessionH Panel
        pnl_Heat.Controls.Add(pnl_RaceH(RowIndex))

        ' Race Number Label
        XXX = MarginXXX
        YYY = MarginYYY
        lbl_RaceNumH(RowIndex) = New Label
        lbl_RaceNumH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        lbl_RaceNumH(RowIndex).Font = New Font(spScreenFontName, FontSizeRaceNum, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNumH(RowIndex).AutoSize = True
        lbl_RaceNumH(RowIndex).Text = "Race " & RowIndex
        pnl_RaceH(RowIndex).Controls.Add(lbl_RaceNumH(RowIndex))

        ' In this row the order after the race label is Change, Move, then Delete, which differs
        ' from the session row order of Delete, Change, Move.
        XXX = XXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Change Race Button
        btn_ChangeRaceH(RowIndex) = New System.Windows.Forms.Button
        btn_ChangeRaceH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_ChangeRaceH(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_ChangeRaceH(RowIndex).AutoSize = True
        btn_ChangeRaceH(RowIndex).BackColor = ButtonBackColor
        btn_ChangeRaceH(RowIndex).Text = ButtonTextChangeRace
        ' Fixing the width after AutoSize makes the button reserve LengthButton2, matching the
        ' cursor advance on the next step.
        btn_ChangeRaceH(RowIndex).Width = LengthButton2
        AddHandler btn_ChangeRaceH(RowIndex).Click, AddressOf Handler_btn_ChangeRaceH_Click
        pnl_RaceH(RowIndex).Controls.Add(btn_ChangeRaceH(RowIndex))

        XXX = XXX + LengthButton2 + SpaceBetweenControlsXXX

        ' Move Race To Position Number Button
        btn_MoveRaceToPosH(RowIndex) = New System.Windows.Forms.Button
        btn_MoveRaceToPosH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_MoveRaceToPosH(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveRaceToPosH(RowIndex).AutoSize = True
        btn_MoveRaceToPosH(RowIndex).BackColor = ButtonBackColor
        btn_MoveRaceToPosH(RowIndex).Text = ButtonTextMoveRaceToPos
        btn_MoveRaceToPosH(RowIndex).Width = LengthButton3
        AddHandler btn_MoveRaceToPosH(RowIndex).Click, AddressOf Handler_btn_MoveRaceToPosH_Click
        pnl_RaceH(RowIndex).Controls.Add(btn_MoveRaceToPosH(RowIndex))

        XXX = XXX + LengthButton3 + SpaceBetweenControlsXXX

        ' Delete Race Button
        btn_DelRaceH(RowIndex) = New System.Windows.Forms.Button
        btn_DelRaceH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_DelRaceH(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_DelRaceH(RowIndex).AutoSize = True
        btn_DelRaceH(RowIndex).BackColor = ButtonBackColor
        btn_DelRaceH(RowIndex).Text = ButtonTextDeleteRace
        ' Heat rows wire their own Delete handler, separate from the session handler used in CSCR.
        AddHandler btn_DelRaceH(RowIndex).Click, AddressOf Handler_btn_DelRaceH_Click
        pnl_RaceH(RowIndex).Controls.Add(btn_DelRaceH(RowIndex))

        ' The advance uses LengthButton1, the same Delete-button constant CSCR uses, so the
        ' race-name label in both layouts starts after the same total of the three button lengths.
        XXX = XXX + LengthButton1 + SpaceBetweenControlsXXX

        ' Display the current Race Name
        lbl_RaceNameH(RowIndex) = New Label
        lbl_RaceNameH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        lbl_RaceNameH(RowIndex).Font = New Font(spScreenFontName, FontSizeRaceName, FontStyle.Bold Or FontStyle.Italic)
        lbl_RaceNameH(RowIndex).AutoSize = True
        pnl_RaceH(RowIndex).Controls.Add(lbl_RaceNameH(RowIndex))

        ' The cursor returns to just after the race-number label, so the hidden controls overlap
        ' the Change, Move and Delete buttons on the same row.
        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Cancel Cancel a race Change
        btn_CancelChangeH(RowIndex) = New System.Windows.Forms.Button
        btn_CancelChangeH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_CancelChangeH(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        ' In the heat row this cancel button is not AutoSize, whereas its session counterpart is.
        btn_CancelChangeH(RowIndex).AutoSize = False
        btn_CancelChangeH(RowIndex).BackColor = ButtonBackColor
        btn_CancelChangeH(RowIndex).Text = ButtonTextCancelChangeRace
        btn_CancelChangeH(RowIndex).Width = LengthButton4
        AddHandler btn_CancelChangeH(RowIndex).Click, AddressOf Handler_btn_CancelChangeH_Click
        pnl_RaceH(RowIndex).Controls.Add(btn_CancelChangeH(RowIndex))
        btn_CancelChangeH(RowIndex).Visible = False

        ' Same sum as CSCR, with the terms in a different order.
        XXX = XXX + SpaceBetweenControlsXXX + LengthButton4

        ' Change a Race Name Name
        cbox_NewRaceNameH(RowIndex) = New System.Windows.Forms.ComboBox()
        cbox_NewRaceNameH(RowIndex).Text = ""
        cbox_NewRaceNameH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        cbox_NewRaceNameH(RowIndex).Font = New Font("Arial", 8)
        cbox_NewRaceNameH(RowIndex).Size = New Size(200, cbox_NewRaceNameH(RowIndex).Width)
        cbox_NewRaceNameH(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewRaceNameH(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewRaceNameH_SelectedIndexChanged
        pnl_RaceH(RowIndex).Controls.Add(cbox_NewRaceNameH(RowIndex))
        cbox_NewRaceNameH(RowIndex).Visible = False
        ' Text is set to empty again after the control is added to the panel, and the items are
        ' cleared, so the list is rebuilt from scratch before the blank entry and the race names
        ' are added.
        cbox_NewRaceNameH(RowIndex).Text = ""
        cbox_NewRaceNameH(RowIndex).Items.Clear()
        cbox_NewRaceNameH(RowIndex).Items.Add("".ToString)
        ' As in CSCR, index 0 is blank and index j maps to xRT.Race(j). The list is built from the
        ' race list current at creation time.
        For j As Integer = 1 To tmpOrgNumRaces
            cbox_NewRaceNameH(RowIndex).Items.Add(xRT.Race(j).ToString)
        Next
        cbox_NewRaceNameH(RowIndex).MaxDropDownItems = 30

        XXX = MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX

        ' Cancel a Race Change
        btn_CancelMoveRaceToPosH(RowIndex) = New System.Windows.Forms.Button
        btn_CancelMoveRaceToPosH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        btn_CancelMoveRaceToPosH(RowIndex).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveRaceToPosH(RowIndex).AutoSize = False
        btn_CancelMoveRaceToPosH(RowIndex).BackColor = ButtonBackColor
        btn_CancelMoveRaceToPosH(RowIndex).Text = ButtonTextCancelMoveRace
        btn_CancelMoveRaceToPosH(RowIndex).Width = LengthButton5
        AddHandler btn_CancelMoveRaceToPosH(RowIndex).Click, AddressOf Handler_btn_CancelMoveRaceToPosH_Click
        pnl_RaceH(RowIndex).Controls.Add(btn_CancelMoveRaceToPosH(RowIndex))
        btn_CancelMoveRaceToPosH(RowIndex).Visible = False

        ' Advances past the cancel-move button to place the lead-text label, just as in CSCR.
        XXX = XXX + SpaceBetweenControlsXXX + LengthButton5

        lbl_MoveRaceToPosLeadTextH(RowIndex) = New Label
        lbl_MoveRaceToPosLeadTextH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        lbl_MoveRaceToPosLeadTextH(RowIndex).Font = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveRaceToPosLeadTextH(RowIndex).AutoSize = True
        ' The lead text starts empty. Other code fills it when the move option is shown.
        lbl_MoveRaceToPosLeadTextH(RowIndex).Text = ""
        pnl_RaceH(RowIndex).Controls.Add(lbl_MoveRaceToPosLeadTextH(RowIndex))
        lbl_MoveRaceToPosLeadTextH(RowIndex).Visible = False

        ' The same fixed 100-pixel allowance for the lead text as in the session row.
        XXX = XXX + 100

        ' Pos Num Combobox
        cbox_NewPosNumH(RowIndex) = New System.Windows.Forms.ComboBox()
        cbox_NewPosNumH(RowIndex).Text = ""
        cbox_NewPosNumH(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        cbox_NewPosNumH(RowIndex).Font = New Font("Arial", 8)
        cbox_NewPosNumH(RowIndex).Size = New Size(30, cbox_NewPosNumH(RowIndex).Height)
        cbox_NewPosNumH(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewPosNumH(RowIndex).SelectedIndexChanged, AddressOf Handler_cbox_NewPosNumH_SelectedIndexChanged
        pnl_RaceH(RowIndex).Controls.Add(cbox_NewPosNumH(RowIndex))
        cbox_NewPosNumH(RowIndex).Visible = False

        ' The height is based on the Change button, not the cancel button as in CSCR. Row 1's
        ' value sets the pitch for all heat rows.
        pnl_RaceH(RowIndex).Height = MarginYYY + btn_ChangeRaceH(RowIndex).Height + MarginYYY

    End Sub
    ' {---------------------------------------------------}
#End Region

    ''' <summary>
    ''' Adds a race, chosen from the full race list, to the active session. The new race is placed
    ''' last in each heat, and the user is told to reposition it with the move option.
    ''' </summary>
    Private Sub btn_AddRaceS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_AddRaceS.Click
        ' The active session number is captured once and used for every check and call below.
        Dim c As Integer = ActiveSession
        ' When the Add button is disabled for this session, a message form built from
        ' newSpecificText is shown and nothing changes.
        If Not ControlEnabled(GroupID("AddRaceS"), c, 0) Then
            Dim f As New frm_ChOssMsg(2, newSpecificText, 1)
            f.ShowDialog()
            f.Dispose()
            Exit Sub ' exit here if the add button is disabled
        End If
        Dim tmpRaceName As String                ' used to temp store the new race name selected
        ' The array is sized tmpOrgNumRaces, giving indexes 0 to tmpOrgNumRaces. The loop fills 1
        ' upward, leaving element 0 empty.
        Dim tmpRaceLst(tmpOrgNumRaces) As String ' used to temp store the list of races in the Sessions Heats
        For i As Integer = 1 To tmpOrgNumRaces
            tmpRaceLst(i) = xRT.Race(i)
        Next

        ' Display the Confirmation Message
        If tmpOrgNumRaces > 0 Then
            ' The race list array is passed to the selection dialog. Arrays are reference types,
            ' so the dialog can write into the same array that is read afterwards.
            Dim frmAdd As New frm_ChOss1Add(2, tmpRaceLst, "N/A", Nothing, 0, 0)
            UserResponce = frmAdd.ShowDialog()
            frmAdd.Dispose()
            ' The chosen race name is read from element 0, the slot the copy loop leaves unfilled.
            tmpRaceName = tmpRaceLst(0)
            ' Only Cancel aborts here. Any other result continues to the confirmation step.
            If UserResponce = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            ' With no races in the list the selection dialog is never opened.
            MsgBox("There are no Races to add.")
            Exit Sub
        End If

        ' if isn't disabled, show and process the Confirmation Message dialog box #2
        If Not spDisSaveMsg2 Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Adding a Race"
            MsgLine(1) = "You have chosen to add the " & tmpRaceName & " race." & vbCrLf & vbCrLf
            ' The wording depends on whether the session is ordinary heats, semi-finals or finals.
            ' These three checks are tried in that order.
            If Comp.isSession(c) Then
                MsgLine(2) = "This race will be added to all Heats in " & Comp.SessionDesc(c, True, True) & "." & vbCrLf & vbCrLf
                MsgLine(3) = "The race will be added as the last race in the Heats." & vbCrLf & vbCrLf
            ElseIf Comp.isSemiFinal(c) Then
                MsgLine(2) = "This race will be added to all the Semi-finals." & vbCrLf & vbCrLf
                MsgLine(3) = "The race will be added as the last race in each semi-final." & vbCrLf & vbCrLf
            ElseIf Comp.isFinal(c) Then
                MsgLine(2) = "This race will be added to all the Finals." & vbCrLf & vbCrLf
                MsgLine(3) = "The race will be added as the last race in the Finals." & vbCrLf & vbCrLf
            Else
                ' In this branch MsgLine(2) and MsgLine(3) are not set, but the confirmation is
                ' still shown.
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If
            MsgLine(4) = "Use the 'Move this Race' option to position the race correctly." & vbCrLf & vbCrLf
            ' The opt-out flag is cleared before each dialog, so a value left from an earlier
            ' dialog cannot carry over.
            tmpDisFutureSaveMsgs(0) = False
            Dim frmConf As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frmConf.ShowDialog()
            frmConf.Dispose()
            ' If the user ticks the option to stop these messages, spDisSaveMsg2 suppresses the
            ' confirmation for later adds and deletes, since both handlers check it.
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else : UserResponce = Windows.Forms.DialogResult.Yes

        End If
        ' The add happens only on an explicit Yes, whether from the dialog or forced by the
        ' opt-out.
        If UserResponce = Windows.Forms.DialogResult.Yes Then
            ' Called with 1 and the session's heat count, matching the message that the race goes
            ' into every heat of the session.
            CommonHandler_AddRace(c, tmpRaceName, 1, ChOss.NumHeats(c))
            ReDisplaySessionPanel(c)
            RegisterUserInput(False)
            ' If the session already has points, tmpReSeed is set so a new seeding is done after
            ' the race list changes.
            If SessionHavePoints(c) = True Then
                tmpReSeed = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes one race from every heat of a session, identified from the clicked row's Delete
    ''' button.
    ''' </summary>
    Private Sub Handler_btn_DelRaceS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpRaceName As String           ' used to save temp the race name to be deleted
        ' The button's Name must have the form session number, dot, race number. CType to Integer
        ' throws if either part is not a valid number or the dot is missing.
        Dim tmp() As String = CType(Sender, Button).Name.Split("."c)    'Array holding strings from split routine
        Dim tmpSessionNum As Integer = CType(tmp(0), Integer)   ' holds the session number, it's the first name in the arr[]
        Dim tmpRaceNum As Integer = CType(tmp(1), Integer)  ' holds the race number to be deleted, it's the second name in the arr[]

        ' The same enabled check as in the add handler, but keyed to the clicked button's session
        ' rather than ActiveSession.
        If Not ControlEnabled(GroupID("DelRaceS"), tmpSessionNum, 0) Then
            Dim f As New frm_ChOssMsg(2, newSpecificText, 1)
            f.ShowDialog()
            f.Dispose()
            Exit Sub ' exit here if the delete button is disabled
        End If

        ' The name is taken from heat 1 and used only in the confirmation text.
        tmpRaceName = ChOss.Races(tmpSessionNum, 1, tmpRaceNum) ' save the race name

        ' AutoScrollPosition.Y reads as zero or negative when the form is scrolled, so the value
        ' is saved here and negated with Math.Abs when it is set back.
        VScrollPos = AutoScrollPosition.Y

        ' The race count of heat 1 stands for the whole session. At exactly sp_MinNumRaces the
        ' delete is refused before any confirmation is shown.
        If ChOss.NumRaces(tmpSessionNum, 1) = sp_MinNumRaces Then
            MsgBox("The minimum allowed races in a heat is " & sp_MinNumRaces & ".", MsgBoxStyle.Information, "Minimun number of races...")
            Exit Sub
        End If

        ' if isn't disabled, show and process the Confirmation Message dialog box 
        If Not spDisSaveMsg2 Then
            ReDim MsgLine(4)
            MsgLine(0) = "Confirmation - Deleting a Race"
            MsgLine(1) = "You have chosen to delete the " & tmpRaceName & " race." & vbCrLf & vbCrLf
            If Comp.isSession(tmpSessionNum) Then
                MsgLine(2) = "This race will be deleted from all Heats in " & Comp.SessionDesc(tmpSessionNum, True, True) & "." & vbCrLf & vbCrLf
            ElseIf Comp.isSemiFinal(tmpSessionNum) Then
                MsgLine(2) = "This race will be deleted from all the semi-finals." & vbCrLf & vbCrLf
            ElseIf Comp.isFinal(tmpSessionNum) Then
                ' For finals the session description is built with its first flag False, unlike
                ' the heats case, which passes True.
                MsgLine(2) = "This race will be deleted from all the finals in " & Comp.SessionDesc(tmpSessionNum, False, True) & "." & vbCrLf & vbCrLf
            Else
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If
            MsgLine(3) = "If this race have received any points in any of the heats then those points will also be deleted." & vbCrLf & vbCrLf

            ' Cleared before the dialog, so only a tick made in this dialog can set spDisSaveMsg2.
            tmpDisFutureSaveMsgs(0) = False
            Dim frmConf As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frmConf.ShowDialog()
            frmConf.Dispose()
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else : UserResponce = Windows.Forms.DialogResult.Yes

        End If
        ' The scroll position is restored after the dialog and before any redraw, whatever the
        ' user answered.
        AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))          ' redraw screen page at start of session line
        If UserResponce = Windows.Forms.DialogResult.Yes Then                           ' if Yes, delete all race's data
            ' Called with 1 and the session's heat count, so the race number is removed from every
            ' heat of the session.
            CommonHandler_DelRace(tmpSessionNum, tmpRaceNum, 1, ChOss.NumHeats(tmpSessionNum))
            ReDisplaySessionPanel(tmpSessionNum)
            RegisterUserInput(False)
            ' Points already awarded in the session trigger a re-seed, because deleting the race
            ' also deletes its points.
            If SessionHavePoints(tmpSessionNum) Then tmpReSeed = True          ' if race has points, do a new seeding
        End If
        ' try to put the focus on the Race button
        If tmpRaceNum > ChOss.NumRaces(tmpSessionNum, 1) Then
            pnl_RaceS(ChOss.NumRaces(tmpSessionNum, 1)).Focus()
        Else
            pnl_RaceS(tmpRaceNum).Focus()
        End If
        ' Focus finally rests on lbl_Heading, after one of the race panels.
        lbl_Heading.Focus()
        ' The scroll position is restored a second time because changing focus can scroll the form
        ' to bring the focused control into view.
        AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))          ' redraw screen page at start of session line
    End Sub

End Class
