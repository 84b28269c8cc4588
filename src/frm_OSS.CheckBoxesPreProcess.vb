' Handles the check boxes and the score sheet corrections button on frm_OSS. Each handled check
' box uses a flag armed in MouseDown and cleared at the start of CheckedChanged, so its logic runs
' once per mouse click and not when code sets Checked. The test mode box is driven through
' ConfigureOssSwitches and chbox_OSSTestMode_Set, which styles the box, stores the state in Comp
' and reloads the displayed heat. The button copies Comp's competition data into a new ChOss
' before showing frm_ChOss0, and runs ChOssFormsPostProcess only for an OK, Yes or Retry result.
Imports BralaRa.M3b

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"

#End Region

    ''' <summary>
    ''' Arms the flag so the next CheckedChanged is treated as a user click.
    ''' </summary>
    Private Sub chbox_OSSTestMode_MouseDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_OSSTestMode.MouseDown
        chbox_OSSTestMode_ExecuteCode = True
    End Sub
    Private Sub chbox_OSSTestMode_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_OSSTestMode.CheckedChanged
        If chbox_OSSTestMode_ExecuteCode = False Then Exit Sub
        chbox_OSSTestMode_ExecuteCode = False
        ' Undoes the click's toggle, so the box changes only through ConfigureOssSwitches.
        chbox_OSSTestMode.Checked = Not chbox_OSSTestMode.Checked
        ConfigureOssSwitches(False, False)
    End Sub
    Private Sub chbox_OSSTestMode_Set(ByVal chboxNewState As Boolean,
                                      ByVal chboxInitialize As Boolean,
                                      Optional ByVal firstTime As Boolean = False)
        If chbox_OSSTestMode_ExecuteCode = False Then Exit Sub
        chbox_OSSTestMode_ExecuteCode = False
        Dim valueChanged As Boolean = False
        If chbox_OSSTestMode.Checked <> chboxNewState Then
            chbox_OSSTestMode.Checked = chboxNewState
            valueChanged = True
        End If
        ' Checked shows bold italic red and unchecked shows regular gray, even when the state did
        ' not change.
        If chboxNewState Then
            chbox_OSSTestMode.Font = New System.Drawing.Font(chbox_OSSTestMode.Font.FontFamily, chbox_OSSTestMode.Font.Size, Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic)
            chbox_OSSTestMode.ForeColor = Color.Red
        Else
            chbox_OSSTestMode.Font = New System.Drawing.Font(chbox_OSSTestMode.Font.FontFamily, chbox_OSSTestMode.Font.Size, Drawing.FontStyle.Regular)
            chbox_OSSTestMode.ForeColor = Color.Gray
        End If

        ' During initialization Comp is saved only on the first call; otherwise only a real change
        ' is saved. For example, Set(True, False) on an unchecked box saves and reloads, while
        ' Set(True, True) only restyles.
        If (chboxInitialize And firstTime) Or (chboxInitialize = False And valueChanged) Then
            Comp.OSSTestMode = chbox_OSSTestMode.Checked
            WriteCompFile(sp_CompFileName)
        End If

        If chboxInitialize = False And valueChanged Then
            ' A session number of 0 or less means a tie break is displayed, so that is reloaded
            ' instead of a heat.
            If CurrentlyDisplayedSession > 0 Then
                LoadHeat(CurrentlyDisplayedSession,
                         CurrentlyDisplayedHeat)
            Else
                LoadTieBreak(CurrentlyDisplayedHeat)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Click flag for chbox_UsePP, armed in MouseDown and cleared before CheckedChanged acts.
    ''' </summary>
    Dim chbox_UsePP_ExecuteCode As Boolean
    Private Sub chbox_UsePP_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_UsePP.MouseDown
        chbox_UsePP_ExecuteCode = True
    End Sub
    Private Sub chbox_UsePP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_UsePP.CheckedChanged
        If chbox_UsePP_ExecuteCode = False Then Exit Sub
        chbox_UsePP_ExecuteCode = False
        Dim sessionNum As Integer = CurrentlyDisplayedSession
        Dim heatNum As Integer = CurrentlyDisplayedHeat
        Dim errorFound As Boolean = False
        If chbox_UsePP.Checked Then
            Comp.OssUsePP(sessionNum, heatNum) = True
            If Not tp_OSSTestMode Then
                MessageBox.Show("Penalty Points column for the active Heat will now be displayed",
                                "Penalty Points activated", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            ' A "0" entry counts as no penalty and is blanked, so a heat whose only entries are
            ' zeros can still hide the column.
            For lineNumber As Integer = 1 To Comp.OssNumLines(sessionNum, heatNum)
                If Comp.OssPP(sessionNum, heatNum, lineNumber) = "0" Then
                    Comp.OssPP(sessionNum, heatNum, lineNumber) = ""
                End If
            Next
            ' Any remaining non-empty entry blocks hiding. A heat with zero lines skips both loops
            ' and passes.
            For lineNumber As Integer = 1 To Comp.OssNumLines(sessionNum, heatNum)
                If Comp.OssPP(sessionNum, heatNum, lineNumber) <> "" Then
                    errorFound = True
                End If
            Next

            If errorFound Then
                MessageBox.Show("You can't remove the Penalty Points column when Penalty Points have been entered",
                                "Penalty Points error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' The flag is already cleared, so re-checking the box does not re-enter this
                ' handler. OssUsePP stays True, but the "0" entries have already been blanked.
                chbox_UsePP.Checked = True
                Exit Sub
            End If

            Comp.OssUsePP(sessionNum, heatNum) = False
            AutoUploadCurrentHeat(sessionNum, heatNum)
            If Not tp_OSSTestMode Then
                MessageBox.Show("Penalty Points column for the active Heat will now be hidden",
                                "Penalty Points diabled", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
        ' Both branches reload the heat so the grid shows or hides the column, then save.
        LoadHeat(sessionNum, heatNum)
        WriteCompFile(M12.sp_CompFileName)
        RegistrateUserInput()
    End Sub

    Private Sub chbox_AutoSave_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chbox_AutoSave.MouseDown
    End Sub
    Private Sub chbox_AutoSave_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_AutoSave.CheckedChanged
    End Sub

    Private Sub chbox_CFtoFinals_MouseDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chbox_AlwaysCF.MouseDown
    End Sub
    Private Sub chbox_CFtoFinals_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chbox_AlwaysCF.CheckedChanged
    End Sub

    ''' <summary>
    ''' Saves the competition file, then marks entry 5 of FormIsSaved as saved.
    ''' </summary>
    Private Sub SaveDefaultMandentoryValues()
        WriteCompFile(sp_CompFileName)
        Comp.FormIsSaved(5) = True
    End Sub

    Private Sub btn_ScoreSheetCorrections_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_ScoreSheetCorrections.Click
        Dim DialogResult As DialogResult
        ChOssFormsPreProcess()
        ' The result is kept before Dispose so it can still be checked afterwards.
        DialogResult = frm_ChOss0.ShowDialog
        frm_ChOss0.Dispose()
        ' Results other than Cancel, OK, Yes and Retry also fall through with no action.
        If DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If DialogResult = Windows.Forms.DialogResult.OK _
        Or DialogResult = Windows.Forms.DialogResult.Yes _
        Or DialogResult = Windows.Forms.DialogResult.Retry Then
            ChOssFormsPostProcess()
        End If
    End Sub
    Private Sub ChOssFormsPreProcess()
        Dim sessionNum As Integer = 0
        With New ChOss
            .DrawMode = Comp.DrawMode
            .CFtoFinals = Comp.CFtoFinals
            ' Each preparation starts with ReSeed off and the three update dictionaries cleared,
            ' so nothing from an earlier dialog is carried over.
            .ReSeed = False
            .NumLowerFinals = Comp.NumLowerFinals
            .SessionsStarted = Comp.SessionsStarted
            .SemiFinalsStarted = Comp.SemiFinalsStarted
            .FinalsStarted = Comp.FinalsStarted

            .ClearDict("SavedUpdatesInUnit")
            .ClearDict("SavedUpdatesInFinal")
            .ClearDict("RecalcFinal")

            ' Loads ChOss with every unit, heat, race and line table from Comp.
            .InitiateUnitIDs(Comp.AllUnitIDs)
            .InitiateUnitNames(Comp.AllUnitNames)

            .InitiateNumHeats(Comp.AllOssNumHeats)
            .InitiateNumRaces(Comp.AllOsxNumRaces)

            .InitiateNumLines(Comp.AllOssNumLines)
            .InitiateDraw(Comp.AllOssDraw)
            .InitiateRRE(Comp.AllOssRRE)
            .InitiateRRS(Comp.AllOssRRS)
            .InitiatePP(Comp.AllOssPP)
            .InitiateTotal(Comp.AllOssTotal)
            .InitiateCF(Comp.AllOssCF)
            .InitiateGT(Comp.AllOssGT)
            .InitiatePos(Comp.AllOssPos)
            .InitiateTBeF(Comp.AllTBeF)
            .InitiateTBeFPos(Comp.AllTBeFPos)
            .InitiateTBeFGroup(Comp.AllTBeFGroup)

            .InitiateAdvancedRacesMode(Comp.AllOsxAdvancedRacesMode)
            .InitiateRaces(Comp.AllOsxRaces)

            .InitiateHS(Comp.AllOssHS)
            .InitiateRS(Comp.AllOssRS)
        End With
    End Sub
End Class
