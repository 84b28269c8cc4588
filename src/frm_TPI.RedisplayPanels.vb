' Lays out the information panels in the form's right-hand area for the current competition, then
' shows only the panels that competition uses. ReDisplayPanels hides everything and passes control
' to an Ind, Pair or Team routine chosen by Comp.Type. Each of those routines picks an arrangement
' from Comp.Layout3, and first shrinks the usable width by a scrollbar when the summed panel
' heights exceed pnl_FormDataInfo's client height. Panels are placed top-down with
' RedisplayOnePanel, which reads the previous panel's already-set position, so the order of the
' calls is the vertical order. The national-flag panel is sized before its neighbours because they
' subtract its width. Visibility is then restored from the Comp switches, and PopulateIndPairTeam
' runs last.
Imports General_Functions.MyStrings
Imports General_Functions.MyFiles
Imports General_Functions.MyControls
Imports General_Functions.MyLabels
Imports General_Functions.MyMessage
Imports General_Functions.MyWinForms
Imports General_Functions.MyComboBoxes
Imports General_Functions.MyComputer
Imports General_Functions.MyImages
Imports General_Functions.MyMath
Imports General_Functions.myDates

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Panels arranged by the routines below. Each one's Y position is chained from the panel
    ''' placed before it, and its width is taken from pnl_FormDataInfo's client width, reduced where
    ''' needed.
    ''' </summary>
    Private pnl2_Unit As System.Windows.Forms.Panel
    Private pnl2_Trainer As System.Windows.Forms.Panel
    Private pnl2_Riders As System.Windows.Forms.Panel
    Private pnl2_Ponies As System.Windows.Forms.Panel
    Private pnl2_Parents As System.Windows.Forms.Panel
    Private pnl2_Grooms As System.Windows.Forms.Panel
    Private pnl2_ArenaParty As System.Windows.Forms.Panel
    Private pnl2_AssRef As System.Windows.Forms.Panel
    Private pnl2_AddInfo As System.Windows.Forms.Panel
    ''' <summary>
    ''' In several layouts, this label's height plus 20 pixels becomes the height of pnl2_AddInfo.
    ''' </summary>
    Private lbl2_AddInfo As System.Windows.Forms.Label
    ''' <summary>
    ''' Its height and width are recomputed on every layout from pbox2_NationalFlag(1) and
    ''' tbox2_NationalFlag(1). Its width is then subtracted from the panels placed beside it.
    ''' </summary>
    Private pnl2_NationalFlag As System.Windows.Forms.Panel

#Region "Redisplay"
    ''' <summary>
    ''' The order matters here. Everything is hidden first, the type-specific routine sets positions
    ''' and sizes, and only then are panels made visible. A panel whose Comp switch is off therefore
    ''' stays hidden even if it was positioned.
    ''' </summary>
    Private Sub ReDisplayPanels()
        ' In auto-test mode the container gets a single border, so its bounds show on screen.
        If tpAutoTest Then
            pnl_FormDataInfo.BorderStyle = BorderStyle.FixedSingle
        End If
        'Make all panels invisible
        pnl2_Unit.Visible = False
        pnl2_Trainer.Visible = False
        pnl2_Riders.Visible = False
        pnl2_Ponies.Visible = False
        pnl2_Parents.Visible = False
        pnl2_Grooms.Visible = False
        pnl2_ArenaParty.Visible = False
        pnl2_AssRef.Visible = False
        pnl2_AddInfo.Visible = False
        pnl2_NationalFlag.Visible = False
        ' Both flag buttons are hidden here, but only the manual one is shown again below, so
        ' btn_AttachFlagsAutomatically stays hidden after this method.
        btn_AttachFlagManually.Visible = False
        btn_AttachFlagsAutomatically.Visible = False

        'Find Visible panels
        Dim spaceBetweenPanels As Integer = 10

        ' If Comp.Type matches none of these three strings, no routine runs and the panels keep
        ' their previous positions, but the visibility step below still runs.
        Select Case Comp.Type
            Case "Ind"
                ReDisplayIndPanels(spaceBetweenPanels)
            Case "Pair"
                ReDisplayPairPanels(spaceBetweenPanels)
            Case "Team"
                ReDisplayTeamPanels(spaceBetweenPanels)
        End Select

        'REDISPLAY VISIBLE PANELS
        pnl2_Unit.Visible = True
        If Comp.UseF3TrainerPanel Then pnl2_Trainer.Visible = True
        ' Riders is shown only for pair and team entries, and the individual layout never
        ' positions it.
        If Comp.Type = "Pair" Or Comp.Type = "Team" Then pnl2_Riders.Visible = True
        pnl2_Ponies.Visible = True
        If Comp.UseF3ParentPanel Then pnl2_Parents.Visible = True
        If Comp.UseGroom Then pnl2_Grooms.Visible = True
        If Comp.UseArenaParty Then pnl2_ArenaParty.Visible = True
        If Comp.UseAssRef Then pnl2_AssRef.Visible = True
        If Comp.UseAddInfo Then pnl2_AddInfo.Visible = True
        If Comp.UseNationalFlags Then pnl2_NationalFlag.Visible = True
        If Comp.UseNationalFlags Then btn_AttachFlagManually.Visible = True

        ReDisplayPanelsInternally()

        ' Runs after layout and visibility are final, with the id that Comp.UnitIdFromIndex
        ' returns for (1, 1).
        PopulateIndPairTeam(Comp.UnitIdFromIndex(1, 1))

    End Sub

    ''' <summary>
    ''' Individual layout with three branches: Default and Norwegian use fixed arrangements, and any
    ''' other Layout3 value stacks only the panels whose switches are on. Each branch first
    ''' estimates the total height and, if it overflows, narrows avWidth, so the panels stop short
    ''' of the vertical scrollbar.
    ''' </summary>
    Private Sub ReDisplayIndPanels(ByVal spaceBetweenPanels As Integer)
        Dim avWidth As Integer = pnl_FormDataInfo.ClientSize.Width     'The width available for the info panels on the right side of the form
        Dim orig As New Point(5, 10)
        If Comp.Layout3 = LayoutForm3.Default Then
            'If number of panels >>> size of pnl_FormDataInfo.ClientSize then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Parents.Height + spaceBetweenPanels + pnl2_AddInfo.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' Example: client area 400x450 with Unit 100, Ponies 150, Parents 80 and AddInfo
                ' 120 gives 100+10+150+10+80+10+120 = 480, which is over 450. With a 17-pixel
                ' scrollbar, avWidth becomes 400 - 18 = 382.
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If
            'Display on right side:
            'Location
            RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            RedisplayOnePanel(pnl2_Ponies, pnl2_Unit, avWidth, spaceBetweenPanels)
            ' The flag starts one gap below Ponies and is as tall as Parents, a gap and AddInfo
            ' together, so it sits to the right of both. It must be sized here because the next
            ' calls read pnl2_NationalFlag.Width.
            If Comp.UseNationalFlags Then
                RedisplayOneNationalFlag("RightSide", pnl2_Ponies.Location.Y + pnl2_Ponies.Height + spaceBetweenPanels, avWidth, pnl2_Parents.Height + spaceBetweenPanels + pnl2_AddInfo.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Parents, pnl2_Ponies, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                ' Narrowed by the flag width plus one gap, so the flag fits to its right without
                ' overlapping.
                RedisplayOnePanel(pnl2_Parents, pnl2_Ponies, avWidth - spaceBetweenPanels - pnl2_NationalFlag.Width, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_AddInfo, pnl2_Parents, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_AddInfo, pnl2_Parents, avWidth - spaceBetweenPanels - pnl2_NationalFlag.Width, spaceBetweenPanels)
            End If
        ElseIf Comp.Layout3 = LayoutForm3.Norwegian Then
            'If number of panels > size of pnl_FormDataInfo.ClientSize.Height - space needed for scrollbar: then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Trainer.Height + spaceBetweenPanels + pnl2_Parents.Height + spaceBetweenPanels + pnl2_ArenaParty.Height + spaceBetweenPanels + pnl2_AddInfo.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' The Norwegian sum leaves out Grooms and AssRef because they share rows with
                ' Parents and ArenaParty.
                avWidth = avWidth - SystemInformation.VerticalScrollBarWidth - 1
            End If
            'Display on right side:
            'Location
            If Comp.UseNationalFlags Then
                ' Here the flag sits at y 0 and spans Unit, a gap and Ponies. Only those two
                ' panels are narrowed, and Trainer and every row below use the full avWidth.
                RedisplayOneNationalFlag("RightSide", 0, avWidth, pnl2_Unit.Height + spaceBetweenPanels + pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' These fixed positions ignore the Use switches, so a panel that is hidden later still
            ' keeps its slot in the column.
            RedisplayOnePanel(pnl2_Trainer, pnl2_Ponies, avWidth, spaceBetweenPanels)
            ' Parents and Grooms are placed in one row under Trainer, using avWidth minus one gap.
            ' ArenaParty and AssRef then form the next row under Parents.
            RedisplayTwoPanels(pnl2_Parents, pnl2_Grooms, pnl2_Trainer, 50, 50, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            RedisplayTwoPanels(pnl2_ArenaParty, pnl2_AssRef, pnl2_Parents, 35, 65, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            ' AddInfo goes under ArenaParty, and its height is forced to the label height plus 20
            ' instead of its designer height.
            RedisplayOnePanel(pnl2_AddInfo, pnl2_ArenaParty, avWidth, spaceBetweenPanels, lbl2_AddInfo.Height + 20)
        Else
            ' Despite its name, this is a total height in pixels: Unit and Ponies always, plus one
            ' gap and the panel height for each enabled optional panel. Example: Unit 100, Ponies
            ' 150, Trainer 60 and AddInfo 120 enabled give 100+10+150+10+60+10+120 = 460.
            Dim nbrOfPanels As Integer = pnl2_Unit.Height + spaceBetweenPanels + pnl2_Ponies.Height
            If Comp.UseF3TrainerPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Trainer.Height
            If Comp.UseF3ParentPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Parents.Height
            If Comp.UseGroom Then nbrOfPanels += +spaceBetweenPanels + pnl2_Grooms.Height
            If Comp.UseArenaParty Then nbrOfPanels += +spaceBetweenPanels + pnl2_ArenaParty.Height
            If Comp.UseAssRef Then nbrOfPanels += +spaceBetweenPanels + pnl2_AssRef.Height
            If Comp.UseAddInfo Then nbrOfPanels += +spaceBetweenPanels + pnl2_AddInfo.Height

            If nbrOfPanels > pnl_FormDataInfo.ClientSize.Height Then
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If

            ' Tracks the bottom-most placed panel, so each enabled panel lands directly under the
            ' previous enabled one and a disabled panel leaves no gap. It is set to Ponies before
            ' first use, so Nothing is never passed on.
            Dim lastVisPanel As System.Windows.Forms.Panel = Nothing
            If Comp.UseNationalFlags Then
                ' Same flag placement as the Norwegian branch: at y 0, beside Unit and Ponies.
                RedisplayOneNationalFlag("RightSide", 0, avWidth, pnl2_Unit.Height + spaceBetweenPanels + pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If

            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            lastVisPanel = pnl2_Ponies

            ' The chain order below (Trainer, Parents, Grooms, ArenaParty, AssRef, AddInfo) is the
            ' fixed vertical order, and it matches the terms added to the height sum above.
            If Comp.UseF3TrainerPanel Then
                RedisplayOnePanel(pnl2_Trainer, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Trainer
            End If
            If Comp.UseF3ParentPanel Then
                RedisplayOnePanel(pnl2_Parents, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Parents
            End If
            If Comp.UseGroom Then
                RedisplayOnePanel(pnl2_Grooms, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Grooms
            End If
            If Comp.UseArenaParty Then
                RedisplayOnePanel(pnl2_ArenaParty, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_ArenaParty
            End If
            If Comp.UseAssRef Then
                RedisplayOnePanel(pnl2_AssRef, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_AssRef
            End If
            If Comp.UseAddInfo Then
                ' In this branch AddInfo keeps its own height, because no explicit height is
                ' passed.
                RedisplayOnePanel(pnl2_AddInfo, lastVisPanel, avWidth, spaceBetweenPanels)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pair layout. It has the same three-branch structure as the individual one, with Riders
    ''' always inserted between Unit and Ponies and a two-flag panel placed beside all three.
    ''' </summary>
    Private Sub ReDisplayPairPanels(ByVal spaceBetweenPanels As Integer)
        Dim avWidth As Integer = pnl_FormDataInfo.ClientSize.Width     'The width available for the info panels on the right side of the form
        Dim orig As New Point(0, 0)
        If Comp.Layout3 = LayoutForm3.Default Then
            'If number of panels >>> size of pnl_FormDataInfo.ClientSize then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Parents.Height + spaceBetweenPanels + pnl2_AddInfo.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' The Default sum counts Unit, Riders, Ponies, Parents and AddInfo, which are
                ' exactly the panels this branch stacks.
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If
            'Display on right side:
            'Location
            If Comp.UseNationalFlags Then
                ' Two flags are stacked in one panel at y 0, as tall as Unit, Riders and Ponies
                ' with their two gaps. All three panels are narrowed by the flag width plus a gap.
                RedisplayTwoNationalFlags("RightSide", 0, avWidth, pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' Parents and AddInfo lie below the flag, so they take the full avWidth. AddInfo's
            ' height is its label height plus 20.
            RedisplayOnePanel(pnl2_Parents, pnl2_Ponies, avWidth, spaceBetweenPanels)
            RedisplayOnePanel(pnl2_AddInfo, pnl2_Parents, avWidth, spaceBetweenPanels, lbl2_AddInfo.Height + 20)
        ElseIf Comp.Layout3 = LayoutForm3.Norwegian Then
            'If number of panels > size of pnl_FormDataInfo.ClientSize.Height - space needed for scrollbar: then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Trainer.Height + spaceBetweenPanels + pnl2_Parents.Height + spaceBetweenPanels + pnl2_ArenaParty.Height + spaceBetweenPanels + pnl2_AddInfo.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' The Norwegian sum leaves out Grooms and AssRef, which share rows with Parents
                ' and ArenaParty.
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If
            'Display on right side:
            'Location
            If Comp.UseNationalFlags Then
                RedisplayTwoNationalFlags("RightSide", 0, avWidth, pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' From Trainer downward, this arrangement matches the individual Norwegian layout row
            ' for row.
            RedisplayOnePanel(pnl2_Trainer, pnl2_Ponies, avWidth, spaceBetweenPanels)
            RedisplayTwoPanels(pnl2_Parents, pnl2_Grooms, pnl2_Trainer, 50, 50, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            RedisplayTwoPanels(pnl2_ArenaParty, pnl2_AssRef, pnl2_Parents, 35, 65, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            RedisplayOnePanel(pnl2_AddInfo, pnl2_ArenaParty, avWidth, spaceBetweenPanels, lbl2_AddInfo.Height + 20)
        Else
            ' Same pixel-height estimate as the individual branch, except that Riders and its gap
            ' are always counted.
            Dim nbrOfPanels As Integer = pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height
            If Comp.UseF3TrainerPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Trainer.Height
            If Comp.UseF3ParentPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Parents.Height
            If Comp.UseGroom Then nbrOfPanels += +spaceBetweenPanels + pnl2_Grooms.Height
            If Comp.UseArenaParty Then nbrOfPanels += +spaceBetweenPanels + pnl2_ArenaParty.Height
            If Comp.UseAssRef Then nbrOfPanels += +spaceBetweenPanels + pnl2_AssRef.Height
            If Comp.UseAddInfo Then nbrOfPanels += +spaceBetweenPanels + pnl2_AddInfo.Height

            If nbrOfPanels > pnl_FormDataInfo.ClientSize.Height Then
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If

            Dim lastVisPanel As System.Windows.Forms.Panel = Nothing

            If Comp.UseNationalFlags Then
                ' The flag spans the three top panels exactly as in the Default pair branch.
                RedisplayTwoNationalFlags("RightSide", 0, avWidth, pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' From here on, the chaining over enabled panels is identical to the individual
            ' layout.
            lastVisPanel = pnl2_Ponies

            If Comp.UseF3TrainerPanel Then
                RedisplayOnePanel(pnl2_Trainer, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Trainer
            End If
            If Comp.UseF3ParentPanel Then
                RedisplayOnePanel(pnl2_Parents, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Parents
            End If
            If Comp.UseGroom Then
                RedisplayOnePanel(pnl2_Grooms, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Grooms
            End If
            If Comp.UseArenaParty Then
                RedisplayOnePanel(pnl2_ArenaParty, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_ArenaParty
            End If
            If Comp.UseAssRef Then
                RedisplayOnePanel(pnl2_AssRef, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_AssRef
            End If
            If Comp.UseAddInfo Then
                RedisplayOnePanel(pnl2_AddInfo, lastVisPanel, avWidth, spaceBetweenPanels)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Team layout. Unlike the pair layout, Unit always spans the full width, and a single flag
    ''' sits beside one panel further down: Riders in the Default and Norwegian branches, and Ponies
    ''' in the others.
    ''' </summary>
    Private Sub ReDisplayTeamPanels(ByVal spaceBetweenPanels As Integer)
        Dim avWidth As Integer = pnl_FormDataInfo.ClientSize.Width    'The width available for the info panels on the right side of the form
        Dim orig As New Point(5, 10)
        If Comp.Layout3 = LayoutForm3.Default Then
            'If number of panels >>> size of pnl_FormDataInfo.ClientSize then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Trainer.Height + spaceBetweenPanels + pnl2_AddInfo.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' The Default sum omits Parents because it shares a row with Ponies.
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If
            'Display on right side:
            'Location
            RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            If Comp.UseNationalFlags Then
                ' posY is Unit.Height plus a gap, which equals the top of Riders because Unit was
                ' just placed at y 0. The flag is exactly as tall as Riders.
                RedisplayOneNationalFlag("RightSide", pnl2_Unit.Height + spaceBetweenPanels, avWidth, pnl2_Riders.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' Ponies and Parents share the row under Riders, with 65 and 35 passed. Trainer
            ' follows under Ponies, and AddInfo comes last with the label height plus 20.
            RedisplayTwoPanels(pnl2_Ponies, pnl2_Parents, pnl2_Riders, 65, 35, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            RedisplayOnePanel(pnl2_Trainer, pnl2_Ponies, avWidth, spaceBetweenPanels)
            RedisplayOnePanel(pnl2_AddInfo, pnl2_Trainer, avWidth, spaceBetweenPanels, lbl2_AddInfo.Height + 20)
        ElseIf Comp.Layout3 = LayoutForm3.Norwegian Then
            'If number of panels > size of pnl_FormDataInfo.ClientSize.Height - space needed for scrollbar: then subtract width of scrollbar
            If pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height + spaceBetweenPanels + pnl2_Trainer.Height + spaceBetweenPanels + pnl2_Parents.Height + spaceBetweenPanels + pnl2_ArenaParty.Height > pnl_FormDataInfo.ClientSize.Height Then
                ' The Norwegian sum leaves out Grooms, AddInfo and AssRef, which share rows with
                ' Ponies, Parents and ArenaParty.
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If
            'Display on right side:
            'Location
            RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            If Comp.UseNationalFlags Then
                RedisplayOneNationalFlag("RightSide", pnl2_Unit.Height + spaceBetweenPanels, avWidth, pnl2_Riders.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            ' The rows from here are: Ponies with Grooms, Trainer alone, Parents with AddInfo, and
            ' then ArenaParty with AssRef under Parents.
            RedisplayTwoPanels(pnl2_Ponies, pnl2_Grooms, pnl2_Riders, 50, 50, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
            RedisplayOnePanel(pnl2_Trainer, pnl2_Ponies, avWidth, spaceBetweenPanels)
            ' This call passes Parents' own height as the last argument, where every other pair
            ' call passes 0.
            RedisplayTwoPanels(pnl2_Parents, pnl2_AddInfo, pnl2_Trainer, 50, 50, avWidth - spaceBetweenPanels, spaceBetweenPanels, pnl2_Parents.Height)
            RedisplayTwoPanels(pnl2_ArenaParty, pnl2_AssRef, pnl2_Parents, 35, 65, avWidth - spaceBetweenPanels, spaceBetweenPanels, 0)
        Else
            Dim nbrOfPanels As Integer = pnl2_Unit.Height + spaceBetweenPanels + pnl2_Riders.Height + spaceBetweenPanels + pnl2_Ponies.Height
            If Comp.UseF3TrainerPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Trainer.Height
            If Comp.UseF3ParentPanel Then nbrOfPanels += +spaceBetweenPanels + pnl2_Parents.Height
            If Comp.UseGroom Then nbrOfPanels += +spaceBetweenPanels + pnl2_Grooms.Height
            If Comp.UseArenaParty Then nbrOfPanels += +spaceBetweenPanels + pnl2_ArenaParty.Height
            If Comp.UseAssRef Then nbrOfPanels += +spaceBetweenPanels + pnl2_AssRef.Height
            If Comp.UseAddInfo Then nbrOfPanels += +spaceBetweenPanels + pnl2_AddInfo.Height

            If nbrOfPanels > pnl_FormDataInfo.ClientSize.Height Then
                avWidth -= SystemInformation.VerticalScrollBarWidth + 1
            End If

            Dim lastVisPanel As System.Windows.Forms.Panel = Nothing
            ' Unit and Riders always take the full width here, and only Ponies is narrowed for the
            ' flag.
            RedisplayOnePanel(pnl2_Unit, pnl_FormDataInfo, avWidth, spaceBetweenPanels)
            RedisplayOnePanel(pnl2_Riders, pnl2_Unit, avWidth, spaceBetweenPanels)

            If Comp.UseNationalFlags Then
                ' The flag top is derived from Riders' final position plus one gap, which is the
                ' same top Ponies gets. The flag's height equals that of Ponies.
                RedisplayOneNationalFlag("RightSide", pnl2_Riders.Location.Y + pnl2_Riders.Height + spaceBetweenPanels, avWidth, pnl2_Ponies.Height, spaceBetweenPanels)
            End If
            If Not Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth, spaceBetweenPanels)
            End If
            If Comp.UseNationalFlags Then
                RedisplayOnePanel(pnl2_Ponies, pnl2_Riders, avWidth - pnl2_NationalFlag.Width - spaceBetweenPanels, spaceBetweenPanels)
            End If
            lastVisPanel = pnl2_Ponies

            If Comp.UseF3TrainerPanel Then
                RedisplayOnePanel(pnl2_Trainer, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Trainer
            End If
            If Comp.UseF3ParentPanel Then
                RedisplayOnePanel(pnl2_Parents, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Parents
            End If
            If Comp.UseGroom Then
                RedisplayOnePanel(pnl2_Grooms, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_Grooms
            End If
            If Comp.UseArenaParty Then
                RedisplayOnePanel(pnl2_ArenaParty, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_ArenaParty
            End If
            If Comp.UseAssRef Then
                RedisplayOnePanel(pnl2_AssRef, lastVisPanel, avWidth, spaceBetweenPanels)
                lastVisPanel = pnl2_AssRef
            End If
            If Comp.UseAddInfo Then
                RedisplayOnePanel(pnl2_AddInfo, lastVisPanel, avWidth, spaceBetweenPanels)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the single-flag panel to the requested height and derives its width from the flag
    ''' picture's aspect ratio. It then places the panel against the left edge or flush with
    ''' internalUsableWidth on the right.
    ''' </summary>
    Private Sub RedisplayOneNationalFlag(ByVal basePosX As String, ByVal posY As Integer, ByVal internalUsableWidth As Integer, ByVal newHeight As Integer, ByVal spaceBetweenPanels As Integer)
        pnl2_NationalFlag.Height = newHeight
        ' The vertical budget is three 5-pixel margins and one text box, and what remains is the
        ' picture height. Example: height 200 with a 20-pixel text box gives 165. A 60x40 picture
        ' then scales to 60*165/40 = 247.5, which CInt rounds to 248, so the panel is 258 wide.
        Dim tboxHeight As Integer = pnl2_NationalFlag.Height - 5 - 5 - tbox2_NationalFlag(1).Height - 5
        ' Keeps the picture's width-to-height ratio, so pbox2_NationalFlag(1).Height must be
        ' non-zero.
        Dim pboxWidth As Integer = CInt(pbox2_NationalFlag(1).Width * tboxHeight / pbox2_NationalFlag(1).Height)
        pnl2_NationalFlag.Width = 5 + pboxWidth + 5
        ' basePosX must be exactly "LeftSide" or "RightSide". Any other value leaves the location
        ' unchanged and shows a message box only in auto-test mode.
        If basePosX = "LeftSide" Then
            pnl2_NationalFlag.Location = New Point(0, posY)
        ElseIf basePosX = "RightSide" Then
            ' Right-aligned, so the flag's right edge lands on internalUsableWidth, which callers
            ' have already reduced for a scrollbar.
            pnl2_NationalFlag.Location = New Point(internalUsableWidth - pnl2_NationalFlag.Width, posY)
        Else
            If tpAutoTest Then MsgBox("ERROR")
        End If
    End Sub

    ''' <summary>
    ''' Same as the single-flag version, but it budgets for two flags stacked vertically. Five
    ''' 5-pixel gaps and two text boxes are subtracted, and the remainder is halved to give each
    ''' picture's height.
    ''' </summary>
    Private Sub RedisplayTwoNationalFlags(ByVal basePosX As String, ByVal posY As Integer, ByVal internalUsableWidth As Integer, ByVal newHeight As Integer, ByVal spaceBetweenPanels As Integer)
        ' This value does double duty: it is the number of vertical gaps (5 × 5 = 25 pixels) and
        ' also the left and right margin in pixels.
        Dim numOfVUsp As Integer = 5
        pnl2_NationalFlag.Height = newHeight
        ' Example: a height of 330 with 20-pixel text boxes gives (330 - 25 - 40) / 2 = 132.5,
        ' which CInt rounds to the even value 132. A 60x40 picture then scales to 198, so the
        ' panel is 208 wide.
        Dim tboxHeight As Integer = CInt((pnl2_NationalFlag.Height - (5 * numOfVUsp) - (2 * tbox2_NationalFlag(1).Height)) / 2)
        Dim pboxWidth As Integer = CInt(pbox2_NationalFlag(1).Width * tboxHeight / pbox2_NationalFlag(1).Height)
        pnl2_NationalFlag.Width = numOfVUsp + pboxWidth + numOfVUsp
        If basePosX = "LeftSide" Then
            pnl2_NationalFlag.Location = New Point(0, posY)
        ElseIf basePosX = "RightSide" Then
            pnl2_NationalFlag.Location = New Point(internalUsableWidth - pnl2_NationalFlag.Width, posY)
        Else
            If tpAutoTest Then MsgBox("ERROR")
        End If
    End Sub

    ''' <summary>
    ''' Places a panel at x 0, one gap below previousPanel, or at y 0 when previousPanel is
    ''' pnl_FormDataInfo itself. It reads previousPanel's current Location and Height, so the
    ''' previous panel must already be placed, which is why callers work top-down.
    ''' </summary>
    Private Sub RedisplayOnePanel(ByVal thisPanel As System.Windows.Forms.Panel, ByVal previousPanel As System.Windows.Forms.Panel, ByVal internalUsableWidth As Integer, ByVal spaceBetweenPanels As Integer, Optional ByVal panelHeight As Integer = 0)
        Dim posY As Integer
        ' The container is recognised by its Name, not by reference.
        If previousPanel.Name = pnl_FormDataInfo.Name Then
            posY = 0
        Else
            posY = previousPanel.Location.Y + previousPanel.Height + spaceBetweenPanels
        End If
        thisPanel.Location = New Point(0, posY)
        thisPanel.Width = internalUsableWidth
        ' A panelHeight of 0 or less keeps the panel's existing height. Only the width is always
        ' overwritten.
        If panelHeight > 0 Then thisPanel.Height = panelHeight
    End Sub

#End Region

End Class
