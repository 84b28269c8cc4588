' Stretches the data-entry rows of the form's panels across each panel's current client width and
' moves each column heading over its column. One method works through the panels in a fixed order:
' unit, riders, ponies, trainer, parents, grooms, arena party, assistant referees, the
' additional-info box and the flag panel. In each panel the row's free width is split by
' percentages, and each box is placed right after the one before it plus a fixed gap. comp.type
' chooses which unit, rider and flag layouts run, and comp.NumRidersInUnit sets how many indexed
' rows are laid out.
Imports System.Math
Imports System.Console
Imports System.Drawing.Printing


Imports xl = GemBox.Spreadsheet

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

#Region "ReDisplay"
    ''' <summary>
    ''' Works only from the controls' current geometry and from comp. In every text-box row the
    ''' first box keeps its own location and anchors the row, every later box is chained off its
    ''' left neighbour, and each box keeps its own y. Heading labels change only their x, so rows
    ''' and headings keep the vertical spacing set elsewhere.
    ''' </summary>
    Private Sub ReDisplayPanelsInternally()

        ' Reloaded from the panel being laid out at the start of each section, so each section
        ' sizes its row against its own panel only.
        Dim pnlclientw As Integer
        ' Used both as the gap between neighbouring boxes and as the right margin. That is why
        ' each widthi subtracts space once per column: a row of n columns has n-1 gaps plus one
        ' margin.
        Const space = 5 'pixels between panels

        ' The pixel width shared out among a row's columns: the panel's client width, minus the
        ' first box's x, minus the gaps and the margin.
        Dim widthi As Integer = 0
        Dim maxwi As Integer = 5

        pnlclientw = 0
        ' Each of these first holds a column's percentage and is then overwritten in place with
        ' that column's pixel width.
        Dim w1, w2, w3, w4, w5, w6, w7, w8 As Integer
        ' For an individual competition, the unit panel holds two rows: the unit's name, colour
        ' and club, and below it the single rider's licence, age, phone, email, height and weight.
        If comp.type = "Ind" Then
            pnlclientw = pnl2_Unit.ClientSize.Width
            ' Three columns need two gaps and one right margin, hence 3 * space. Example: client
            ' width 600 with the name box at x 10 gives widthi = 600 - 10 - 15 = 575.
            widthi = pnlclientw - tbox2_UnitName.Location.X - (3 * space)

            'LEVEL 3 RESIZING WITHIN "UNIT"
            w1 = 50 : w2 = 30 : w3 = 20
            ' The percentages must add up to 100 for the row to end at the right margin. The sum
            ' is checked only when M12.tpAutoTest is set, and a failure only shows a message; the
            ' layout still goes on.
            If M12.tpAutoTest Then
                If w1 + w2 + w3 <> 100 Then
                    MsgBox("ERROR")
                End If
            End If

            ' The / operator gives a Double, and storing it in an Integer rounds it to the nearest
            ' whole number, with halves going to the even one. With widthi 575: 287.5 becomes 288,
            ' 172.5 becomes 172, and 115 stays 115. These add up exactly to 575.
            w1 = widthi * w1 / 100
            w2 = widthi * w2 / 100
            w3 = widthi * w3 / 100

            'tbox2_UnitName is relative to tbox2_UnitName.Location
            tbox2_UnitName.Location = New Point(tbox2_UnitName.Location.X, tbox2_UnitName.Location.Y)
            ' The name box keeps its x, so the whole row grows rightwards from wherever the
            ' designer placed it.
            tbox2_UnitName.Width = w1

            'tbox2_UnitColor is relative to tbox2_UnitName.Location & tbox2_UnitName.Width
            tbox2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + w1 + space, tbox2_UnitColor.Location.Y)
            tbox2_UnitColor.Width = w2

            'tbox2_UnitClub is relative to tbox2_UnitColor.Location & tbox2_UnitColor.Width
            tbox2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + w2 + space, tbox2_UnitClub.Location.Y)
            tbox2_UnitClub.Width = w3

            ' Each heading takes the left x of the box under it and keeps its own y.
            lbl2_UnitColor.Location = New Point(tbox2_UnitColor.Location.X, lbl2_UnitColor.Location.Y)
            lbl2_UnitClub.Location = New Point(tbox2_UnitClub.Location.X, lbl2_UnitClub.Location.Y)
            ' Raising the headings to the top of the z-order keeps them visible wherever they
            ' overlap the widened boxes.
            lbl2_UnitColor.BringToFront()
            lbl2_UnitClub.BringToFront()

            pnlclientw = pnl2_Unit.ClientSize.Width
            ' The second row shares the unit panel but starts at the first rider licence box. It
            ' has six columns, so six spaces come off the width. Only index 1 of the rider arrays
            ' is used here.
            widthi = pnlclientw - tbox2_RiderLicence(1).Location.X - (6 * space)

            w1 = 20 : w2 = 15 : w3 = 15 : w4 = 30 : w5 = 10 : w6 = 10
            If M12.tpAutoTest Then
                If w1 + w2 + w3 + w4 + w5 + w6 <> 100 Then
                    MsgBox("ERROR")
                End If
            End If

            ' The split is 20/15/15/30/10/10, and each share is rounded on its own in the same way
            ' as above.
            w1 = widthi * w1 / 100
            w2 = widthi * w2 / 100
            w3 = widthi * w3 / 100
            w4 = widthi * w4 / 100
            w5 = widthi * w5 / 100
            w6 = widthi * w6 / 100

            'tbox2_RiderLicence(1) is relative to tbox2_RiderLicence(1).Location
            tbox2_RiderLicence(1).Location = New Point(tbox2_RiderLicence(1).Location.X, tbox2_RiderLicence(1).Location.Y)
            tbox2_RiderLicence(1).Width = w1

            'tbox2_RiderAge(1) is relative to tbox2_RiderLicence(1).Location & tbox2_RiderLicence(1).Width
            tbox2_RiderAge(1).Location = New Point(tbox2_RiderLicence(1).Location.X + w1 + space, tbox2_RiderAge(1).Location.Y)
            tbox2_RiderAge(1).Width = w2

            'tbox2_UnitPhone is relative to tbox2_RiderAge(1).Location & tbox2_RiderAge(1).Width
            tbox2_UnitPhone.Location = New Point(tbox2_RiderAge(1).Location.X + w2 + space, tbox2_UnitPhone.Location.Y)
            tbox2_UnitPhone.Width = w3

            'tbox2_UnitEmail is relative to tbox2_UnitPhone.Location & tbox2_UnitPhone.Width
            tbox2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + w3 + space, tbox2_UnitEmail.Location.Y)
            tbox2_UnitEmail.Width = w4

            'tbox2_RiderHeight(1) is relative to tbox2_UnitEmail.Location & tbox2_UnitEmail.Width
            tbox2_RiderHeight(1).Location = New Point(tbox2_UnitEmail.Location.X + w4 + space, tbox2_RiderHeight(1).Location.Y)
            tbox2_RiderHeight(1).Width = w5

            'tbox2_RiderWeight(1) is relative to tbox2_RiderHeight(1).Location & tbox2_RiderHeight(1).Width
            tbox2_RiderWeight(1).Location = New Point(tbox2_RiderHeight(1).Location.X + w5 + space, tbox2_RiderWeight(1).Location.Y)
            tbox2_RiderWeight(1).Width = w6

            ' The headings line up with the boxes of this second row, so they must be placed after
            ' all six boxes have been positioned.
            lbl2_RiderLicence.Location = New Point(tbox2_RiderLicence(1).Location.X, lbl2_RiderLicence.Location.Y)
            lbl2_RiderAge.Location = New Point(tbox2_RiderAge(1).Location.X, lbl2_RiderAge.Location.Y)
            lbl2_UnitPhone.Location = New Point(tbox2_UnitPhone.Location.X, lbl2_UnitPhone.Location.Y)
            lbl2_UnitEmail.Location = New Point(tbox2_UnitEmail.Location.X, lbl2_UnitEmail.Location.Y)
            lbl2_RiderHeight.Location = New Point(tbox2_RiderHeight(1).Location.X, lbl2_RiderHeight.Location.Y)
            lbl2_RiderWeight.Location = New Point(tbox2_RiderWeight(1).Location.X, lbl2_RiderWeight.Location.Y)
            lbl2_RiderLicence.BringToFront()
            lbl2_RiderAge.BringToFront()
            lbl2_UnitPhone.BringToFront()
            lbl2_UnitEmail.BringToFront()
            lbl2_RiderHeight.BringToFront()
            lbl2_RiderWeight.BringToFront()

        End If

        ' Pairs and teams get a single unit row of five columns, with phone and email appended
        ' after club. VB's Or evaluates both comparisons, which has no side effects here.
        If comp.type = "Pair" Or comp.type = "Team" Then

            pnlclientw = pnl2_Unit.ClientSize.Width
            widthi = pnlclientw - tbox2_UnitName.Location.X - (5 * space)

            w1 = 40 : w2 = 20 : w3 = 10 : w4 = 10 : w5 = 20
            If M12.tpAutoTest Then
                If w1 + w2 + w3 + w4 + w5 <> 100 Then
                    MsgBox("ERROR")
                End If
            End If

            ' Because each width is rounded on its own, the sum can drift from widthi. With widthi
            ' 575 the shares are 230, 115, 57.5→58, 57.5→58 and 115, which add up to 576, so the
            ' row ends one pixel past the intended margin.
            w1 = widthi * w1 / 100
            w2 = widthi * w2 / 100
            w3 = widthi * w3 / 100
            w4 = widthi * w4 / 100
            w5 = widthi * w5 / 100

            'tbox2_UnitName is relative to tbox2_UnitName.Location
            tbox2_UnitName.Location = New Point(tbox2_UnitName.Location.X, tbox2_UnitName.Location.Y)
            tbox2_UnitName.Width = w1

            'tbox2_UnitColor is relative to tbox2_UnitName.Location & tbox2_UnitName.Width
            tbox2_UnitColor.Location = New Point(tbox2_UnitName.Location.X + w1 + space, tbox2_UnitColor.Location.Y)
            tbox2_UnitColor.Width = w2

            'tbox2_UnitClub is relative to tbox2_UnitColor.Location & tbox2_UnitColor.Width
            tbox2_UnitClub.Location = New Point(tbox2_UnitColor.Location.X + w2 + space, tbox2_UnitClub.Location.Y)
            tbox2_UnitClub.Width = w3

            'tbox2_UnitPhone is relative to tbox2_UnitClub.Location & tbox2_UnitClub.Width
            tbox2_UnitPhone.Location = New Point(tbox2_UnitClub.Location.X + w3 + space, tbox2_UnitPhone.Location.Y)
            tbox2_UnitPhone.Width = w4

            'tbox2_UnitEmail is relative to tbox2_UnitPhone.Location & tbox2_UnitPhone.Width
            tbox2_UnitEmail.Location = New Point(tbox2_UnitPhone.Location.X + w4 + space, tbox2_UnitClub.Location.Y)
            tbox2_UnitEmail.Width = w5

            ' Only the four headings after the name column are moved; the unit name heading is
            ' left where it is.
            lbl2_UnitColor.Location = New Point(tbox2_UnitColor.Location.X, lbl2_UnitColor.Location.Y)
            lbl2_UnitClub.Location = New Point(tbox2_UnitClub.Location.X, lbl2_UnitClub.Location.Y)
            lbl2_UnitPhone.Location = New Point(tbox2_UnitPhone.Location.X, lbl2_UnitPhone.Location.Y)
            lbl2_UnitEmail.Location = New Point(tbox2_UnitEmail.Location.X, lbl2_UnitEmail.Location.Y)
            lbl2_UnitColor.BringToFront()
            lbl2_UnitClub.BringToFront()
            lbl2_UnitPhone.BringToFront()
            lbl2_UnitEmail.BringToFront()
        End If

        ' Rider details for pairs and teams live in their own panel, one row per rider with eight
        ' columns. Hence 8 * space comes off the width.
        If comp.type = "Pair" Or comp.type = "Team" Then
            pnlclientw = pnl2_Riders.ClientSize.Width
            widthi = pnlclientw - tbox2_RiderName(1).Location.X - (8 * space)

            w1 = 30 : w2 = 10 : w3 = 10 : w4 = 10 : w5 = 10 : w6 = 10 : w7 = 10 : w8 = 10
            If M12.tpAutoTest Then
                If w1 + w2 + w3 + w4 + w5 + w6 + w7 + w8 <> 100 Then
                    MsgBox("ERROR")
                End If
            End If

            ' The widths are computed once and reused for every rider row, so the columns line up
            ' vertically provided each row's name box starts at the same x.
            w1 = widthi * w1 / 100
            w2 = widthi * w2 / 100
            w3 = widthi * w3 / 100
            w4 = widthi * w4 / 100
            w5 = widthi * w5 / 100
            w6 = widthi * w6 / 100
            w7 = widthi * w7 / 100
            w8 = widthi * w8 / 100

            ' The control arrays are indexed from 1 and must have elements up to
            ' comp.NumRidersInUnit. If that count is 0 or less, the loop lays out no rows, yet the
            ' headings below still read element 1.
            For i = 1 To comp.NumRidersInUnit

                'tbox2_RiderName(i) is relative to tbox2_RiderName(i).Location
                tbox2_RiderName(i).Location = New Point(tbox2_RiderName(i).Location.X, tbox2_RiderName(i).Location.Y)
                tbox2_RiderName(i).Width = w1

                'tbox2_RiderClub(i) is relative to tbox2_RiderName(i).Location & tbox2_RiderName(i).Width
                tbox2_RiderClub(i).Location = New Point(tbox2_RiderName(i).Location.X + w1 + space, tbox2_RiderClub(i).Location.Y)
                tbox2_RiderClub(i).Width = w2

                'tbox2_RiderLicence(i) is relative to tbox2_RiderClub(i).Location & tbox2_RiderClub(i).Width
                tbox2_RiderLicence(i).Location = New Point(tbox2_RiderClub(i).Location.X + w2 + space, tbox2_RiderLicence(i).Location.Y)
                tbox2_RiderLicence(i).Width = w3

                'tbox2_RiderAge(i) is relative to tbox2_RiderLicence(i).Location & tbox2_RiderLicence(i).Width
                tbox2_RiderAge(i).Location = New Point(tbox2_RiderLicence(i).Location.X + w3 + space, tbox2_RiderAge(i).Location.Y)
                tbox2_RiderAge(i).Width = w4

                'tbox2_RiderPhone(i) is relative to tbox2_RiderAge(i).Location & tbox2_RiderAge(i).Width
                tbox2_RiderPhone(i).Location = New Point(tbox2_RiderAge(i).Location.X + w4 + space, tbox2_RiderPhone(i).Location.Y)
                tbox2_RiderPhone(i).Width = w5

                'tbox2_RiderEmail(i) is relative to tbox2_RiderPhone(i).Location & tbox2_RiderPhone(i).Width
                tbox2_RiderEmail(i).Location = New Point(tbox2_RiderPhone(i).Location.X + w5 + space, tbox2_RiderEmail(i).Location.Y)
                tbox2_RiderEmail(i).Width = w6

                'tbox2_RiderHeight(i) is relative to tbox2_RiderEmail(i).Location & tbox2_RiderEmail(i).Width
                tbox2_RiderHeight(i).Location = New Point(tbox2_RiderEmail(i).Location.X + w6 + space, tbox2_RiderHeight(i).Location.Y)
                tbox2_RiderHeight(i).Width = w7

                'tbox2_RiderWeight(i) is relative to tbox2_RiderHeight(i).Location & tbox2_RiderHeight(i).Width
                tbox2_RiderWeight(i).Location = New Point(tbox2_RiderHeight(i).Location.X + w7 + space, tbox2_RiderWeight(i).Location.Y)
                tbox2_RiderWeight(i).Width = w8

            Next

            ' The headings follow rider 1's boxes; the rows below fall under them only because
            ' they share the same widths and chaining.
            lbl2_RiderName.Location = New Point(tbox2_RiderName(1).Location.X, lbl2_RiderName.Location.Y)
            lbl2_RiderClub.Location = New Point(tbox2_RiderClub(1).Location.X, lbl2_RiderClub.Location.Y)
            lbl2_RiderLicence.Location = New Point(tbox2_RiderLicence(1).Location.X, lbl2_RiderLicence.Location.Y)
            lbl2_RiderAge.Location = New Point(tbox2_RiderAge(1).Location.X, lbl2_RiderAge.Location.Y)
            lbl2_RiderPhone.Location = New Point(tbox2_RiderPhone(1).Location.X, lbl2_RiderPhone.Location.Y)
            lbl2_RiderEmail.Location = New Point(tbox2_RiderEmail(1).Location.X, lbl2_RiderEmail.Location.Y)
            lbl2_RiderHeight.Location = New Point(tbox2_RiderHeight(1).Location.X, lbl2_RiderHeight.Location.Y)
            lbl2_RiderWeight.Location = New Point(tbox2_RiderWeight(1).Location.X, lbl2_RiderWeight.Location.Y)
            lbl2_RiderName.BringToFront()
            lbl2_RiderClub.BringToFront()
            lbl2_RiderLicence.BringToFront()
            lbl2_RiderAge.BringToFront()
            lbl2_RiderPhone.BringToFront()
            lbl2_RiderEmail.BringToFront()
            lbl2_RiderHeight.BringToFront()
            lbl2_RiderWeight.BringToFront()
        End If

        ' The pony rows and every section after this run for any comp.type, including values other
        ' than Ind, Pair and Team.
        pnlclientw = pnl2_Ponies.ClientSize.Width
        widthi = pnlclientw - tbox2_PonyName(1).Location.X - (6 * space)

        ' w9 is a separate variable for the owner column. The six shares are 30/10/10/10/15/25 of
        ' a width that has had six spaces removed.
        Dim w9 As Integer
        w1 = 30 : w2 = 10 : w3 = 10 : w4 = 10 : w5 = 15 : w9 = 25
        If M12.tpAutoTest Then
            If w1 + w2 + w3 + w4 + w5 + w9 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100
        w3 = widthi * w3 / 100
        w4 = widthi * w4 / 100
        w5 = widthi * w5 / 100
        w9 = widthi * w9 / 100

        ' There is one pony row per rider, using the same 1-based index range as the rider rows.
        For i = 1 To comp.NumRidersInUnit

            'tbox2_PonyName(i) is relative to tbox2_PonyName(i).Location
            tbox2_PonyName(i).Location = New Point(tbox2_PonyName(i).Location.X, tbox2_PonyName(i).Location.Y)
            tbox2_PonyName(i).Width = w1

            'tbox2_PonyLicence(i) is relative to tbox2_PonyName(i).Location & tbox2_PonyName(i).Width
            tbox2_PonyLicence(i).Location = New Point(tbox2_PonyName(i).Location.X + w1 + space, tbox2_PonyLicence(i).Location.Y)
            tbox2_PonyLicence(i).Width = w2

            'tbox2_PonyAge(i) is relative to tbox2_PonyLicence(i).Location & tbox2_PonyLicence(i).Width
            tbox2_PonyAge(i).Location = New Point(tbox2_PonyLicence(i).Location.X + w2 + space, tbox2_PonyAge(i).Location.Y)
            tbox2_PonyAge(i).Width = w3

            'tbox2_PonyHeight(i) is relative to tbox2_PonyAge(i).Location & tbox2_PonyAge(i).Width
            tbox2_PonyHeight(i).Location = New Point(tbox2_PonyAge(i).Location.X + w3 + space, tbox2_PonyHeight(i).Location.Y)
            tbox2_PonyHeight(i).Width = w4

            'tbox2_PonySex(i) is relative to tbox2_PonyHeight(i).Location & tbox2_PonyHeight(i).Width
            tbox2_PonySex(i).Location = New Point(tbox2_PonyHeight(i).Location.X + w4 + space, tbox2_PonySex(i).Location.Y)
            tbox2_PonySex(i).Width = w5

            'tbox2_PonyOwner(i) is relative to tbox2_PonySex(i).Location & tbox2_PonySex(i).Width
            tbox2_PonyOwner(i).Location = New Point(tbox2_PonySex(i).Location.X + w5 + space, tbox2_PonyOwner(i).Location.Y)
            tbox2_PonyOwner(i).Width = w9

        Next

        ' As with riders, the headings are taken from the first pony row.
        lbl2_PonyName.Location = New Point(tbox2_PonyName(1).Location.X, lbl2_PonyName.Location.Y)
        lbl2_PonyLicence.Location = New Point(tbox2_PonyLicence(1).Location.X, lbl2_PonyLicence.Location.Y)
        lbl2_PonyAge.Location = New Point(tbox2_PonyAge(1).Location.X, lbl2_PonyAge.Location.Y)
        lbl2_PonyHeight.Location = New Point(tbox2_PonyHeight(1).Location.X, lbl2_PonyHeight.Location.Y)
        lbl2_PonySex.Location = New Point(tbox2_PonySex(1).Location.X, lbl2_PonySex.Location.Y)
        lbl2_PonyOwner.Location = New Point(tbox2_PonyOwner(1).Location.X, lbl2_PonyOwner.Location.Y)
        lbl2_PonyName.BringToFront()
        lbl2_PonyLicence.BringToFront()
        lbl2_PonyAge.BringToFront()
        lbl2_PonyHeight.BringToFront()
        lbl2_PonySex.BringToFront()
        lbl2_PonyOwner.BringToFront()

        ' The trainer has a single row of plain controls, not arrays. It has six columns, the last
        ' one held in w10.
        pnlclientw = pnl2_Trainer.ClientSize.Width
        widthi = pnlclientw - tbox2_TrainerName.Location.X - (6 * space)
        Dim w10 As Integer
        w1 = 30 : w2 = 20 : w3 = 10 : w4 = 10 : w5 = 10 : w10 = 20
        If M12.tpAutoTest Then
            If w1 + w2 + w3 + w4 + w5 + w10 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        ' Example: a 500-wide client area with the name box at x 10 gives widthi = 500 - 10 - 30 =
        ' 460. That splits into 138, 92, 46, 46, 46 and 92, which add up exactly to 460.
        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100
        w3 = widthi * w3 / 100
        w4 = widthi * w4 / 100
        w5 = widthi * w5 / 100
        w10 = widthi * w10 / 100

        'tbox2_TrainerName is relative to tbox2_TrainerName.Location
        tbox2_TrainerName.Location = New Point(tbox2_TrainerName.Location.X, tbox2_TrainerName.Location.Y)
        tbox2_TrainerName.Width = w1

        'tbox2_TrainerClub is relative to tbox2_TrainerName.Location & tbox2_TrainerName.Width
        tbox2_TrainerClub.Location = New Point(tbox2_TrainerName.Location.X + w1 + space, tbox2_TrainerClub.Location.Y)
        tbox2_TrainerClub.Width = w2

        'tbox2_TrainerLicence is relative to tbox2_TrainerClub.Location & tbox2_TrainerClub.Width
        tbox2_TrainerLicence.Location = New Point(tbox2_TrainerClub.Location.X + w2 + space, tbox2_TrainerLicence.Location.Y)
        tbox2_TrainerLicence.Width = w3

        'tbox2_TrainerAge is relative to tbox2_TrainerLicence.Location & tbox2_TrainerLicence.Width
        tbox2_TrainerAge.Location = New Point(tbox2_TrainerLicence.Location.X + w3 + space, tbox2_TrainerAge.Location.Y)
        tbox2_TrainerAge.Width = w4

        'tbox2_TrainerPhone is relative to tbox2_TrainerAge.Location & tbox2_TrainerAge.Width
        tbox2_TrainerPhone.Location = New Point(tbox2_TrainerAge.Location.X + w4 + space, tbox2_TrainerPhone.Location.Y)
        tbox2_TrainerPhone.Width = w5

        'tbox2_TrainerEmail is relative to tbox2_TrainerPhone.Location & tbox2_TrainerPhone.Width
        tbox2_TrainerEmail.Location = New Point(tbox2_TrainerPhone.Location.X + w5 + space, tbox2_TrainerEmail.Location.Y)
        tbox2_TrainerEmail.Width = w10

        ' The headings can only be placed once every trainer box has its final x.
        lbl2_TrainerName.Location = New Point(tbox2_TrainerName.Location.X, lbl2_TrainerName.Location.Y)
        lbl2_TrainerClub.Location = New Point(tbox2_TrainerClub.Location.X, lbl2_TrainerClub.Location.Y)
        lbl2_TrainerLicence.Location = New Point(tbox2_TrainerLicence.Location.X, lbl2_TrainerLicence.Location.Y)
        lbl2_TrainerAge.Location = New Point(tbox2_TrainerAge.Location.X, lbl2_TrainerAge.Location.Y)
        lbl2_TrainerPhone.Location = New Point(tbox2_TrainerPhone.Location.X, lbl2_TrainerPhone.Location.Y)
        lbl2_TrainerEmail.Location = New Point(tbox2_TrainerEmail.Location.X, lbl2_TrainerEmail.Location.Y)
        lbl2_TrainerName.BringToFront()
        lbl2_TrainerClub.BringToFront()
        lbl2_TrainerLicence.BringToFront()
        lbl2_TrainerAge.BringToFront()
        lbl2_TrainerPhone.BringToFront()
        lbl2_TrainerEmail.BringToFront()

        ' Parents have one indexed row per rider, with three columns split 40/20/40 after three
        ' spaces are removed.
        pnlclientw = pnl2_Parents.ClientSize.Width
        widthi = pnlclientw - tbox2_ParentName(1).Location.X - (3 * space)
        Dim w11 As Integer
        w1 = 40 : w2 = 20 : w11 = 40
        If M12.tpAutoTest Then
            If w1 + w2 + w11 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100
        w11 = widthi * w11 / 100

        ' The loop count comes from comp.NumRidersInUnit, so parent rows beyond that count keep
        ' their previous size and position.
        For i = 1 To comp.NumRidersInUnit

            'tbox2_ParentName(i) is relative to tbox2_ParentName(i).Location
            tbox2_ParentName(i).Location = New Point(tbox2_ParentName(i).Location.X, tbox2_ParentName(i).Location.Y)
            tbox2_ParentName(i).Width = w1

            'tbox2_ParentPhone(i) is relative to tbox2_ParentName(i).Location & tbox2_ParentName(i).Width
            tbox2_ParentPhone(i).Location = New Point(tbox2_ParentName(i).Location.X + w1 + space, tbox2_ParentPhone(i).Location.Y)
            tbox2_ParentPhone(i).Width = w2

            'tbox2_ParentEmail(i) is relative to tbox2_ParentPhone(i).Location & tbox2_ParentPhone(i).Width
            tbox2_ParentEmail(i).Location = New Point(tbox2_ParentPhone(i).Location.X + w2 + space, tbox2_ParentEmail(i).Location.Y)
            tbox2_ParentEmail(i).Width = w11

        Next

        ' The parent headings follow the row at index 1.
        lbl2_ParentName.Location = New Point(tbox2_ParentName(1).Location.X, lbl2_ParentName.Location.Y)
        lbl2_ParentPhone.Location = New Point(tbox2_ParentPhone(1).Location.X, lbl2_ParentPhone.Location.Y)
        lbl2_ParentEmail.Location = New Point(tbox2_ParentEmail(1).Location.X, lbl2_ParentEmail.Location.Y)
        lbl2_ParentName.BringToFront()
        lbl2_ParentPhone.BringToFront()
        lbl2_ParentEmail.BringToFront()


        ' Grooms use the same three-column 40/20/40 layout as parents, in their own panel, with
        ' w12 as the last column's width.
        pnlclientw = pnl2_Grooms.ClientSize.Width
        widthi = pnlclientw - tbox2_GroomName(1).Location.X - (3 * space)
        Dim w12 As Integer
        w1 = 40 : w2 = 20 : w12 = 40
        If M12.tpAutoTest Then
            If w1 + w2 + w12 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100
        w12 = widthi * w12 / 100

        ' As with parents, only rows 1 to comp.NumRidersInUnit are resized.
        For i = 1 To comp.NumRidersInUnit

            'tbox2_GroomName(i) is relative to tbox2_GroomName(i).Location
            tbox2_GroomName(i).Location = New Point(tbox2_GroomName(i).Location.X, tbox2_GroomName(i).Location.Y)
            tbox2_GroomName(i).Width = w1

            'tbox2_GroomPhone(i) is relative to tbox2_GroomName(i).Location & tbox2_GroomName(i).Width
            tbox2_GroomPhone(i).Location = New Point(tbox2_GroomName(i).Location.X + w1 + space, tbox2_GroomPhone(i).Location.Y)
            tbox2_GroomPhone(i).Width = w2

            'tbox2_GroomEmail(i) is relative to tbox2_GroomPhone(i).Location & tbox2_GroomPhone(i).Width
            tbox2_GroomEmail(i).Location = New Point(tbox2_GroomPhone(i).Location.X + w2 + space, tbox2_GroomEmail(i).Location.Y)
            tbox2_GroomEmail(i).Width = w12

        Next

        ' The groom headings follow the row at index 1.
        lbl2_GroomName.Location = New Point(tbox2_GroomName(1).Location.X, lbl2_GroomName.Location.Y)
        lbl2_GroomPhone.Location = New Point(tbox2_GroomPhone(1).Location.X, lbl2_GroomPhone.Location.Y)
        lbl2_GroomEmail.Location = New Point(tbox2_GroomEmail(1).Location.X, lbl2_GroomEmail.Location.Y)
        lbl2_GroomName.BringToFront()
        lbl2_GroomPhone.BringToFront()
        lbl2_GroomEmail.BringToFront()

        ' The arena party row has two columns, split 65/35 after two spaces are removed.
        pnlclientw = pnl2_ArenaParty.ClientSize.Width
        widthi = pnlclientw - tbox2_ArenaPartyName(1).Location.X - (2 * space)

        w1 = 65 : w2 = 35
        If M12.tpAutoTest Then
            If w1 + w2 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100

        ' Exactly two arena party rows are laid out, whatever comp.NumRidersInUnit is, so both
        ' arrays need elements 1 and 2.
        For i = 1 To 2

            'tbox2_ArenaPartyName(i) is relative to tbox2_ArenaPartyName(i).Location
            tbox2_ArenaPartyName(i).Location = New Point(tbox2_ArenaPartyName(i).Location.X, tbox2_ArenaPartyName(i).Location.Y)
            tbox2_ArenaPartyName(i).Width = w1

            'tbox2_ArenaPartyClub(i) is relative to tbox2_ArenaPartyName(i).Location & tbox2_ArenaPartyName(i).Width
            tbox2_ArenaPartyClub(i).Location = New Point(tbox2_ArenaPartyName(i).Location.X + w1 + space, tbox2_ArenaPartyClub(i).Location.Y)
            tbox2_ArenaPartyClub(i).Width = w2

        Next

        lbl2_ArenaPartyName.Location = New Point(tbox2_ArenaPartyName(1).Location.X, lbl2_ArenaPartyName.Location.Y)
        lbl2_ArenaPartyClub.Location = New Point(tbox2_ArenaPartyClub(1).Location.X, lbl2_ArenaPartyClub.Location.Y)
        lbl2_ArenaPartyName.BringToFront()
        lbl2_ArenaPartyClub.BringToFront()

        ' The assistant-referee row has four columns. It reuses w9 and w10, whose pony and trainer
        ' values are no longer needed, and splits 45/30/10/15.
        pnlclientw = pnl2_AssRef.ClientSize.Width
        widthi = pnlclientw - tbox2_AssRefName(1).Location.X - (4 * space)

        w1 = 45 : w2 = 30 : w9 = 10 : w10 = 15
        If M12.tpAutoTest Then
            If w1 + w2 + w9 + w10 <> 100 Then
                MsgBox("ERROR")
            End If
        End If

        w1 = widthi * w1 / 100
        w2 = widthi * w2 / 100
        w9 = widthi * w9 / 100
        w10 = widthi * w10 / 100

        ' As with the arena party, two rows are laid out regardless of the rider count.
        For i = 1 To 2

            'tbox2_AssRefName(i) is relative to tbox2_AssRefName(i).Location
            tbox2_AssRefName(i).Location = New Point(tbox2_AssRefName(i).Location.X, tbox2_AssRefName(i).Location.Y)
            tbox2_AssRefName(i).Width = w1

            'tbox2_AssRefClub(i) is relative to tbox2_AssRefName(i).Location & tbox2_AssRefName(i).Width
            tbox2_AssRefClub(i).Location = New Point(tbox2_AssRefName(i).Location.X + w1 + space, tbox2_AssRefClub(i).Location.Y)
            tbox2_AssRefClub(i).Width = w2

            'tbox2_AssRefLevel(i) is relative to tbox2_AssRefClub(i).Location & tbox2_AssRefClub(i).Width
            tbox2_AssRefLevel(i).Location = New Point(tbox2_AssRefClub(i).Location.X + w2 + space, tbox2_AssRefLevel(i).Location.Y)
            tbox2_AssRefLevel(i).Width = w9

            'tbox2_AssRefAge(i) is relative to tbox2_AssRefLevel(i).Location & tbox2_AssRefLevel(i).Width
            tbox2_AssRefAge(i).Location = New Point(tbox2_AssRefLevel(i).Location.X + w9 + space, tbox2_AssRefAge(i).Location.Y)
            tbox2_AssRefAge(i).Width = w10

        Next

        ' The assistant-referee headings follow the row at index 1.
        lbl2_AssRefName.Location = New Point(tbox2_AssRefName(1).Location.X, lbl2_AssRefName.Location.Y)
        lbl2_AssRefClub.Location = New Point(tbox2_AssRefClub(1).Location.X, lbl2_AssRefClub.Location.Y)
        lbl2_AssRefLevel.Location = New Point(tbox2_AssRefLevel(1).Location.X, lbl2_AssRefLevel.Location.Y)
        lbl2_AssRefAge.Location = New Point(tbox2_AssRefAge(1).Location.X, lbl2_AssRefAge.Location.Y)
        lbl2_AssRefName.BringToFront()
        lbl2_AssRefClub.BringToFront()
        lbl2_AssRefLevel.BringToFront()
        lbl2_AssRefAge.BringToFront()

        ' The additional-info box is a single control. It fills the client width from its own x,
        ' less one right margin.
        pnlclientw = pnl2_AddInfo.ClientSize.Width
        widthi = pnlclientw - tbox2_AddInfo.Location.X - space
        tbox2_AddInfo.Width = widthi
        ' The height is taken from the panel's outer Height, less 5 pixels at the top and 5 at the
        ' bottom.
        tbox2_AddInfo.Height = pnl2_AddInfo.Height - 5 - 5


        ' A pair shows two flags, each with its name box under it, stacked down the flag panel.
        If comp.type = "Pair" Then
            ' maxwi is the flag panel's width less a 5-pixel margin on each side.
            maxwi = pnl2_NationalFlag.Width - 5 - 5

            ' The scale is a Double so that fractional ratios survive, and it needs a flag with a
            ' non-zero width. Example: panel width 110 gives maxwi 100, and a 50×30 flag gives
            ' scale 2.
            Dim scale As Double = maxwi / pbox2_NationalFlag(1).Width

            ' The first flag is pinned to the panel's top-left margin.
            pbox2_NationalFlag(1).Location = New Point(5, 5)
            ' Multiplying width and height by the same factor keeps the picture's proportions. In
            ' the example the flag becomes 100×60, with each result rounded back to an Integer.
            pbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width * scale
            pbox2_NationalFlag(1).Height = pbox2_NationalFlag(1).Height * scale

            ' The name box goes 5 pixels below the scaled flag. In the example that is y = 5 + 60
            ' + 5 = 70.
            tbox2_NationalFlag(1).Location = New Point(5, 5 + pbox2_NationalFlag(1).Height + 5)
            'name textboxes are a little bit taller than the flag pics!
            tbox2_NationalFlag(1).Width = maxwi

            ' The second flag starts 5 pixels below the first name box, so its position depends on
            ' that box's height.
            pbox2_NationalFlag(2).Location = New Point(5, tbox2_NationalFlag(1).Location.Y + tbox2_NationalFlag(1).Height + 5)
            ' The second flag is scaled by the first flag's ratio, so it reaches maxwi only if
            ' both flags had the same width beforehand.
            pbox2_NationalFlag(2).Width = pbox2_NationalFlag(2).Width * scale
            pbox2_NationalFlag(2).Height = pbox2_NationalFlag(2).Height * scale

            ' The second name box sits 5 pixels below the second flag, in the same way as the
            ' first.
            tbox2_NationalFlag(2).Location = New Point(5, pbox2_NationalFlag(2).Location.Y + pbox2_NationalFlag(2).Height + 5)
            'name textboxes are a little bit taller than the flag pics!
            tbox2_NationalFlag(2).Width = maxwi

        End If

        ' Individual and team entries show one flag. Its location is not reset here, so only its
        ' size and its name box's position change.
        If comp.type = "Ind" Or comp.type = "Team" Then

            ' The margins are the same as in the Pair branch.
            maxwi = pnl2_NationalFlag.Width - 5 - 5

            ' The first flag's current width is the divisor, so it must not be zero.
            Dim scale As Double = maxwi / pbox2_NationalFlag(1).Width

            ' Width and height are scaled by the same factor, so the flag's proportions are kept.
            pbox2_NationalFlag(1).Width = pbox2_NationalFlag(1).Width * scale
            pbox2_NationalFlag(1).Height = pbox2_NationalFlag(1).Height * scale

            ' The name box goes under the flag at y = 5 + flag height + 5. That assumes the flag's
            ' top sits at y 5, which this branch does not set.
            tbox2_NationalFlag(1).Location = New Point(5, 5 + pbox2_NationalFlag(1).Height + 5)
            'name textboxes are a little bit taller than the flag pics!
            tbox2_NationalFlag(1).Width = maxwi
        End If

    End Sub


#End Region

End Class
