' Sizes and places the command buttons, switches the input-panel layout, and adds riders, pairs or
' teams in bulk from a folder of registration forms or from one spreadsheet list. The handlers
' share one pattern: a PreFormsClosed(1) guard, then flags for saved linked forms (FormIsSaved(4)
' and (5)), which lead to a frm_SaveConfirm1a dialog. Its result goes into UserResponce, and every
' later stage checks that value for Cancel. After the work comes form release, VerifyData, the
' menu update, WriteCompFile and a snapshot dump. NumTpisBeforeBulkRead is stored before each bulk
' read. It lets the handlers report how many units were added, and lets ProcessUserInputBulkInput
' delete exactly those units when the spreadsheet read is cancelled.
Option Strict Off
Option Explicit On 

Imports System.IO
Imports System.Globalization.CultureInfo
Imports System.Math

Partial Public Class frm_TPI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index of the unit shown in the panels; it is turned into a unit ID with
    ''' UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1) and used to pick the button to focus in
    ''' btn_TpiNum.
    ''' </summary>
    Private lcCurrentlyDisplayedTPI As Integer
    ''' <summary>
    ''' Unit count taken just before a bulk read; e.g. 10 before and 14 after gives "4" in the
    ''' result message, and a Cancel in ProcessUserInputBulkInput deletes those 4, so it must be set
    ''' before any unit is added.
    ''' </summary>
    Private NumTpisBeforeBulkRead As Integer
    ''' <summary>
    ''' One button per unit, indexed like the unit index; it is only indexed here when TotNumTPIs
    ''' &gt; 0, so an empty competition never touches it.
    ''' </summary>
    Private btn_TpiNum() As Button

#Region "DesignMods"
    ''' <summary>
    ''' Gives every command button the width of the widest button text and sets them in four columns
    ''' from x = 200 with 40 px between columns; e.g. widest text 120 gives columns at 200, 360, 520
    ''' and 680.
    ''' </summary>
    Private Sub ConfigCtrlArea_OLD()

        ' The three-line caption lists what the panels cover; under tpAutoTest it is replaced by a
        ' fixed one-line caption.
        btn_ReconfigureInputPanels.Text = "National Flags" & vbCrLf & "Stable Boys" & vbCrLf & "Officials"
        If tpAutoTest = True Then btn_ReconfigureInputPanels.Text = "Reconfigure Input Panels"

        Dim CtrlX As Integer
        Dim CtrlDX As Integer
        CtrlX = 200
        CtrlDX = 40


        ' Starts at 0 and ends as the largest ControlTextWidth of the ten buttons, so no caption
        ' is clipped.
        Dim BtnWdth As Integer
        BtnWdth = 0
        If BtnWdth < ControlTextWidth(btn_ReadRegForms) Then BtnWdth = ControlTextWidth(btn_ReadRegForms)
        If BtnWdth < ControlTextWidth(btn_ReadUKForm) Then BtnWdth = ControlTextWidth(btn_ReadUKForm)
        If BtnWdth < ControlTextWidth(btn_AddNewUnit) Then BtnWdth = ControlTextWidth(btn_AddNewUnit)
        If BtnWdth < ControlTextWidth(btn_DeleteDisplayedTPI) Then BtnWdth = ControlTextWidth(btn_DeleteDisplayedTPI)
        If BtnWdth < ControlTextWidth(btn_DeleteAll) Then BtnWdth = ControlTextWidth(btn_DeleteAll)
        If BtnWdth < ControlTextWidth(btn_Sort) Then BtnWdth = ControlTextWidth(btn_Sort)
        If BtnWdth < ControlTextWidth(btn_PrintShort) Then BtnWdth = ControlTextWidth(btn_PrintShort)
        If BtnWdth < ControlTextWidth(btn_PrintPDFLong) Then BtnWdth = ControlTextWidth(btn_PrintPDFLong)
        If BtnWdth < ControlTextWidth(btn_PrtParents) Then BtnWdth = ControlTextWidth(btn_PrtParents)
        If BtnWdth < ControlTextWidth(btn_PrtAddInfo) Then BtnWdth = ControlTextWidth(btn_PrtAddInfo)

        ' The first button is 3 px wider than the rest, but the column offsets below use BtnWdth,
        ' so the gap after it is 37 px rather than 40.
        btn_ReadRegForms.Width = BtnWdth + 3
        btn_ReadUKForm.Width = BtnWdth
        btn_AddNewUnit.Width = BtnWdth
        btn_DeleteDisplayedTPI.Width = BtnWdth
        btn_DeleteAll.Width = BtnWdth
        btn_Sort.Width = BtnWdth
        btn_PrintShort.Width = BtnWdth
        btn_PrintPDFLong.Width = BtnWdth
        btn_PrtParents.Width = BtnWdth
        btn_PrtAddInfo.Width = BtnWdth

        ' Only X changes; each control keeps the Y set in the designer, so the row order stays as
        ' designed.
        btn_ReadRegForms.Location = New System.Drawing.Point(CtrlX, btn_ReadRegForms.Location.Y)
        btn_ReadUKForm.Location = New System.Drawing.Point(CtrlX, btn_ReadUKForm.Location.Y)
        btn_AddNewUnit.Location = New System.Drawing.Point(CtrlX, btn_AddNewUnit.Location.Y)

        ' Column 2 (the delete buttons and Sort) is measured from the first column; columns 3 and
        ' 4 are measured from column 2 and 3 in turn, so widening BtnWdth pushes all later columns
        ' right.
        btn_DeleteDisplayedTPI.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + BtnWdth + CtrlDX, btn_DeleteDisplayedTPI.Location.Y)
        btn_DeleteAll.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + BtnWdth + CtrlDX, btn_DeleteAll.Location.Y)

        btn_Sort.Location = New System.Drawing.Point(btn_ReadRegForms.Location.X + BtnWdth + CtrlDX, btn_Sort.Location.Y)
        btn_PrintShort.Location = New System.Drawing.Point(btn_Sort.Location.X + BtnWdth + CtrlDX, btn_PrintShort.Location.Y)
        btn_PrintPDFLong.Location = New System.Drawing.Point(btn_Sort.Location.X + BtnWdth + CtrlDX, btn_PrintPDFLong.Location.Y)
        lbl_NumPartisipants.Location = New System.Drawing.Point(btn_Sort.Location.X + BtnWdth + CtrlDX, lbl_NumPartisipants.Location.Y)

        btn_PrtParents.Location = New System.Drawing.Point(btn_PrintShort.Location.X + BtnWdth + CtrlDX, btn_PrtParents.Location.Y)
        btn_PrtAddInfo.Location = New System.Drawing.Point(btn_PrintShort.Location.X + BtnWdth + CtrlDX, btn_PrtAddInfo.Location.Y)

    End Sub
    ''' <summary>
    ''' Lets the user pick a panel layout in frm_03TPIExt, stores it in the Use flags of M3b.Comp,
    ''' redraws the panels and refreshes the shown unit, then verifies and saves the competition
    ''' file.
    ''' </summary>
    Private Sub btn_ReconfigureInputPanels_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReconfigureInputPanels.Click

        ' None until a dialog answers; every stage below runs only while it is not Cancel, so one
        ' Cancel skips everything except the closing block.
        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None

#Region "Flags for closing open forms information."
        Dim cs_FormIsOpen_TPI5 As Boolean
        Dim cs_FormIsOpen_TPI500 As Boolean
        Dim cs_FormIsOpen_TPI7 As Boolean
        Dim cs_FormIsOpen_TPI700 As Boolean
        Dim cs_FormIsOpen_Draw5 As Boolean
        Dim cs_FormIsOpen_TpiTot5 As Boolean

        Dim cs_TpiUpdate_TPI5 As Boolean
        Dim cs_TpiUpdate_TPI500 As Boolean
        Dim cs_TpiUpdate_TPI7 As Boolean
        Dim cs_TpiUpdate_TPI700 As Boolean
        Dim cs_TpiUpdate_Draw5 As Boolean
        Dim cs_TpiUpdate_TpiTot5 As Boolean

        Dim CS_RegListUpdate As Boolean
        Dim cs_SeednunbersIsUpdated_Draw As Boolean
        Dim CS_AnyDrawCreated As Boolean
        Dim CS_AnyToSGCreated As Boolean

        cs_FormIsOpen_TPI5 = False
        cs_FormIsOpen_TPI500 = False
        cs_FormIsOpen_TPI7 = False
        cs_FormIsOpen_TPI700 = False
        cs_FormIsOpen_Draw5 = False
        cs_FormIsOpen_TpiTot5 = False

        cs_TpiUpdate_TPI5 = False
        cs_TpiUpdate_TPI500 = False
        cs_TpiUpdate_TPI7 = False
        cs_TpiUpdate_TPI700 = False
        cs_TpiUpdate_Draw5 = False
        cs_TpiUpdate_TpiTot5 = False

        CS_RegListUpdate = False
        cs_SeednunbersIsUpdated_Draw = False
        CS_AnyDrawCreated = False
        CS_AnyToSGCreated = False

        Dim FormsClosedMsg(5) As String
        Dim FormClosedMsgTitle As String = "Reconfigure Input Panel Layout"
#End Region


        'If pre forms on I/O page is open, close it and its children
        PreFormsClosed(1)

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
        End If

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
        End If

        'Check all to make sure it has been saved
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' The text in index 5 is passed on to frm_SaveConfirm1a through FormsClosedMsg, in the
            ' same slot the other handlers use for the Online Score Sheets.
            If M3b.Comp.FormIsSaved(5) Then
                FormsClosedMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            '#1 If needed, will ask if data is ready to be saved and run code to write all to files.
            If cs_TpiUpdate_TPI5 Or cs_TpiUpdate_TPI500 Or _
               cs_TpiUpdate_Draw5 Or cs_TpiUpdate_TpiTot5 Then

                Dim sc_SaveConf1 As New frm_SaveConfirm1a(Me.Name, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, _
                                    cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, FormsClosedMsg)
                UserResponce = sc_SaveConf1.ShowDialog
                sc_SaveConf1.Dispose()

            End If
        End If

        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        End If

        'Done with initial Save Data handling.

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            'Open form to do hand over to data structure input.
            Dim myform3TPIExt As New frm_03TPIExt
            ' On OK the form returns the chosen layout name in AccessibleName and, for a custom
            ' layout, the six flags in AccessibleDescription; the form is read before it is
            ' disposed.
            UserResponce = myform3TPIExt.ShowDialog


            If UserResponce = Windows.Forms.DialogResult.OK Then
                Dim str2() As String
                Dim str1 As String

                str1 = myform3TPIExt.AccessibleName

                ' The choice is matched against the enum member names; Default turns on the
                ' trainer panel only for Team competitions, keeps the parent and additional-info
                ' panels on, and turns groom, arena party and assistant referee off.
                If str1 = M14.LayoutForm3.Default.ToString Then
                    M3b.Comp.Layout3 = M14.LayoutForm3.Default
                    If M3b.Comp.Type = "Team" Then
                        M3b.Comp.UseF3TrainerPanel = True
                    Else
                        M3b.Comp.UseF3TrainerPanel = False
                    End If
                    M3b.Comp.UseF3ParentPanel = True
                    M3b.Comp.UseGroom = False
                    M3b.Comp.UseArenaParty = False
                    M3b.Comp.UseAssRef = False
                    M3b.Comp.UseAddInfo = True

                ElseIf str1 = M14.LayoutForm3.Norwegian.ToString Then
                    ' The Norwegian layout turns on all six panels.
                    M3b.Comp.Layout3 = M14.LayoutForm3.Norwegian
                    M3b.Comp.UseF3TrainerPanel = True
                    M3b.Comp.UseF3ParentPanel = True
                    M3b.Comp.UseGroom = True
                    M3b.Comp.UseArenaParty = True
                    M3b.Comp.UseAssRef = True
                    M3b.Comp.UseAddInfo = True
                Else
                    ' A custom choice arrives as six True/False words joined by dots, in the order
                    ' trainer, parent, groom, arena party, assistant referee, additional info;
                    ' e.g. "True.False.True.False.False.True" turns on trainer, groom and
                    ' additional info. Fewer than six parts raises an index error.
                    str2 = myform3TPIExt.AccessibleDescription.Split(CChar("."))
                    M3b.Comp.Layout3 = M14.LayoutForm3.None
                    M3b.Comp.UseF3TrainerPanel = CBool(str2(0))
                    M3b.Comp.UseF3ParentPanel = CBool(str2(1))
                    M3b.Comp.UseGroom = CBool(str2(2))
                    M3b.Comp.UseArenaParty = CBool(str2(3))
                    M3b.Comp.UseAssRef = CBool(str2(4))
                    M3b.Comp.UseAddInfo = CBool(str2(5))

                End If

            End If
            ' The redraw and repopulate that follow also run when the layout dialog is closed
            ' without OK. Panels are rebuilt from the Use flags first, then the current unit is
            ' loaded into them.
            myform3TPIExt.Dispose()

            'Redisplay panels based on new setting
            ReDisplayPanels()
            'Update Selected TPI
            PopulateIndPairTeam(M3b.Comp.UnitIdFromIndex(lcCurrentlyDisplayedTPI, 1))

        End If


        '10
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        Else
            If cs_FormIsOpen_TPI5 Or cs_FormIsOpen_TPI500 Or cs_FormIsOpen_Draw5 Or cs_FormIsOpen_TpiTot5 Then
                'If a open form is unsaved or has open saved changes, just redo the save setting and keep
                'the form open. Otherwise close form.
                ReleaseOpenForms1(Me.Name, 1, cs_FormIsOpen_TPI5, cs_FormIsOpen_TPI500, cs_FormIsOpen_Draw5, cs_FormIsOpen_TpiTot5, cs_FormIsOpen_TPI7, cs_FormIsOpen_TPI700)
                ReleaseOpenForms2(Me.Name, 1, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, cs_TpiUpdate_TPI7, cs_TpiUpdate_TPI700)
            End If
        End If

        '11
        'Code to be run after all other data handling have been corrected/saved and the prepage runs normal code again.

        '#1 Automatically updates relavent page linked to this one based on what has occured due to changes done in this page. 
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        Else
            If CS_AnyToSGCreated Then
                BringForewardChangesToOSS()
            End If
        End If

        ' Any answer but Cancel saves: VerifyData, then the main menu, then the competition file,
        ' then a snapshot tagged "ReconfLayout" and a dump of control coordinates.
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        Else
            '14
            'Verifies data integrity, Updates main drop down data form and writes data to file.
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("ReconfLayout")
            DumpControlCoordinates()
        End If

        '15
        'Code to be run as final code every time this form close.
        VerifyUnitNamesIntegrity()
        ' Runs even after Cancel; focus goes to the shown unit's button when units exist,
        ' otherwise to the heading.
        If M3b.Comp.TotNumTPIs > 0 Then btn_TpiNum(lcCurrentlyDisplayedTPI).Focus() Else lbl_Heading.Focus()

    End Sub
    ''' <summary>
    ''' Reads every file in a chosen folder as registration forms for the current competition type,
    ''' reports how many units were added and which files were skipped, then saves.
    ''' </summary>
    Private Sub btn_ReadRegForms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadRegForms.Click

        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None

#Region "Flags for closing open forms information."
        Dim cs_FormIsOpen_TPI5 As Boolean
        Dim cs_FormIsOpen_TPI500 As Boolean
        Dim cs_FormIsOpen_TPI7 As Boolean
        Dim cs_FormIsOpen_TPI700 As Boolean
        Dim cs_FormIsOpen_Draw5 As Boolean
        Dim cs_FormIsOpen_TpiTot5 As Boolean

        Dim cs_TpiUpdate_TPI5 As Boolean
        Dim cs_TpiUpdate_TPI500 As Boolean
        Dim cs_TpiUpdate_TPI7 As Boolean
        Dim cs_TpiUpdate_TPI700 As Boolean
        Dim cs_TpiUpdate_Draw5 As Boolean
        Dim cs_TpiUpdate_TpiTot5 As Boolean

        Dim CS_RegListUpdate As Boolean
        Dim cs_SeednunbersIsUpdated_Draw As Boolean
        Dim CS_AnyDrawCreated As Boolean
        Dim CS_AnyToSGCreated As Boolean

        cs_FormIsOpen_TPI5 = False
        cs_FormIsOpen_TPI500 = False
        cs_FormIsOpen_TPI7 = False
        cs_FormIsOpen_TPI700 = False
        cs_FormIsOpen_Draw5 = False
        cs_FormIsOpen_TpiTot5 = False

        cs_TpiUpdate_TPI5 = False
        cs_TpiUpdate_TPI500 = False
        cs_TpiUpdate_TPI7 = False
        cs_TpiUpdate_TPI700 = False
        cs_TpiUpdate_Draw5 = False
        cs_TpiUpdate_TpiTot5 = False

        CS_RegListUpdate = False
        cs_SeednunbersIsUpdated_Draw = False
        CS_AnyDrawCreated = False
        CS_AnyToSGCreated = False

        Dim FormsClosedMsg(5) As String
        Dim FormClosedMsgTitle As String = "Read RegForms"
#End Region

        'Delcare local form variables
        'syntax <dim strLocalData as string> (moving as much as possible here)
        Dim strRegFormInputDir As String = ""
        Dim strDataOutputDir As String = ""
        Dim strLibInputDir As String = ""

        ' If earlier forms had to be closed, the user is told and the read is cancelled; only the
        ' closing block still runs.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
        End If

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
        End If

        'Check all to make sure it has been saved
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' A saved Draw (4) or Online Score Sheet (5) is marked both open and updated. The
            ' update flag makes frm_SaveConfirm1a appear with the matching message, and a Cancel
            ' there stops the read.
            If M3b.Comp.FormIsSaved(4) Then
                cs_FormIsOpen_Draw5 = True
                cs_TpiUpdate_Draw5 = True
                FormsClosedMsg(4) = "Bringing forward bulk reading of participants to the Draw is currently not supported."
            End If

            If M3b.Comp.FormIsSaved(5) Then
                cs_FormIsOpen_TpiTot5 = True
                cs_TpiUpdate_TpiTot5 = True
                FormsClosedMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If


            If cs_TpiUpdate_TPI5 Or cs_TpiUpdate_TPI500 Or _
               cs_TpiUpdate_Draw5 Or cs_TpiUpdate_TpiTot5 Then

                Dim sc_SaveConf1 As New frm_SaveConfirm1a(Me.Name, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, _
                                cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, FormsClosedMsg)
                UserResponce = sc_SaveConf1.ShowDialog
                sc_SaveConf1.Dispose()

            End If

        End If

        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        End If

        'Done with initial Save Data handling.


        'Start main code
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            Dim sFile As String
            Dim strFiles() As String
            Dim strDataOutput As String = ""
            Dim Messages(7) As String
            Dim SplitCRLF As String = vbCrLf
            Dim DoubleCRLF As String = vbCrLf & vbCrLf


            ' Counted before the folder is chosen, so the message below shows only the units this
            ' read added.
            NumTpisBeforeBulkRead = M3b.Comp.TotNumTPIs

            FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
            FolderBrowserDialog1.SelectedPath = ""

            ' The folder dialog result overwrites UserResponce, so cancelling the folder choice
            ' also skips the release, verify and save stages below.
            UserResponce = FolderBrowserDialog1.ShowDialog()

            If Windows.Forms.DialogResult.OK = UserResponce Then

                sFile = FolderBrowserDialog1.SelectedPath
                Try
                    ' An unreadable path or an empty folder leaves with Exit Sub, which also skips
                    ' the closing name check and focus.
                    strFiles = Directory.GetFiles(sFile)
                Catch ex As Exception
                    MsgBox("The path you specified is not valied.")
                    Exit Sub
                End Try
                If strFiles.Length = 0 Then
                    MsgBox("There are no files in the folder you specified.")
                    Exit Sub
                End If

                ' Pair competitions use Read_All_RegForms. Any other Type value reads nothing, and
                ' the message reports 0.
                Select Case M3b.Comp.Type
                    Case "Ind" : Read_Ind_RegForms(sFile, Messages)
                    Case "Pair" : Read_All_RegForms(sFile, Messages)
                    Case "Team" : Read_Team_RegForms(sFile, Messages)
                End Select

                ' Units added = TotNumTPIs minus the count taken before the read, shown before the
                ' text in txtF03T500.
                MessageBox.Show(M3b.Comp.TotNumTPIs() - NumTpisBeforeBulkRead & " " & txtF03T500, _
                                "Reg Forms read", MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' The readers fill Messages(1) to (7), one slot per kind of skipped file. If any
                ' slot is filled, frm_TPI_RW is shown first, then one box appears for each filled
                ' slot.
                If Messages(1) <> "" Or Messages(2) <> "" Or Messages(3) <> "" Or Messages(4) <> "" Or _
                   Messages(5) <> "" Or Messages(6) <> "" Or Messages(7) <> "" Then

                    Dim myform As New frm_TPI_RW()

                    myform.ShowDialog()
                    myform.Dispose()

                End If
                If Messages(1) <> "" Then MsgBox("The following Folders where found in the Registration Form Input folder: " & vbCrLf & Messages(1))
                If Messages(2) <> "" Then MsgBox("The following Excel files (xls) where found in the Registration Form Input folder, but was not read because Excel is not installed or incorrectly installed: " & vbCrLf & Messages(2))
                If Messages(3) <> "" Then MsgBox("The following Excel XML files (xlsx) where found in the Registration Form Input folder, but was not read because Excel is not installed, to old or incorrectly installed: " & vbCrLf & Messages(3))
                If Messages(4) <> "" Then MsgBox("The following unknown files where found in the Registration Form Input folder: " & vbCrLf & Messages(4))
                If Messages(5) <> "" Then MsgBox("The following Registration Forms where found in the Registration Form Input folder, but was not read because they are intended for a different competition type: " & vbCrLf & Messages(5))
                If Messages(6) <> "" Then MsgBox("The following Excel/GPRF files where found NOT to be a valid Registration Form of any kind: " & vbCrLf & Messages(6))
                If Messages(7) <> "" Then MsgBox("The following files in the Registration Form Input folder may be Registration Forms, but could not be read due to read errors: " & vbCrLf & Messages(7))

                GC.Collect()

                'reset &redisplay panel level menu.
                If M3b.Comp.TotNumTPIs > 0 Then
                    ' The unit button panel is only rebuilt when at least one unit exists.
                    CreateTpiButtonPanel()
                    RePos_FormDataButtonsPanel()
                End If

            End If


        End If


        '10
        If UserResponce = Windows.Forms.DialogResult.Cancel Then
        Else
            ' Forms marked open above are released with their update flags after the read was
            ' accepted.
            If cs_FormIsOpen_TPI5 Or cs_FormIsOpen_TPI500 Or cs_FormIsOpen_Draw5 Or cs_FormIsOpen_TpiTot5 Then
                'If a open form is unsaved or has open saved changes, just redo the save setting and keep
                'the form open. Otherwise close form.
                ReleaseOpenForms1(Me.Name, 1, cs_FormIsOpen_TPI5, cs_FormIsOpen_TPI500, _
                                  cs_FormIsOpen_Draw5, cs_FormIsOpen_TpiTot5, cs_FormIsOpen_TPI7, cs_FormIsOpen_TPI700)
                ReleaseOpenForms2(Me.Name, 1, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, _
                                  cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, cs_TpiUpdate_TPI7, cs_TpiUpdate_TPI700)
            End If
        End If

        '11
        'Code to be run after all other data handling have been corrected/saved and the prepage runs normal code again.

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
        End If

        '14
        'Verifies data integrity, Updates main drop down data form and writes data to file.
        If UserResponce <> Windows.Forms.DialogResult.Cancel Then
            ' The same save sequence as the layout change, with the snapshot tagged "AddRegForms".
            VerifyData()
            F0.UpdateMainMenuItems9()
            WriteCompFile(sp_CompFileName)
            DumpSnapShotFormInfo("AddRegForms")
            DumpControlCoordinates()
        End If

        '15
        'Code to be run as final code every time this form close.
        VerifyUnitNamesIntegrity()
        ' Focus goes to the first unit's button, since new units may have been added in front of
        ' the one shown before.
        If M3b.Comp.TotNumTPIs > 0 Then btn_TpiNum(1).Focus() Else lbl_Heading.Focus()

    End Sub
    ''' <summary>
    ''' Has no Handles clause. Unlike the live handler it has no pre-form check or save
    ''' confirmation, always runs VerifyData and the menu update, does not write the competition
    ''' file, and dumps a snapshot only when units were added.
    ''' </summary>
    Private Sub btn_ReadRegForms_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Delcare local form variables
        'syntax <dim strLocalData as string> (moving as much as possible here)
        Dim strDataOutputDir As String = ""
        Dim Messages() As String

        Messages = New String(7) {}

        NumTpisBeforeBulkRead = M3b.Comp.TotNumTPIs

        FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
        FolderBrowserDialog1.SelectedPath = ""
        Dim UserResponce As DialogResult, SplitCRLF As String = vbCrLf, DoubleCRLF As String = vbCrLf & vbCrLf
        Dim sFile As String
        Dim strFiles() As String
        UserResponce = FolderBrowserDialog1.ShowDialog()
        If UserResponce = Windows.Forms.DialogResult.OK Then
            sFile = FolderBrowserDialog1.SelectedPath
            Try
                strFiles = Directory.GetFiles(sFile)
            Catch ex As Exception
                MsgBox("The path you specified is not valied.")
                Exit Sub
            End Try
            If strFiles.Length = 0 Then
                MsgBox("There are no files in the folder you specified.")
                Exit Sub
            End If
            Select Case M3b.Comp.Type
                Case "Ind" : Read_Ind_RegForms(sFile, Messages)
                Case "Pair" : Read_All_RegForms(sFile, Messages)
                Case "Team" : Read_Team_RegForms(sFile, Messages)
            End Select
            MessageBox.Show(M3b.Comp.TotNumTPIs() - NumTpisBeforeBulkRead & " " & txtF03T500, "Reg Forms read", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If Messages(1) <> "" Or Messages(2) <> "" Or Messages(3) <> "" Or Messages(4) <> "" Or Messages(5) <> "" Or Messages(6) <> "" Or Messages(7) <> "" Then
                Dim myform As New frm_TPI_RW()
                myform.ShowDialog()
            End If
            If Messages(1) <> "" Then MsgBox("The following Folders where found in the Registration Form Input folder: " & vbCrLf & Messages(1))
            If Messages(2) <> "" Then MsgBox("The following Excel files (xls) where found in the Registration Form Input folder, but was not read because Excel is not installed or incorrectly installed: " & vbCrLf & Messages(2))
            If Messages(3) <> "" Then MsgBox("The following Excel XML files (xlsx) where found in the Registration Form Input folder, but was not read because Excel is not installed, to old or incorrectly installed: " & vbCrLf & Messages(3))
            If Messages(4) <> "" Then MsgBox("The following unknown files where found in the Registration Form Input folder: " & vbCrLf & Messages(4))
            If Messages(5) <> "" Then MsgBox("The following Registration Forms where found in the Registration Form Input folder, but was not read because they are intended for a different competition type: " & vbCrLf & Messages(5))
            If Messages(6) <> "" Then MsgBox("The following Excel/GPRF files where found NOT to be a valid Registration Form of any kind: " & vbCrLf & Messages(6))
            If Messages(7) <> "" Then MsgBox("The following files in the Registration Form Input folder may be Registration Forms, but could not be read due to read errors: " & vbCrLf & Messages(7))

            GC.Collect()

            'reset &redisplay panel level menu.
            If M3b.Comp.TotNumTPIs > 0 Then
                CreateTpiButtonPanel()
                RePos_FormDataButtonsPanel()
            End If

        End If

        ' The snapshot and coordinate dump happen only when the unit count grew.
        If M3b.Comp.TotNumTPIs > NumTpisBeforeBulkRead Then
            DumpSnapShotFormInfo("AddRegForms")
            DumpControlCoordinates()
        End If

        VerifyData()
        F0.UpdateMainMenuItems9()
        VerifyUnitNamesIntegrity()
        If M3b.Comp.TotNumTPIs > 0 Then btn_TpiNum(1).Focus() Else lbl_Heading.Focus()

    End Sub
    Private Sub btn_ReadUKForm_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Reads riders, pairs or teams from a list in a spreadsheet, one unit a row. frm_UKread gives
    ''' the column of each detail and the rows to read; the read is then confirmed or rolled back as
    ''' a bulk read.
    ''' </summary>
    Private Sub btn_ReadUKForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReadUKForm.Click
        ' From index 1, as frm_UKread fills them: DataType(I) = detail I is read, ColunmLetter(I) = its
        ' column. 1 = name (column A), 2 = riding colour, 3.. = pony (Ind), riders and ponies (Pair),
        ' or trainer, riders and ponies (Team). WhatRowsToRead(1) = 1: read to the first empty name
        ' after WhatRowsToRead(2) header rows; = 2: rows WhatRowsToRead(2) to WhatRowsToRead(3).
        Dim DataType(13) As Boolean
        Dim ColunmLetter(13) As String
        Dim WhatRowsToRead(3) As Integer
        ' Trimmed cell text for each detail of the current row; it is reset to "" on every row, so
        ' unselected details are stored as empty strings.
        Dim Cell(13) As String
        Dim Row, Col, I As Integer
        Dim FirstRider As Integer   ' detail index of rider 1; pony n follows rider n
        Dim UnitID As String

        ' Leaves before any dialog opens, so nothing is read, flagged or saved.
        If PreFormsClosed(1) Then
            PreFormsClosedMsg()
            Exit Sub
        End If

        ' Set before the dialog, so the name is read from column A unless frm_UKread changes it.
        DataType(1) = True
        ColunmLetter(1) = "A"
        Dim myform As New frm_UKread(DataType, ColunmLetter, WhatRowsToRead)
        ' Cancelling either the column dialog or the file dialog leaves with nothing added; the
        ' unit count is taken only after both.
        If myform.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        If ofd_ReadUKSheet.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        NumTpisBeforeBulkRead = M3b.Comp.TotNumTPIs
        ' FirstRider stays 0 for Ind, so the rider loop below is skipped and the pony comes from
        ' detail 3. Pair starts riders at detail 3, and Team at 4 because detail 3 is the trainer.
        If M3b.Comp.Type = "Pair" Then FirstRider = 3
        If M3b.Comp.Type = "Team" Then FirstRider = 4
        Try
            ' The file is opened read-only, and both Using blocks close the reader and the stream
            ' even when an error jumps to the Catch.
            Using fs As IO.FileStream = IO.File.Open(ofd_ReadUKSheet.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                ' ExcelReaderFactory.CreateReader picks the reader from the file content, and each
                ' Read() moves to the next sheet row.
                Using ExcelReader As Excel.IExcelDataReader = Excel.ExcelReaderFactory.CreateReader(fs)
                    Row = 0
                    ' Row is 1-based in the order the reader returns rows.
                    Do While ExcelReader.Read()
                        Row = Row + 1
                        ' Mode 1 skips the first WhatRowsToRead(2) rows, e.g. 1 skips one header
                        ' row. Mode 2 reads rows WhatRowsToRead(2) to WhatRowsToRead(3) inclusive,
                        ' e.g. 5 to 20, and stops after the last one.
                        If WhatRowsToRead(1) = 1 And Row <= WhatRowsToRead(2) Then Continue Do
                        If WhatRowsToRead(1) = 2 And Row < WhatRowsToRead(2) Then Continue Do
                        If WhatRowsToRead(1) = 2 And Row > WhatRowsToRead(3) Then Exit Do
                        For I = 1 To 13
                            Cell(I) = ""
                            ' Only the first letter counts: "c" becomes "C", and 67 - 65 = 2, the
                            ' third field. A two-letter entry maps to its first letter. Unselected
                            ' details get -1, and columns beyond FieldCount stay "".
                            Col = If(DataType(I), Asc(UCase(ColunmLetter(I))) - Asc("A"), -1)
                            ' Convert.ToString turns an empty cell (DBNull) into "", so a missing
                            ' name reads as blank.
                            If Col >= 0 And Col < ExcelReader.FieldCount Then Cell(I) = Trim(Convert.ToString(ExcelReader.GetValue(Col)))
                        Next
                        ' A blank name ends the list in mode 1 but is just skipped in mode 2.
                        If Cell(1) = "" Then
                            If WhatRowsToRead(1) = 1 Then Exit Do Else Continue Do
                        End If

                        ' Each row gets a new unit ID that is registered before any detail is set.
                        ' When start numbers are in use, each rider takes the next free number.
                        UnitID = M3b.Comp.NextFreeUnitID()
                        M3b.Comp.AddNewUniqueUnitID(UnitID)
                        If M3b.Comp.UseRiderStartNumbers Then
                            For I = 1 To M3b.Comp.NumRidersInUnit
                                M3b.Comp.RiderStartNumber(UnitID, I) = M3b.Comp.NextFreeRiderStartNumber
                            Next
                        End If
                        M3b.Comp.UnitName(UnitID) = Cell(1)
                        M3b.Comp.RidingColor(UnitID) = Cell(2)
                        If M3b.Comp.Type = "Ind" Then M3b.Comp.PonyName(UnitID, 1) = Cell(3)
                        If M3b.Comp.Type = "Team" Then M3b.Comp.TrainerName(UnitID) = Cell(3)
                        If FirstRider > 0 Then
                            For I = 1 To M3b.Comp.NumRidersInUnit
                                ' Rider n is detail FirstRider + 2n - 2 and pony n the next one;
                                ' e.g. Pair rider 2 is Cell(5) with pony Cell(6), and Team rider 3
                                ' is Cell(8) with pony Cell(9). With 13 details, Team fits up to
                                ' five riders (4 + 10 - 1 = 13).
                                M3b.Comp.RiderName(UnitID, I) = Cell(FirstRider + 2 * I - 2)
                                M3b.Comp.PonyName(UnitID, I) = Cell(FirstRider + 2 * I - 1)
                            Next
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            ' Units added before the error stay in the competition and are counted below; a Cancel
            ' in ProcessUserInputBulkInput removes them.
            MsgBox("The list could not be read: " & ex.Message)
        End Try

        ' The count is the difference from NumTpisBeforeBulkRead, so it covers only this list.
        MessageBox.Show(M3b.Comp.TotNumTPIs() - NumTpisBeforeBulkRead & " " & txtF03T500, _
                        "List read", MessageBoxButtons.OK, MessageBoxIcon.Information)
        If M3b.Comp.TotNumTPIs > 0 Then
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()
        End If

        ' Confirms and saves the added units, or removes them again on Cancel.
        ProcessUserInputBulkInput()

        ' The same closing check and focus as the registration-form read.
        VerifyUnitNamesIntegrity()
        If M3b.Comp.TotNumTPIs > 0 Then btn_TpiNum(1).Focus() Else lbl_Heading.Focus()
    End Sub
#End Region


    ''' <summary>
    ''' Runs after units were added in bulk. It asks the user to accept them (flagging a saved Draw
    ''' or Online Score Sheets), then either saves everything or deletes every unit added since
    ''' NumTpisBeforeBulkRead was set.
    ''' </summary>
    Private Sub ProcessUserInputBulkInput()
        Dim UserResponce As DialogResult = Windows.Forms.DialogResult.None

#Region "Flags for closing open forms information."
        Dim cs_FormIsOpen_TPI5 As Boolean
        Dim cs_FormIsOpen_TPI500 As Boolean
        Dim cs_FormIsOpen_TPI7 As Boolean
        Dim cs_FormIsOpen_TPI700 As Boolean
        Dim cs_FormIsOpen_Draw5 As Boolean
        Dim cs_FormIsOpen_TpiTot5 As Boolean

        Dim cs_TpiUpdate_TPI5 As Boolean
        Dim cs_TpiUpdate_TPI500 As Boolean
        Dim cs_TpiUpdate_TPI7 As Boolean
        Dim cs_TpiUpdate_TPI700 As Boolean
        Dim cs_TpiUpdate_Draw5 As Boolean
        Dim cs_TpiUpdate_TpiTot5 As Boolean

        Dim CS_RegListUpdate As Boolean
        Dim cs_SeednunbersIsUpdated_Draw As Boolean
        Dim CS_AnyDrawCreated As Boolean
        Dim CS_AnyToSGCreated As Boolean

        cs_FormIsOpen_TPI5 = False
        cs_FormIsOpen_TPI500 = False
        cs_FormIsOpen_TPI7 = False
        cs_FormIsOpen_TPI700 = False
        cs_FormIsOpen_Draw5 = False
        cs_FormIsOpen_TpiTot5 = False

        cs_TpiUpdate_TPI5 = False
        cs_TpiUpdate_TPI500 = False
        cs_TpiUpdate_TPI7 = False
        cs_TpiUpdate_TPI700 = False
        cs_TpiUpdate_Draw5 = False
        cs_TpiUpdate_TpiTot5 = False

        CS_RegListUpdate = False
        cs_SeednunbersIsUpdated_Draw = False
        CS_AnyDrawCreated = False
        CS_AnyToSGCreated = False

        Dim FormsClosedMsg(5) As String
        Dim FormClosedMsgTitle As String = "Bulk Read of Partisipants"
#End Region

        'Delcare local form variables
        'syntax <dim strLocalData as string> (moving as much as possible here)
        Dim strRegFormInputDir As String = ""
        Dim strDataOutputDir As String = ""
        Dim strLibInputDir As String = ""

        'If pre forms open, run this code to close this form and the open forms.
        If PreFormsClosed(1) Then
            ' Here a Cancel does more than stop: it falls through to the Cancel branch below,
            ' which removes the units just read.
            PreFormsClosedMsg()
            UserResponce = Windows.Forms.DialogResult.Cancel
        End If

        'First dertemine if open forms will allow the added changes or if they have to close/restrict further changes.
        'Then set cs_FormIsOpen_???? flags to true.

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            ' A saved Draw or Online Score Sheets gets an update flag and a message; the lines
            ' after it mark the same form as open, so it is released once the user accepts.
            If M3b.Comp.FormIsSaved(4) Then
                cs_TpiUpdate_Draw5 = True
                FormsClosedMsg(4) = "Bringing forward bulk reading of participants to the Draw is currently not supported."
            End If

            If M3b.Comp.FormIsSaved(5) Then
                cs_TpiUpdate_TpiTot5 = True
                FormsClosedMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If CS_AnyDrawCreated Or cs_TpiUpdate_Draw5 Then cs_FormIsOpen_Draw5 = True
            If CS_AnyToSGCreated Or cs_TpiUpdate_TpiTot5 Then cs_FormIsOpen_TpiTot5 = True
        End If

        'Code that handles Pending changes not saved to file yet by either removing them if specified to
        'do so by user responce or saving them to file if specified by user.

        If UserResponce <> Windows.Forms.DialogResult.Cancel Then

            '6
            '#1 If needed, will ask if data is ready to be saved and run code to write all to files.
            If cs_TpiUpdate_TPI5 Or cs_TpiUpdate_TPI500 Or cs_TpiUpdate_Draw5 Or _
               cs_TpiUpdate_TpiTot5 Then

                ' Any update flag shows frm_SaveConfirm1a. Otherwise, if the user has switched off
                ' the confirmation, OK is assumed; if not, frm_SaveConfirm2 asks.
                Dim sc_SaveConf1a As New frm_SaveConfirm1a(Me.Name, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, _
                                    cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, FormsClosedMsg)
                UserResponce = sc_SaveConf1a.ShowDialog
                sc_SaveConf1a.Dispose()

            ElseIf M12.spDisSaveMsg1 = True Then
                UserResponce = Windows.Forms.DialogResult.OK
            Else

                ' The one-element array lets frm_SaveConfirm2 return the user's "don't show again"
                ' choice; True sets spDisSaveMsg1, so later bulk reads skip this prompt.
                Dim DontShowAgain(0) As Boolean
                Dim sc_SaveConf2 As New frm_SaveConfirm2(Me.Name, "N/A", FormClosedMsgTitle, DontShowAgain)
                UserResponce = sc_SaveConf2.ShowDialog
                sc_SaveConf2.Dispose()
                If DontShowAgain(0) Then M12.spDisSaveMsg1 = True
            End If
        End If

        '9
        'Release forms closed by changes done in this form if user has confirmed changes and either have saved or set save to false.
        If UserResponce = Windows.Forms.DialogResult.OK Then
            ' Forms are released only after an explicit or assumed OK.
            If cs_FormIsOpen_TPI5 Or cs_FormIsOpen_TPI500 Or cs_FormIsOpen_Draw5 Or cs_FormIsOpen_TpiTot5 Then
                'If a open form is unsaved or has open saved changes, just redo the save setting and keep
                'the form open. Otherwise close form.
                ReleaseOpenForms1(Me.Name, 1, cs_FormIsOpen_TPI5, cs_FormIsOpen_TPI500, _
                                  cs_FormIsOpen_Draw5, cs_FormIsOpen_TpiTot5, cs_FormIsOpen_TPI7, cs_FormIsOpen_TPI700)
                ReleaseOpenForms2(Me.Name, 1, cs_TpiUpdate_TPI5, cs_TpiUpdate_TPI500, _
                                  cs_TpiUpdate_Draw5, cs_TpiUpdate_TpiTot5, cs_TpiUpdate_TPI7, cs_TpiUpdate_TPI700)
            End If
        End If

        '10
        'If data has been accepted, bring changes forward to the linked forms and write the data to file.
        'If the user cancelled, remove the units added by the bulk read.
        If UserResponce = Windows.Forms.DialogResult.OK Then

            If CS_AnyDrawCreated Then BringForewardChangesToDraw(strRegFormInputDir, strDataOutputDir, strLibInputDir)
            If CS_AnyToSGCreated Then BringForewardChangesToOSS()

            ' Accepted units are verified, written to the competition file, and then shown in the
            ' main menu.
            VerifyData()
            WriteCompFile(sp_CompFileName)
            F0.UpdateMainMenuItems9()

        ElseIf UserResponce = Windows.Forms.DialogResult.Cancel Then

            Dim Imax As Integer
            Dim I As Integer

            ' Deletes one last-added unit per step from NumTpisBeforeBulkRead + 1 to the current
            ' count; e.g. 10 before and 14 now gives four deletions. This relies on the bulk-read
            ' units being the last ones added.
            Imax = M3b.Comp.TotNumTPIs
            For I = NumTpisBeforeBulkRead + 1 To Imax
                M3b.Comp.DeleteLastAddedUnitID()
            Next

            ' The button panel is rebuilt after deleting, and the first remaining unit, if any, is
            ' shown.
            CreateTpiButtonPanel()
            RePos_FormDataButtonsPanel()
            If M3b.Comp.TotNumTPIs > 0 Then PopulateIndPairTeam(M3b.Comp.UnitIdFromIndex(1, 1))


        Else
            ' Any answer other than OK or Cancel only shows the numeric result; the added units
            ' are neither removed nor saved.
            MsgBox("Internal Error! Invalid UserResponce in <" & FormClosedMsgTitle & ">" & vbCrLf & vbCrLf & "UserResponce = " & CInt(UserResponce))
        End If


    End Sub
    Private Sub ReadOLDRegForms()
    End Sub
    Private Sub ReadOLDFile()

    End Sub


End Class
