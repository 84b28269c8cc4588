Option Explicit On

Imports System
Imports System.IO
Imports System.Collections
Imports System.IO.Directory
Imports OfficeOpenXml
Imports OfficeOpenXml.ExcelPackage
Imports System.Text
Imports System.Diagnostics
Imports System.Net
Imports System.Data
Imports System.Data.SqlClient
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Pdf
Imports System.Math
Imports GemBox.Spreadsheet
Imports BralaRa.M6


Public Module M4

    'OBSOLETE
    Public Sub ReSetHeadingPanel(SlotNum As Integer, FirstTime As Boolean, HP As Panel, FormWidth As Integer)
        MsgBox("Do Not Use 77!")
        Exit Sub
    End Sub

    '*********************************************************************************************************************
    'OBSOLETE
    '*********************************************************************************************************************
    Public Sub ReConfMainPanels2(ByVal CallingForm As String, ByVal FirstTime As Boolean, ByVal NewFormDataStart As String, PF As Form,
                 ByRef HP As Panel, ByRef CP As Panel, Optional ByRef DP As Panel = Nothing)

        'Purpose: This routine has two functions:
        '   1) Define the position and size of the CP and DP panels on Input Forms with ONE ctrl panel and ONE data panel
        '   2) Define the position and size of the HP, CP, and DP panels on Input Forms with HP, ONE ctrl panel and TWO data panels
        'Where used: Comp Descr, 
        '*********************************************************************************************************************
        Dim MainPanelDistance As Integer = 10

        Dim txtHeight As Integer, WantedCPheight As Integer, labH As Integer
        Dim lbl_CompName As Label
        Dim lbl_CompPlaceDate As Label
        Dim btn_Ctrl As Button
        Dim txtMarginLeft As Integer, txtMarginRight As Integer


        If (NewFormDataStart <> "Auto") And
           (NewFormDataStart <> "High") And
           (NewFormDataStart <> "Low") Then
            If tpAutoTest Then
                MsgBox("Error")
                End
            End If
        End If

        If NewFormDataStart = "Auto" Then
            If DP.Location.Y < CP.Location.Y Then
                NewFormDataStart = "High"
            ElseIf DP.Location.Y > CP.Location.Y Then
                NewFormDataStart = "Low"
            Else
                If tpAutoTest Then
                    MsgBox("ERROR in ReConfMainPanels2!")
                    End
                End If
            End If
        End If


        'Add all singel controls to correct panel
        With PF.ClientRectangle
            txtMarginRight = .Width - (2 * spFormMargin)
        End With

        HP.Location = New Point(spFormMargin, spFormMargin)
        HP.Width = txtMarginRight
        HP.BorderStyle = spFormHeaderBorderStyle
        HP.BackColor = spFormHeaderBackColour
        CP.Width = txtMarginRight
        CP.BorderStyle = spFormCtrlBorderStyle
        CP.BackColor = spFormCtrlBackColour
        If DP IsNot Nothing Then
            DP.Width = txtMarginRight
            DP.BorderStyle = spFormDataBorderStyle
            DP.BackColor = spFormDataBackColour
        End If

        'Find the Header Labels
        For Each ctrl As Control In HP.Controls
            If ctrl.Name = "lbl_CompName" Then
                lbl_CompName = CType(ctrl, Label)
            End If
            If ctrl.Name = "lbl_CompPlaceDate" Then
                lbl_CompPlaceDate = CType(ctrl, Label)
            End If
            If ctrl.Name = "btn_Ctrl" Then
                btn_Ctrl = CType(ctrl, Button)
            End If
        Next

        'Display Labels in Header & Measure Text Height
        lbl_CompName.Text = "EXAMPLE text j"
        lbl_CompName.ForeColor = spFormHeaderForeColour

        labH = ControlTextHeight(lbl_CompName)
        lbl_CompName.Location = New Point(X:=20, Y:=MainPanelDistance)
        lbl_CompName.Text = Comp.Name

        lbl_CompPlaceDate.Text = "EXAMPLE text j"
        lbl_CompPlaceDate.ForeColor = spFormHeaderForeColour
        txtHeight = ControlTextHeight(lbl_CompPlaceDate)
        lbl_CompPlaceDate.Location = New Point(X:=20, Y:=MainPanelDistance + labH + MainPanelDistance)
        If sp_CompNotYetSaved1stTime Then
            lbl_CompPlaceDate.Text = ""
        Else
            lbl_CompPlaceDate.Text = Comp.Location & ", " & Comp.Duration
        End If

        'Button
        'GP 5.0.5. Button Position change to Right instead of Left
        txtMarginLeft = 7 'Porsitioner Knappen 7 pixels fra venstre og 7 pixels fra toppen
        btn_Ctrl.Enabled = True
        Select Case NewFormDataStart
            Case "High"
                HP.Height = MainPanelDistance + labH + MainPanelDistance
                btn_Ctrl.Width = 200 - txtMarginLeft - txtMarginLeft
                btn_Ctrl.Text = txtComT004
                If tpAutoTest Then btn_Ctrl.Text = "Expand Buttons CheckBoxes etc"
            Case "Low"
                HP.Height = MainPanelDistance + labH + MainPanelDistance + txtHeight + MainPanelDistance
                btn_Ctrl.Width = 100 - txtMarginLeft - txtMarginLeft
                btn_Ctrl.Text = txtComT003
        End Select
        btn_Ctrl.Height = HP.Height - txtMarginLeft - txtMarginLeft
        'GP 5.0.5. Button Position change to Right instead of Left
        btn_Ctrl.Location = New Point(X:=txtMarginRight - btn_Ctrl.Width - txtMarginLeft, Y:=txtMarginLeft)
        btn_Ctrl.Refresh()

        'Finally Place Panels
        WantedCPheight = MainPanelDistance + labH + MainPanelDistance + txtHeight + MainPanelDistance
        CP.Location = New Point(X:=spFormMargin, Y:=spFormMargin + WantedCPheight + spFormMargin)
        If DP IsNot Nothing Then
            DP.BringToFront()
            Select Case NewFormDataStart
                Case "High"
                    DP.Location = New Point(X:=spFormMargin, Y:=spFormMargin + HP.Height + spFormMargin)
                    DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin) - spFormMargin
                    CP.Visible = False
                Case "Low"
                    DP.Location = New Point(X:=spFormMargin, Y:=spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin)
                    DP.Height = PF.ClientRectangle.Height - (spFormMargin + HP.Height + spFormMargin + CP.Height + spFormMargin) - spFormMargin
                    CP.Visible = True
            End Select
        End If

    End Sub

    Public Function ShowControlsMsgHigh() As String
        Dim a1 As String
        Dim a2 As String
        a1 = "Click here and the Buttons, CheckBoxes, etc will be displayed." & vbNewLine
        a2 = "You may also use the PageDown keyboard key or simply click inside the header panel."
        ShowControlsMsgHigh = a1 & a2
    End Function

    Public Function ShowControlsMsgLow() As String
        Dim a1 As String
        Dim a2 As String
        a1 = "Click here and the main Data panel will be expanded." & vbNewLine
        a2 = "You may also use the PageUp keyboard key or simply click inside the data panel."
        ShowControlsMsgLow = a1 & a2
    End Function


    Public Sub FtpUpload(ByVal DoWait As Boolean, ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, ByVal CompInfo() As Byte,
                        ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String)
        'Purpose: Uploading of Info File and related Print files to the Competition Data base
        'Where used: G0.cbx_AutoUploading_CheckedChanged, ReadSyveVelInfo, File_Upload

        'Direct to Testing Area (avoids birreting the real SyveVel InfoCenter by accident!)
        If tpAutoTest Then
            If Country <> "Testing" Then
                MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country &
                                "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine &
                                "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If

        'Country sjekk
        If Country = "" Then
            MsgBox("Area/Country is not set. " &
                   "Please close this competition and choose 'File - Start-up Parameters' from the main menu. " &
                   "Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        If CompID = "" Then
            MsgBox("CompID is not defined. Upload not possible.")
            Exit Sub
        End If

        'Launch WaitMsg from here, ensures correct order and makes debugging simpler
        Dim W As PleaseWait = New PleaseWait
        If DoWait Then W.Show()

        Dim FtpError As Boolean = False
        Dim FtpErrorText As String = ""
        Dim FtpBreakup As Boolean = False

        If CountryFolderExists(Country, FtpError, FtpErrorText) Then
            If FtpTesting Then
                MsgBox("An existing country folder was found.")
            End If

            If CompFolderExists(Country, CompID, FtpError, FtpErrorText) Then
                If FtpTesting Then
                    MsgBox("An existing competition folder was found.")
                End If

                If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                    If FtpTesting Then
                        MsgBox("All files successfully uploaded.")
                    End If
                Else
                    If Not FtpError Then
                        If FtpTesting Then
                            MsgBox("Unknown error while uploading files!!")
                        End If
                        FtpBreakup = True
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting Then
                            MsgBox("FTP error occured!!")
                            MsgBox(FtpErrorText)
                        End If
                        AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                    End If
                End If
            Else
                If FtpTesting Then
                    MsgBox("The competition folder was not found.")
                End If

                If Not FtpError Then
                    If CompFolderCreated(Country, CompID, FtpError, FtpErrorText) Then
                        If FtpTesting Then
                            MsgBox("The new competition folder has been created.")
                        End If

                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                            If FtpTesting Then
                                MsgBox("All files successfully uploaded.")
                            End If
                        Else
                            If Not FtpError Then
                                If FtpTesting Then
                                    MsgBox("Unknown error while uploading files!!")
                                End If
                                FtpBreakup = True
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting Then
                                    MsgBox("FTP error occured!!")
                                    MsgBox(FtpErrorText)
                                End If
                                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                            End If
                        End If
                    Else
                        If Not FtpError Then
                            If FtpTesting Then
                                MsgBox("Unknown error while creating Competition folder!!")
                            End If
                            FtpBreakup = True
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting Then
                                MsgBox("FTP error occured!!")
                                MsgBox(FtpErrorText)
                            End If
                            AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                        End If
                    End If
                Else
                    If FtpTesting Then
                        MsgBox("FTP error occured!!")
                        MsgBox(FtpErrorText)
                    End If
                    AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                End If
            End If
        Else
            If FtpTesting Then
                MsgBox("The country folder was not found.")
            End If

            If Not FtpError Then
                If CountryFolderCreated(Country, FtpError, FtpErrorText) Then
                    If FtpTesting Then
                        MsgBox("The new country folder has been created.")
                    End If

                    If CompFolderCreated(Country, CompID, FtpError, FtpErrorText) Then
                        If FtpTesting Then
                            MsgBox("The new competition folder has been created.")
                        End If

                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                            If FtpTesting Then
                                MsgBox("All files successfully uploaded.")
                            End If
                        Else
                            If Not FtpError Then
                                If FtpTesting Then
                                    MsgBox("Unknown error while uploading files!!")
                                End If
                                FtpBreakup = True
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting Then
                                    MsgBox("FTP error occured!!")
                                    MsgBox(FtpErrorText)
                                End If
                                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                            End If
                        End If
                    Else
                        If Not FtpError Then
                            If FtpTesting Then
                                MsgBox("Unknown error while creating Competition folder!!")
                            End If
                            FtpBreakup = True
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting Then
                                MsgBox("FTP error occured!!")
                                MsgBox(FtpErrorText)
                            End If
                            AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                        End If
                    End If
                Else
                    If Not FtpError Then
                        If FtpTesting Then
                            MsgBox("Unknown error while creating Country folder!!")
                        End If
                        FtpBreakup = True
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting Then
                            MsgBox("FTP error occured!!")
                            MsgBox(FtpErrorText)
                        End If
                        AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                    End If
                End If
            Else
                If FtpTesting Then
                    MsgBox("FTP error occured!!")
                    MsgBox(FtpErrorText)
                End If
                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
            End If
        End If

        'Lukk FTP fremdriftsmelding om to vendinger
        If DoWait Then W.Close()
        W.Dispose()
        W = Nothing

    End Sub


    Public Sub FtpUpload_OLD(ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, ByVal CompInfo() As Byte,
                     ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String)
        'Purpose: Uploading of Info File and related Print files to the Competition Data base
        'Where used: G0.cbx_AutoUploading_CheckedChanged, ReadSyveVelInfo, File_Upload

        'Country sjekk
        If Country = "" Then
            MsgBox("Area/Country is not set. " &
                   "Please close this competition and choose 'File - Start-up Parameters' from the main menu. " &
                   "Then update the Country field in the 'SyveVel Info Center' box.")
            Exit Sub
        End If

        'GP v4
        If CompID = "" Then
            MsgBox("CompID is not defined. Upload not possible.")
            Exit Sub
        End If


        'Launch WaitMsg from here, ensures correct order and makes debugging simpler
        Dim W As PleaseWait = New PleaseWait
        W.Show()

        Dim FtpError As Boolean = False
        Dim FtpErrorText As String = ""
        Dim FtpBreakup As Boolean = False

        If CountryFolderExists(Country, FtpError, FtpErrorText) Then
            If FtpTesting Then
                MsgBox("An existing country folder was found.")
            End If

            If CompFolderExists(Country, CompID, FtpError, FtpErrorText) Then
                If FtpTesting Then
                    MsgBox("An existing competition folder was found.")
                End If

                If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                    If FtpTesting Then
                        MsgBox("All files successfully uploaded.")
                    End If
                Else
                    If Not FtpError Then
                        If FtpTesting Then
                            MsgBox("Unknown error while uploading files!!")
                        End If
                        FtpBreakup = True
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting Then
                            MsgBox("FTP error occured!!")
                            MsgBox(FtpErrorText)
                        End If
                        AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                    End If
                End If
            Else
                If FtpTesting Then
                    MsgBox("The competition folder was not found.")
                End If

                If Not FtpError Then
                    If CompFolderCreated(Country, CompID, FtpError, FtpErrorText) Then
                        If FtpTesting Then
                            MsgBox("The new competition folder has been created.")
                        End If

                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                            If FtpTesting Then
                                MsgBox("All files successfully uploaded.")
                            End If
                        Else
                            If Not FtpError Then
                                If FtpTesting Then
                                    MsgBox("Unknown error while uploading files!!")
                                End If
                                FtpBreakup = True
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting Then
                                    MsgBox("FTP error occured!!")
                                    MsgBox(FtpErrorText)
                                End If
                                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                            End If
                        End If
                    Else
                        If Not FtpError Then
                            If FtpTesting Then
                                MsgBox("Unknown error while creating Competition folder!!")
                            End If
                            FtpBreakup = True
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting Then
                                MsgBox("FTP error occured!!")
                                MsgBox(FtpErrorText)
                            End If
                            AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                        End If
                    End If
                Else
                    If FtpTesting Then
                        MsgBox("FTP error occured!!")
                        MsgBox(FtpErrorText)
                    End If
                    AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                End If
            End If
        Else
            If FtpTesting Then
                MsgBox("The country folder was not found.")
            End If

            If Not FtpError Then
                If CountryFolderCreated(Country, FtpError, FtpErrorText) Then
                    If FtpTesting Then
                        MsgBox("The new country folder has been created.")
                    End If

                    If CompFolderCreated(Country, CompID, FtpError, FtpErrorText) Then
                        If FtpTesting Then
                            MsgBox("The new competition folder has been created.")
                        End If

                        If FilesUploaded(SlotNum, Country, CompID, CompInfo, TextFile, PdfFile, FileName, FtpError, FtpErrorText) Then
                            If FtpTesting Then
                                MsgBox("All files successfully uploaded.")
                            End If
                        Else
                            If Not FtpError Then
                                If FtpTesting Then
                                    MsgBox("Unknown error while uploading files!!")
                                End If
                                FtpBreakup = True
                                AnalyzeFTPErrorMsg("UnknownError", FileName)
                            Else
                                If FtpTesting Then
                                    MsgBox("FTP error occured!!")
                                    MsgBox(FtpErrorText)
                                End If
                                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                            End If
                        End If
                    Else
                        If Not FtpError Then
                            If FtpTesting Then
                                MsgBox("Unknown error while creating Competition folder!!")
                            End If
                            FtpBreakup = True
                            AnalyzeFTPErrorMsg("UnknownError", FileName)
                        Else
                            If FtpTesting Then
                                MsgBox("FTP error occured!!")
                                MsgBox(FtpErrorText)
                            End If
                            AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                        End If
                    End If
                Else
                    If Not FtpError Then
                        If FtpTesting Then
                            MsgBox("Unknown error while creating Country folder!!")
                        End If
                        FtpBreakup = True
                        AnalyzeFTPErrorMsg("UnknownError", FileName)
                    Else
                        If FtpTesting Then
                            MsgBox("FTP error occured!!")
                            MsgBox(FtpErrorText)
                        End If
                        AnalyzeFTPErrorMsg(FtpErrorText, FileName)
                    End If
                End If
            Else
                If FtpTesting Then
                    MsgBox("FTP error occured!!")
                    MsgBox(FtpErrorText)
                End If
                AnalyzeFTPErrorMsg(FtpErrorText, FileName)
            End If
        End If

        'Lukk FTP fremdriftsmelding om to vendinger
        W.Close()
        W.Dispose()
        W = Nothing

        If Not (FtpError Or FtpBreakup) Then
            MsgBox(FileName & " successfully uploaded to SyveVel Info Center, Area/Country = " & GP_Country & ".")
        End If

    End Sub

    'Purpose: FTP - Check if the specific FtpCountry folder exist at the FTP Site
    'Where used: InitiatFtpUploading.
    Public Function CountryFolderExists(ByVal Country As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean

        CountryFolderExists = False
        FtpError = False
        Dim ExistingFolds(1000) As String

        'Request the ftp-web site and fill the Countryfolder array
        Dim reqFTP As Net.FtpWebRequest
        reqFTP = CType(WebRequest.Create(spFtpPublicPath), Net.FtpWebRequest) 'public_html
        reqFTP.EnableSsl = spFtpEnableSsl
        reqFTP.UsePassive = spFtpUsePassive
        reqFTP.UseBinary = spFtpUseBinary
        reqFTP.KeepAlive = spFtpKeepAlive
        reqFTP.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP.Method = "NLST"

        Dim respStream As StreamReader
        Dim countOfFolders As Integer

        Try
            respStream = New StreamReader(reqFTP.GetResponse.GetResponseStream)
            countOfFolders = 0

            Do While Not respStream.EndOfStream
                countOfFolders = countOfFolders + 1
                ExistingFolds(countOfFolders) = respStream.ReadLine
            Loop

            ReDim Preserve ExistingFolds(countOfFolders)

            'Check if the specific Country folder exist at the CompInfoCenter (ie ../norway/...).
            For Each Fold As String In ExistingFolds
                If Country = Fold Then
                    CountryFolderExists = True
                    Exit For
                End If

            Next

        Catch ex As Exception
            CountryFolderExists = False
            FtpError = True
            FtpErrorText = ex.Message

        End Try

        'Close the FTP Streamreader
        Try
            respStream.Close()
        Catch ex As Exception
        End Try
        Try
            respStream = Nothing
        Catch ex As Exception
        End Try
        Try
            respStream.Dispose()
        Catch ex As Exception
        End Try

        Try
            reqFTP = Nothing
        Catch ex As Exception
        End Try

    End Function


    'Purpose: FTP - Check if the specific CompID folder exist under a specific CountryName folder
    'Where used: InitiatFtpUploading
    Public Function CompFolderExists(ByVal Country As String, ByVal CompID As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean

        CompFolderExists = False
        FtpError = False
        Dim ExistingFolds(10000) As String

        Dim reqFTP As Net.FtpWebRequest
        reqFTP = CType(WebRequest.Create(spFtpPublicPath & Country & "/"), Net.FtpWebRequest)
        reqFTP.EnableSsl = spFtpEnableSsl
        reqFTP.UsePassive = spFtpUsePassive
        reqFTP.UseBinary = spFtpUseBinary
        reqFTP.KeepAlive = spFtpKeepAlive
        reqFTP.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP.Method = "NLST"

        Dim respStream As StreamReader
        Dim countOfFolders As Integer

        Try
            respStream = New StreamReader(reqFTP.GetResponse.GetResponseStream)
            countOfFolders = 0

            Do While Not respStream.EndOfStream
                countOfFolders = countOfFolders + 1
                ExistingFolds(countOfFolders) = respStream.ReadLine
            Loop

            ReDim Preserve ExistingFolds(countOfFolders)
            For Each Folds As String In ExistingFolds
                If CompID = Folds Then
                    CompFolderExists = True
                    Exit For
                End If
            Next

        Catch ex As Exception
            CompFolderExists = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        Try
            respStream.Close()
        Catch ex As Exception
        End Try
        Try
            respStream = Nothing
        Catch ex As Exception
        End Try
        Try
            respStream.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP = Nothing
        Catch ex As Exception
        End Try

    End Function


    'Purpose: FTP - To create a new Country folder i Competition info center - and return that mission has been performed.
    'Where used: InitiatFtpUploading
    Public Function CountryFolderCreated(ByVal Country As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean

        CountryFolderCreated = False

        Dim reqFTP As Net.FtpWebRequest
        reqFTP = CType(WebRequest.Create(spFtpPublicPath & Country), Net.FtpWebRequest)
        reqFTP.EnableSsl = spFtpEnableSsl
        reqFTP.UsePassive = spFtpUsePassive
        reqFTP.UseBinary = spFtpUseBinary
        reqFTP.KeepAlive = spFtpKeepAlive

        reqFTP.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)

        reqFTP.Method = "MKD"

        Dim respFtp As Net.FtpWebResponse
        Try
            respFtp = CType(reqFTP.GetResponse(), Net.FtpWebResponse)
            CountryFolderCreated = True
        Catch ex As Exception
            CountryFolderCreated = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        Try
            respFtp.Close()
        Catch ex As Exception
        End Try

        Try
            reqFTP = Nothing
        Catch ex As Exception
        End Try

    End Function


    'Purpose: FTP - create a new Country/CompetitionID folder  i Competition info center - and return confirmation that mission has been performed.
    'Where used: InitiatFtpUploading
    Public Function CompFolderCreated(ByVal Country As String, ByVal CompID As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean
        CompFolderCreated = False

        Dim reqFTP As Net.FtpWebRequest
        reqFTP = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID), Net.FtpWebRequest)
        reqFTP.EnableSsl = spFtpEnableSsl
        reqFTP.UsePassive = spFtpUsePassive
        reqFTP.UseBinary = spFtpUseBinary
        reqFTP.KeepAlive = spFtpKeepAlive
        reqFTP.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)

        reqFTP.Method = "MKD"

        Dim respFtp As Net.FtpWebResponse
        Try
            respFtp = CType(reqFTP.GetResponse, Net.FtpWebResponse)
            CompFolderCreated = True
        Catch ex As Exception
            CompFolderCreated = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        Try
            respFtp.Close()
        Catch ex As Exception
        End Try

        Try
            reqFTP = Nothing
        Catch ex As Exception
        End Try

    End Function

    'Purpose: Upload of files from SyveVel to CompInfoCenter
    'Where used: InitiatFtpUploading
    Public Function FilesUploaded(ByVal SlotNum As Integer, ByVal Country As String, ByVal CompID As String, ByVal CompInfo() As Byte,
                          ByVal TextFile() As Byte, ByVal PdfFile As String, ByVal FileName As String, ByRef FtpError As Boolean, ByRef FtpErrorText As String) As Boolean

        Dim DataStreamInfo As System.IO.Stream
        Dim Info() As Byte

        Dim DataStreamTxt As System.IO.Stream
        Dim TxtFile() As Byte

        Dim DataStreamPdf As System.IO.Stream
        Dim PdfFileSource() As Byte

        Dim ResultOK As Boolean = False

        Dim reqFTP_Info As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/CompInfo.txt"), Net.FtpWebRequest)
        reqFTP_Info.EnableSsl = spFtpEnableSsl
        reqFTP_Info.UsePassive = spFtpUsePassive
        reqFTP_Info.UseBinary = spFtpUseBinary
        reqFTP_Info.KeepAlive = spFtpKeepAlive
        reqFTP_Info.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Info.Method = "STOR"

        Dim reqFTP_Txt As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt"), Net.FtpWebRequest)
        reqFTP_Txt.EnableSsl = spFtpEnableSsl
        reqFTP_Txt.UsePassive = spFtpUsePassive
        reqFTP_Txt.UseBinary = spFtpUseBinary
        reqFTP_Txt.KeepAlive = spFtpKeepAlive
        reqFTP_Txt.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Txt.Method = "STOR"

        Dim reqFTP_Pdf As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/" & FileName & ".pdf"), Net.FtpWebRequest)
        reqFTP_Pdf.EnableSsl = spFtpEnableSsl
        reqFTP_Pdf.UsePassive = spFtpUsePassive
        reqFTP_Pdf.UseBinary = spFtpUseBinary
        reqFTP_Pdf.KeepAlive = spFtpKeepAlive
        reqFTP_Pdf.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Pdf.Method = "STOR"

        Try
            Info = CompInfo
            DataStreamInfo = reqFTP_Info.GetRequestStream
            DataStreamInfo.Write(Info, 0, Info.Length)
            DataStreamInfo.Close()
            DataStreamInfo.Dispose()

            reqFTP_Info = Nothing

            Try
                TxtFile = TextFile
                DataStreamTxt = reqFTP_Txt.GetRequestStream
                DataStreamTxt.Write(TxtFile, 0, TxtFile.Length)
                DataStreamTxt.Close()
                DataStreamTxt.Dispose()

                reqFTP_Txt = Nothing

                Try
                    If PdfFile <> "NoPdfFile" Then
                        PdfFileSource = System.IO.File.ReadAllBytes(spFullPrintFolderName & PdfFile)

                        DataStreamPdf = reqFTP_Pdf.GetRequestStream
                        DataStreamPdf.Write(PdfFileSource, 0, PdfFileSource.Length)
                        DataStreamPdf.Close()
                        DataStreamPdf.Dispose()

                        reqFTP_Pdf = Nothing
                    End If

                    ResultOK = True

                Catch ex As Exception
                    ResultOK = False
                    FtpError = True
                    FtpErrorText = ex.Message
                End Try

            Catch ex As Exception
                ResultOK = False
                FtpError = True
                FtpErrorText = ex.Message
            End Try

        Catch ex As Exception
            ResultOK = False
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'GP v4
        'Closed all Streams
        Try
            DataStreamInfo.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamInfo.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Info = Nothing
        Catch ex As Exception
        End Try

        Try
            DataStreamTxt.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamTxt.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Txt = Nothing
        Catch ex As Exception
        End Try

        Try
            DataStreamPdf.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamPdf.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Pdf = Nothing
        Catch ex As Exception
        End Try

        FilesUploaded = ResultOK

    End Function

    'Purpose: FTP - analyze FTP error message.
    'Where used: InitiatFtpUploading
    Public Sub AnalyzeFTPErrorMsg(ByVal RawMsg As String, ByVal FileName As String)
        'Analyze primary FTP error message, so a more user friendly message can be generated

        If InStr(RawMsg, "Could not find file") > 0 Then
            CreateFtpErrorMsg1(FileName)
        ElseIf InStr(RawMsg, "could not be resolved") > 0 Then
            CreateFtpErrorMsg2(FileName)
        ElseIf InStr(RawMsg, "530") > 0 Then
            CreateFtpErrorMsg3(FileName)
        ElseIf InStr(RawMsg, "TimedOut") > 0 Then
            CreateFtpErrorMsg4(FileName)
        ElseIf InStr(RawMsg, "550") > 0 Then
            CreateFtpErrorMsg5(FileName)
        ElseIf InStr(RawMsg, "UnknownError") > 0 Then
            CreateFtpErrorMsg5(FileName)
        Else
            CreateFtpErrorMsg5(FileName)
        End If

    End Sub

    'Purpose: FTP - Create user firendly FTP error message (prepare data before handover to FTP error text handler)
    'Where used: InitiatFtpUploading
    Public Sub CreateFtpErrorMsg1(ByVal FileDescription As String)

        Dim FtpErrorText As String = "The " & FileDescription & " could not be uploadet to the FTP site." & vbNewLine & vbNewLine &
            "Reason: The PDF file to upload could not be found on your local disk." & vbNewLine & vbNewLine &
            "The most commen reasons for this problem is....." & vbNewLine & vbNewLine &
            "- The file to upload was not saved to disk before uploading." & vbNewLine &
            "- Your operating system may experience disk problems."
        DisplayFTPError(FtpErrorText)

    End Sub

    'Purpose: FTP - Create user firendly FTP error message (prepare data before handover to FTP error text handler)
    'Where used: InitiatFtpUploading
    Public Sub CreateFtpErrorMsg2(ByVal FileDescription As String)

        Dim FtpErrorText As String = "The " & FileDescription & " could not be uploadet to the FTP site." & vbNewLine & vbNewLine &
            "Reason: SyveVel was not able to connect to the web site." & vbNewLine & vbNewLine &
            "The most commen reasons for this problem is....." & vbNewLine & vbNewLine &
            "- Your PC is not connected to the internet." & vbNewLine &
            "- Your Firewall is preventing SyveVel from uploading." & vbNewLine &
            "- You are experiencing network problems" & vbNewLine &
            "- The web site you are accessing is down" & vbNewLine &
            "- The URL you have specified is invalid."
        DisplayFTPError(FtpErrorText)

    End Sub

    'Purpose: FTP - Create user firendly FTP error message (prepare data before handover to FTP error text handler)
    'Where used: InitiatFtpUploading
    Public Sub CreateFtpErrorMsg3(ByVal FileDescription As String)

        'GP v4
        Dim FtpErrorText As String = "The " & FileDescription & " could not be uploadet to the FTP site." & vbNewLine & vbNewLine &
            "Reason: SyveVel was denied access to the web site." & vbNewLine & vbNewLine &
            "The most commen reasons for this problem is....." & vbNewLine & vbNewLine &
            "- The FTP userID you are using is not correct." & vbNewLine &
            "- The FTP password you are using is not correct." & vbNewLine & vbNewLine &
            "The ID you are currently using is: " & spFtpSite & vbNewLine &
            "The password you are currently using is: " & spFtpPwdEncrypted & vbNewLine &
            "This ID and password used are specified in File - Start-up Parameters." & vbNewLine &
            "The correct ID and password to use is always found at www.infocenter.example"

        DisplayFTPError(FtpErrorText)

    End Sub


    'Purpose: FTP - Create user firendly FTP error message (prepare data before handover to FTP error text handler)
    'Where used: InitiatFtpUploading
    Public Sub CreateFtpErrorMsg4(ByVal FileDescription As String)

        Dim FtpErrorText As String = "The " & FileDescription & " could not be uploadet to the FTP site." & vbNewLine & vbNewLine &
            "Reason: The upload timed out before finishing." & vbNewLine & vbNewLine &
            "The most commen reasons for this problem is....." & vbNewLine & vbNewLine &
            "- Your Time Out settings are to strict." & vbNewLine &
            "- You are experiencing network problems"
        DisplayFTPError(FtpErrorText)

    End Sub

    'Purpose: FTP - Create user firendly FTP error message (prepare data before handover to FTP error text handler)
    'Where used: InitiatFtpUploading
    Public Sub CreateFtpErrorMsg5(ByVal FileDescription As String)

        Dim FtpErrorText As String = "The " & FileDescription & " could not be uploadet to the FTP site." & vbNewLine & vbNewLine &
            "Reason: Unknown." & vbNewLine & vbNewLine &
            "The most commen reasons for this problem is....." & vbNewLine & vbNewLine &
            "- Your PC is not connected to the internet." & vbNewLine &
            "- Your Firewall is preventing SyveVel from uploading." & vbNewLine &
            "- You are experiencing network problems" & vbNewLine &
            "- The web site you are accessing is down" & vbNewLine &
            "- The URL you have specified is invalid."
        DisplayFTPError(FtpErrorText)

    End Sub

    'Purpose: FTP - Display user friendly error message
    'Where used: InitiatFtpUploading
    Public Sub DisplayFTPError(ByVal Msg As String)

        MessageBox.Show(Msg, "An FTP error has occured!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub


    'GP v4
    Public Function CreateWebCompInfo(ByVal SlotNum As Integer) As String

        'Purpose: Create text file to upload
        'Where used: M14.HandleEvent4

        Dim StartDate As DateTime = GPC_StringToDate(Comp.StartDate, "WebCompInfo Date")
        Dim dd As String = CStr(StartDate.Day)
        Dim mm As String = CStr(StartDate.Month)
        Dim yy As String = CStr(StartDate.Year)

        CreateWebCompInfo = Comp.Name & vbNewLine &
            Comp.Location & vbNewLine &
            Comp.Duration & vbNewLine &
            Comp.Type & vbNewLine &
            yy & vbNewLine &
            PrefixInteger(GPC_StrToInt(mm), 2, "0"c) & vbNewLine &
            PrefixInteger(GPC_StrToInt(dd), 2, "0"c)

    End Function


    'GP v4
    Public Sub UploadLastHeat(ByVal Country As String, ByVal CompID As String,
                       ByVal TextFile() As Byte, ByVal FileName As String,
                       ByRef FtpError As Boolean, ByRef FtpErrorText As String)

        'Purpose: Upluad of Last Heat text file
        '         This subrutine is used to upload a new copy of "CompInfo.txt" with the btn_LastHeat info.
        'Country og CompID er allereden funnet og sjekket av Rutinen som kaller opp denne.

        'Direct to Testing Area (avoids birreting the real SyveVel InfoCenter by accident!)
        If tpAutoTest Then
            If Country <> "Testing" Then
                MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country &
                                "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine &
                                "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If
        FtpError = False

        Dim reqFTP_Txt As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt"), Net.FtpWebRequest)

        reqFTP_Txt.EnableSsl = spFtpEnableSsl
        reqFTP_Txt.UsePassive = spFtpUsePassive
        reqFTP_Txt.UseBinary = spFtpUseBinary
        reqFTP_Txt.KeepAlive = spFtpKeepAlive
        reqFTP_Txt.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Txt.Method = "STOR"

        Dim DataStreamTxt As System.IO.Stream
        Dim TxtFile() As Byte

        Try
            TxtFile = TextFile
            DataStreamTxt = reqFTP_Txt.GetRequestStream
            DataStreamTxt.Write(TxtFile, 0, TxtFile.Length)
            DataStreamTxt.Close()
            DataStreamTxt.Dispose()
            reqFTP_Txt = Nothing


        Catch ex As Exception
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'GP v4
        Try
            DataStreamTxt.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamTxt.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Txt = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Public Sub UpdateWideScreen(ByVal Country As String, ByVal CompID As String,
                       ByVal TextFile() As Byte, ByVal FileName As String,
                       ByRef FtpError As Boolean, ByRef FtpErrorText As String)

        'Purpose: Upluad of "CompWideScreen.txt" with or without the LastHeat selection
        'Country og CompID er allereden funnet og sjekket av Rutinen som kaller opp denne.

        'Direct to Testing Area (avoids birreting the real SyveVel InfoCenter by accident!)
        If tpAutoTest Then
            If Country <> "Testing" Then
                MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country &
                                "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine &
                                "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If
        FtpError = False

        Dim reqFTP_Txt As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt"), Net.FtpWebRequest)

        reqFTP_Txt.EnableSsl = spFtpEnableSsl
        reqFTP_Txt.UsePassive = spFtpUsePassive
        reqFTP_Txt.UseBinary = spFtpUseBinary
        reqFTP_Txt.KeepAlive = spFtpKeepAlive
        reqFTP_Txt.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Txt.Method = "STOR"

        Dim DataStreamTxt As System.IO.Stream
        Dim TxtFile() As Byte

        Try
            'If the file already exist at the url, a ftp error will occure!
            TxtFile = TextFile
            DataStreamTxt = reqFTP_Txt.GetRequestStream
            DataStreamTxt.Write(TxtFile, 0, TxtFile.Length)
            DataStreamTxt.Close()
            DataStreamTxt.Dispose()
            reqFTP_Txt = Nothing


        Catch ex As Exception
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'GP v4
        Try
            DataStreamTxt.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamTxt.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Txt = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Public Sub UpdateDetailedResults(ByVal Country As String, ByVal CompID As String,
                       ByVal TextFile() As Byte, ByVal FileName As String,
                       ByRef FtpError As Boolean, ByRef FtpErrorText As String)

        'Purpose: Upluad of the detailed results text file
        'Country og CompID er allereden funnet og sjekket av Rutinen som kaller opp denne.

        'Direct to Testing Area (avoids birreting the real SyveVel InfoCenter by accident!)
        If tpAutoTest Then
            If Country <> "Testing" Then
                MessageBox.Show("AutoTesting is ON, but Area/Country is set for " & Country &
                                "!" & vbNewLine & vbNewLine & "IT MUST BE SET FOR TESTING!!" & vbNewLine & vbNewLine &
                                "SyveVel will exit.", "Area/Country is NOT set for Testing!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If
        FtpError = False

        Dim reqFTP_Txt As Net.FtpWebRequest = CType(WebRequest.Create(spFtpPublicPath & Country & "/" & CompID & "/" & FileName & ".txt"), Net.FtpWebRequest)

        reqFTP_Txt.EnableSsl = spFtpEnableSsl
        reqFTP_Txt.UsePassive = spFtpUsePassive
        reqFTP_Txt.UseBinary = spFtpUseBinary
        reqFTP_Txt.KeepAlive = spFtpKeepAlive
        reqFTP_Txt.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        reqFTP_Txt.Method = "STOR"

        Dim DataStreamTxt As System.IO.Stream
        Dim TxtFile() As Byte

        Try
            'If the file already exist at the url, a ftp error will occure!
            TxtFile = TextFile
            DataStreamTxt = reqFTP_Txt.GetRequestStream
            DataStreamTxt.Write(TxtFile, 0, TxtFile.Length)
            DataStreamTxt.Close()
            DataStreamTxt.Dispose()
            reqFTP_Txt = Nothing


        Catch ex As Exception
            MsgBox(ex.Message)
            FtpError = True
            FtpErrorText = ex.Message
        End Try

        'GP v4
        Try
            DataStreamTxt.Close()
        Catch ex As Exception
        End Try
        Try
            DataStreamTxt.Dispose()
        Catch ex As Exception
        End Try
        Try
            reqFTP_Txt = Nothing
        Catch ex As Exception
        End Try

    End Sub

    Public Sub DefinePaper2(Page As PdfSharp.Pdf.PdfPage, Orientation As String,
                           ByRef Width As Integer, ByRef Height As Integer, ByRef InnerStartH As Integer, ByRef InnerEndH As Integer)

        'Version: GP v4.6, startdato 23.08.2020

        Select Case GP_PaperType
            Case "A4"
                Page.Size = PageSize.A4
            Case "Letter"
                Page.Size = PageSize.Letter
            Case Else
                MsgBox("Invalid Paper Type Value in Definepaper: " & GP_PaperType)
        End Select

        Select Case Orientation
            Case "Portrait"
                Page.Orientation = PageOrientation.Portrait
            Case "Landscape"
                Page.Orientation = PageOrientation.Landscape
            Case Else
                MsgBox("Invalid Paper Orientation Value in DefinePaper: " & Orientation) 'Portrait / Landscape
        End Select

        'Convert to Int To get rid of decimals
        Width = CType(Page.Width, Integer)
        Height = CType(Page.Height, Integer)

        InnerStartH = spPaperMargin
        InnerStartH += CType(spPaperDocTypeSpaceFactor * spPaperFontSizeDocType, Integer)
        InnerStartH += CType(spPaperCompNameSpaceFactor * spPaperFontSizeCompName, Integer)
        InnerStartH += CType(spPaperCompPlaceDateSpaceFactor * spPaperFontSizeCompPlaceDate, Integer)

        InnerEndH = Height - spPaperMargin - spPaperFontSizeFooter - spPaperFooterLineIndent

    End Sub

    Public Sub WritePaperHeader5(ByVal gfx As XGraphics,
                                           ByVal DocTypeText As String,
                                           Optional ByVal printDocType As Boolean = True,
                                           Optional ByVal printCompNamePlaceDate As Boolean = True)
        'New paper header layout March 2022. Upper and lower left positioned logos are implemented.
        'GP v4.6.7
        'This version addresses crowded center header. (compressed (midterst) doctype, compname, and place/date to left and right sides of page as well.
        'drawString appears to have trimmed spaces surrounding text, kept that logic.  Better centerline calculations.

        Dim CompNameWidth As Integer
        Dim DocTypeFontBold As Boolean = False
        Dim DocTypeFontName As String = spPaperFontName   'Using the within program defined spPaperFontName as FontName
        Dim CompNameFontBold As Boolean = True            'Always using FONT BOLD for CompName
        Dim CompNameFontName As String = spPaperFontName  'Using the within program defined spPaperFontName as FontName
        Dim PlaceDateFontBold As Boolean = True           'Always using FONT BOLD for PlaceDate
        Dim PlaceDateFontName As String = spPaperFontName 'Using the within program defined spPaperFontName as FontName
        Dim CompNameYpos As Integer
        Dim txtFontDocType As XFont
        Dim txtFontCompName As XFont
        Dim txtFontPlaceDate As XFont
        Dim txtYHeightV1 As Integer   'Vertical text distance from line
        'Display Upper Left Logo
        Dim rectLeftLogo As XImage
        Dim llogoHeight As Integer
        Dim llogoWidth As Integer
        Dim llogoYHeightV1 As Integer
        Dim llogoXWidthvertic As Integer
        'Display Upper Right Logo
        Dim rectRightLogo As XImage
        Dim rlogoHeight As Integer
        Dim rlogoWidth As Integer
        Dim rlogoYHeightV1 As Integer
        Dim rlogoXWidthvertic As Integer
        Dim LogoWidth As Integer              'Used to be labeled SLOTWIDTH
        Dim LogoHeight As Integer             'Height used for display & printing of LOGO
        Dim LineSpaceHeight As Integer        'Antall pixels mellom COMPNAME og PLACEDATE   May be calculated from Font Height
        Dim LinePrintHeight As Integer
        Dim HaveLeftLogo As Boolean = False
        Dim HaveRightLogo As Boolean = False
        Dim PageWidth As Integer
        Dim PageHeight As Integer
        Dim PageOrientation As String

        Dim outRect As PdfSharp.Drawing.XRect
        Dim tf As XTextFormatter
        Dim CompNameNow As String
        Dim CompNameXpos As Integer
        Dim PlaceDateYpos As Integer

        'Find Page Width and Height
        PageWidth = CType(gfx.PdfPage.Width, Integer)
        PageHeight = CType(gfx.PdfPage.Height, Integer)
        PageOrientation = gfx.PdfPage.Orientation.ToString
        'Always portrait width
        CompNameWidth = PDFSharpTextWidth(Comp.Name, spPaperFontName, spPaperFontSizeCompName, True, True)
        CompNameNow = Comp.Name
        CompNameXpos = CType(PageWidth / 2, Integer)
        'Set font info
        txtFontDocType = New XFont(DocTypeFontName, spPaperFontSizeDocType, XFontStyleEx.BoldItalic)
        txtFontCompName = New XFont(CompNameFontName, spPaperFontSizeCompName, XFontStyleEx.BoldItalic)
        txtFontPlaceDate = New XFont(PlaceDateFontName, spPaperFontSizeCompPlaceDate, XFontStyleEx.BoldItalic)
        'Print Text now - Different Y pos if Logos are not present
        '===========================================================
        'Left Side
        llogoYHeightV1 = 60
        llogoXWidthvertic = spPaperMargin - 20
        rlogoYHeightV1 = 60
        rlogoXWidthvertic = spPaperMargin - 20
        Dim DocTypeHardWired As Integer = spPaperMargin - 10
        Dim CompNameHardWired As Integer = DocTypeHardWired + CType(spPaperDocTypeSpaceFactor * spPaperFontSizeDocType, Integer)
        Dim PlaceDateHardWired As Boolean = True
        Dim PlaceDateHardWiredTopline As Integer = CompNameHardWired + CType(spPaperCompNameSpaceFactor * spPaperFontSizeCompName, Integer)

        'Display logos if they exist
        If Not String.IsNullOrEmpty(Comp.UpperLeftLogo) AndAlso System.IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperLeftLogo)) Then
            HaveLeftLogo = True
        End If
        If Not String.IsNullOrEmpty(Comp.UpperRightLogo) AndAlso System.IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperRightLogo)) Then
            HaveRightLogo = True
        End If
        If HaveLeftLogo Then

            rectLeftLogo = XImage.FromFile(LogoFullPathNameToDisplay(Comp.UpperLeftLogo))
            'Calulate width by using relation height/width and predetermined height from rest of doc
            Dim OrgLeftImageHeight As Double = rectLeftLogo.Height
            llogoHeight = 60
            Dim WHRatio_L As Double = OrgLeftImageHeight / llogoHeight
            llogoWidth = CType(rectLeftLogo.Width / WHRatio_L, Integer)

            llogoYHeightV1 = spPaperMargin - 10

            'Need to test if too wide for Left DocType descriptor
            'Current DocType Descriptor Width is half of total width less margins
            'Note PageWidth is only width of page: need to get the left end pos of Docname Descriptor
            'Logic:   Find midpage: Midpage-llogostartpoint is width availabe.  Adjust for estimated nearly 2/3 of CompName width (based on centering)
            Dim LeftDocTypeWidthAvailable As Integer = (CType(PageWidth / 2, Integer)) - (llogoYHeightV1 + llogoWidth)
            If CType((CompNameWidth / 2), Integer) > LeftDocTypeWidthAvailable Then
                DocTypeHardWired = spPaperMargin
                CompNameHardWired = llogoHeight + 5
                PlaceDateHardWiredTopline = CompNameHardWired + CType(spPaperCompNameSpaceFactor * spPaperFontSizeCompName, Integer)
            End If
        End If
        If HaveRightLogo Then
            rectRightLogo = XImage.FromFile(LogoFullPathNameToDisplay(Comp.UpperRightLogo))
            'Calulate width by using relation height/width and predetermined height from rest of doc
            Dim OrgRightImageHeight As Double = rectRightLogo.Height
            rlogoHeight = 60
            Dim WHRatio_R As Double = OrgRightImageHeight / rlogoHeight
            rlogoWidth = CType(rectRightLogo.Width / WHRatio_R, Integer)

            rlogoYHeightV1 = PageWidth - spPaperMargin + 10 - rlogoWidth

            'Need to test if too wide for Right DocType descriptor
            'Current DocType Descriptor Width is half of total width less margins
            'Note PageWidth is only width of page: need to get the Right end pos of Docname Descriptor
            'Logic:   Find (midpage-rightlogoendpoint) Check to see if this is >= (1/2 compname width)
            Dim RightDocTypeWidthAvailable As Integer = (rlogoYHeightV1 - (CType(PageWidth / 2, Integer)))
            If CType((CompNameWidth / 2), Integer) > RightDocTypeWidthAvailable Then
                DocTypeHardWired = spPaperMargin
                CompNameHardWired = rlogoHeight + 5
                PlaceDateHardWiredTopline = CompNameHardWired + CType(spPaperCompNameSpaceFactor * spPaperFontSizeCompName, Integer)

            End If
        End If
        'Now calculate final values and use if not too small
        txtFontCompName = New XFont(CompNameFontName, spPaperFontSizeCompName, XFontStyleEx.BoldItalic)
        If PageOrientation = "Portrait" AndAlso spPaperFontSizeCompNameReduced > 0 Then
            txtFontCompName = New XFont(CompNameFontName, spPaperFontSizeCompNameReduced, XFontStyleEx.BoldItalic)
        End If
        txtFontPlaceDate = New XFont(PlaceDateFontName, spPaperFontSizeCompPlaceDate, XFontStyleEx.BoldItalic)

        'display images
        If HaveLeftLogo Then gfx.DrawImage(rectLeftLogo, llogoYHeightV1, llogoXWidthvertic, llogoWidth, llogoHeight)
        If HaveRightLogo Then gfx.DrawImage(rectRightLogo, rlogoYHeightV1, rlogoXWidthvertic, rlogoWidth, rlogoHeight)
        If HaveLeftLogo Then rectLeftLogo.Dispose()
        If HaveRightLogo Then rectRightLogo.Dispose()

        'Here writes the DocType Line
        If printDocType And Not HaveLeftLogo Then
            'DocType centered with width from Left Margin to halfway to center
            outRect = New PdfSharp.Drawing.XRect(spPaperMargin, DocTypeHardWired, CType((PageWidth - (2 * spPaperMargin)) / 2, Integer) - 20, spPaperFontSizeDocType)
            gfx.DrawRectangle(New XPen(XColors.Transparent), outRect)
            tf = New XTextFormatter(gfx)
            tf.Alignment = XParagraphAlignment.Center
            tf.DrawString(ValPrtTxt(DocTypeText), txtFontDocType, XBrushes.Black, outRect)
        End If
        If printDocType And Not HaveRightLogo Then
            'DocType centered with width frin Midpoint +20 to Right Margin
            outRect = New PdfSharp.Drawing.XRect(PageWidth - spPaperMargin - CType((PageWidth - (2 * spPaperMargin)) / 2, Integer), DocTypeHardWired, CType((PageWidth - (2 * spPaperMargin)) / 2, Integer) - 20, spPaperFontSizeDocType)
            gfx.DrawRectangle(New XPen(XColors.Transparent), outRect)
            tf = New XTextFormatter(gfx)
            tf.Alignment = XParagraphAlignment.Right
            tf.DrawString(ValPrtTxt(DocTypeText), txtFontDocType, XBrushes.Black, outRect)
        End If
        If printDocType AndAlso HaveLeftLogo Then
            'DoctypeText moves left and centers
            outRect = New PdfSharp.Drawing.XRect(CompNameXpos, DocTypeHardWired, spPaperFontSizeDocType * 25, spPaperFontSizeDocType)
            gfx.DrawRectangle(New XPen(XColors.Transparent), outRect)
            tf = New XTextFormatter(gfx)
            tf.Alignment = XParagraphAlignment.Center
            gfx.DrawString(ValPrtTxt(DocTypeText), txtFontDocType, XBrushes.Black, CompNameXpos, DocTypeHardWired, XStringFormats.TopCenter)

        End If

        'Here writes the CompName & Place & Date Lines
        'print centered on page
        If printCompNamePlaceDate Then
            gfx.DrawString(ValPrtTxt(CompNameNow), txtFontCompName, XBrushes.Black, CompNameXpos, CompNameHardWired, XStringFormats.TopCenter)
        End If
        If printCompNamePlaceDate Then
            If PlaceDateHardWired Then gfx.DrawString(ValPrtTxt(Comp.Location & ", " & Comp.Duration), txtFontPlaceDate, XBrushes.Black, CompNameXpos, PlaceDateHardWiredTopline, XStringFormats.TopCenter)
        End If

    End Sub

    'Returns file path to logo file to use when displaying or documenting logo and attribution
    'Logos stored in the official logo folders get the absolute path of that folder added.
    Public Function LogoFullPathNameToDisplay(ByVal shortPathFileName As String) As String

        'Purpose: Returns corrrect path and name of File to display. Picks up old and new format.

        If Microsoft.VisualBasic.Left(shortPathFileName, 1) = "\" Then MsgBox("FOUND a \")
        If shortPathFileName = Nothing Then
            LogoFullPathNameToDisplay = shortPathFileName
        ElseIf InStr(shortPathFileName, "ImgaOfficialLogos", CompareMethod.Text) Then
            'spOfficialLogosFolder is actually an absolute path, not a short cut
            LogoFullPathNameToDisplay = spOfficialLogosFolder & shortPathFileName
        ElseIf InStr(shortPathFileName, "SecondaryOfficialLogos", CompareMethod.Text) Then
            LogoFullPathNameToDisplay = spOfficialLogosFolder & shortPathFileName
        Else
            LogoFullPathNameToDisplay = shortPathFileName
        End If


    End Function
    Public Sub WritePaperFooter2(gfx As XGraphics,
                             PageNo As Integer, NumPages As Integer, pWidth As Integer, pHeight As Integer)

        'v4.6 Done 23.08.2020

        'Purpose: Write Footer of the PF Page
        Dim txtFont As XFont
        Dim outRect As PdfSharp.Drawing.XRect

        Dim txtLineXPos2 As Integer
        Dim txtYHeight As Integer
        Dim txtYPos4 As Integer

        Dim LinePen As XPen
        Dim NoLinePen As XPen
        Dim tf As XTextFormatter

        'Begin
        txtFont = New XFont(spPaperFontName, spPaperFontSizeFooter, XFontStyleEx.Regular)
        LinePen = New XPen(XColors.Black)
        NoLinePen = New XPen(XColors.Transparent)
        tf = New XTextFormatter(gfx)

        txtLineXPos2 = CType((pWidth - (2 * spPaperMargin)) / 3, Integer) - 20

        txtYHeight = spPaperFontSizeFooter

        txtYPos4 = (pHeight - spPaperMargin - spPaperFontSizeFooter) - spPaperFooterLineIndent

        'Line
        gfx.DrawLine(LinePen, spPaperMargin, txtYPos4, pWidth - spPaperMargin, txtYPos4)

        'VERSION INFO
        outRect = New PdfSharp.Drawing.XRect(spPaperMargin, pHeight - spPaperMargin - txtYHeight, txtLineXPos2, txtYHeight)
        gfx.DrawRectangle(NoLinePen, outRect)
        tf.Alignment = XParagraphAlignment.Left
        Dim txt As String = "SyveVel v" & sp_thisGP_VersionDotReleaseDotFix
        tf.DrawString(ValPrtTxt(txt),
                      txtFont, XBrushes.Black, outRect, XStringFormats.TopLeft)

        'NUMBER PAGES
        outRect = New PdfSharp.Drawing.XRect(CType(pWidth / 2 - txtLineXPos2 / 2, Integer), pHeight - spPaperMargin - txtYHeight, txtLineXPos2, txtYHeight)
        gfx.DrawRectangle(NoLinePen, outRect)
        tf.Alignment = XParagraphAlignment.Center
        tf.DrawString(ValPrtTxt("page " & CStr(PageNo) & " of " & CStr(NumPages)),
                      txtFont, XBrushes.Black, outRect, XStringFormats.TopLeft)

        'PRINTING DATE
        outRect = New PdfSharp.Drawing.XRect(pWidth - spPaperMargin - txtLineXPos2, pHeight - spPaperMargin - txtYHeight, txtLineXPos2, txtYHeight)
        gfx.DrawRectangle(NoLinePen, outRect)
        tf.Alignment = XParagraphAlignment.Right
        tf.DrawString(ValPrtTxt("Created: " & Today.ToString("d.M.yyyy")),
                      txtFont, XBrushes.Black, outRect, XStringFormats.TopLeft)

    End Sub

    'Will calculate how small a font can be used to display data.
    'This is accomplished by reducing the font size until the text can be displayed regardless of its size.
    Public Function FontSizeToUse(ByVal TextItem As String, ByVal FontName As String,
                                  ByVal InitFontSize As Integer, Bold As Boolean, Italic As Boolean,
                                  ByVal ErrorCode As String) As Integer

        'Purpose: Check if text assigned to a ceratin Control will fit the control.
        'Version: GP v4.7, startdato 28.11.2021
        'Where used: M4, M80.AutoFitHP2Data, M21

        ErrorCode = ""
        If TextItem = "" Then
            FontSizeToUse = 0
            ErrorCode = "Input string is zero"
            Exit Function
        End If

        Dim TmpTextWidth As Integer
        Dim X3 As Integer
        Dim TmpFontSize As Integer

        Dim Testpapir As PdfDocument = New PDFSharp.Pdf.PdfDocument()
        Dim tPage1 As PDFSharp.Pdf.PdfPage

        tPage1 = Testpapir.AddPage()

        Dim DummyInteger As Integer = 20

        Dim Pwidth As Integer

        'Find paper Width AND ALSO height
        DefinePaper2(tPage1, "Portrait", Pwidth, X3, X3, X3)
        'Remove margins left and right
        Pwidth = Pwidth - spPaperMargin - spPaperMargin

        'Check width/length using PDFSharpTextWidth(....)
        FontSizeToUse = 0
        TmpFontSize = InitFontSize
        Do While FontSizeToUse = 0
            TmpTextWidth = PDFSharpTextWidth(TextItem, FontName, TmpFontSize, True, True)
            If TmpTextWidth > Pwidth Then
                TmpFontSize = TmpFontSize - 1
                If TmpFontSize <> 0 Then Continue Do
                FontSizeToUse = 0
                ErrorCode = "Fontsize has become zero"
                Exit Do

            Else
                FontSizeToUse = TmpFontSize
            End If
        Loop


    End Function

    Public Function ValPrtTxt(ByVal Textstring As String) As String

        If Textstring = Nothing Then
            ValPrtTxt = ""
        Else
            ValPrtTxt = Textstring
        End If

    End Function

    Public Function FinalCharSequence(ByVal Foreward As Boolean, ByVal NumHeats As Integer) As String

        'purpose: Recodes from number to letter depending on First Letter direction is Foreward or Revers
        Dim FinLetter() As Char = New Char(NumHeats) {}
        Dim FinalLetternumber, X1 As Integer

        If Foreward Then
            FinalLetternumber = Asc("A"c)
            For X1 = 1 To NumHeats
                FinalCharSequence = FinalCharSequence + Chr(FinalLetternumber)
                FinalLetternumber = FinalLetternumber + 1
            Next X1
        Else
            FinalLetternumber = Asc("A"c) + NumHeats - 1
            For X1 = 1 To NumHeats
                FinalCharSequence = FinalCharSequence + Chr(FinalLetternumber)
                FinalLetternumber = FinalLetternumber - 1
            Next X1

        End If

    End Function


    'Preferred version long term  16.05.2022
    Public Function FinalLetter2(ByVal forward As Boolean, ByVal heatNum As Integer) As String
        '
        'Description -  Gives printable letter from heat number
        '
        'GP v5.0.3 - Source  22.06.23

        'Handles Round Robin heats going forward or backwards Same heats allways have same letter regardless of direction!
        If forward Then
            FinalLetter2 = Chr(heatNum + 64)
            Exit Function
        End If

        FinalLetter2 = Chr(Comp.OssNumHeats(Comp.TotNumSessions) - heatNum + 65)

    End Function


    Public Function HS2String(HS As HeatStatus) As String
        'Purpose: Convert Enumerator HeatStatus to a String
        'Where used: I replace routine HeatStatus2String(....)
        Select Case HS
            Case HeatStatus.NotOpenedYet
                Return "NotOpenedYet"
            Case HeatStatus.Active
                Return "Active"
            Case HeatStatus.Closed
                Return "Closed"
            Case HeatStatus.ClosedSorted
                Return "ClosedSorted"
        End Select

        Return Nothing

    End Function

    Public Function RS2String(RS As RaceStatus) As String
        'Purpose: Convert Enumerator RaceStatus to String
        'Where used: I replace routine RaceStatus2String(....)
        Select Case RS
            Case RaceStatus.NotOpenedYet
                Return "NotOpenedYet"
            Case RaceStatus.Open
                Return "Open"
            Case RaceStatus.Closed
                Return "Closed"
        End Select

        Return Nothing

    End Function

    Public Function String2HS(HS As String) As HeatStatus

        'Purpose: Convert String to Enumertor HeatStatus
        'Where used: New routine!
        Select Case HS
            Case "NotOpenedYet"
                Return HeatStatus.NotOpenedYet
            Case "Active"
                Return HeatStatus.Active
            Case "Closed"
                Return HeatStatus.Closed
            Case "ClosedSorted"
                Return HeatStatus.ClosedSorted
        End Select

        Return Nothing

    End Function

    Public Function String2RS(RS As String) As RaceStatus

        'Purpose: Convert String to Enumertor RaceStatus
        'Where used: New routine!
        Select Case RS
            Case "NotOpenedYet"
                Return RaceStatus.NotOpenedYet
            Case "Open"
                Return RaceStatus.Open
            Case "Closed"
                Return RaceStatus.Closed
        End Select

        Return Nothing

    End Function

    Public Function TBS2String(TBS As TBStatus) As String
        Select Case TBS
            Case TBStatus.NotOpenedYet
                Return "NotOpenedYet"
            Case TBStatus.Active
                Return "Active"
            Case TBStatus.Closed
                Return "Closed"
        End Select

        Return Nothing

    End Function

    Public Function String2TBS(ByVal TBS As String) As TBStatus

        'Purpose: Convert String to Enumertor TBStatus
        'Where used: New routine!
        Select Case TBS
            Case "NotOpenedYet"
                Return TBStatus.NotOpenedYet
            Case "Active"
                Return TBStatus.Active
            Case "Closed"
                Return TBStatus.Closed
        End Select

        Return Nothing

    End Function


    Public Function Boolean2Integer(ByVal tmpBoolean As Boolean) As Integer

        Dim Boolean_True As Boolean = True

        If tmpBoolean = False Then
            Boolean2Integer = 0
        ElseIf tmpBoolean = Boolean_True Then
            Boolean2Integer = 1
        Else
            MsgBox("Error in Boolean2Integer. Input value = " & tmpBoolean)
        End If

    End Function

    Public Function Text2Boolean(ByVal TmpText As String) As Boolean

        Select Case TmpText
            Case "True"
                Text2Boolean = True
            Case "1"
                Text2Boolean = True
            Case "False"
                Text2Boolean = False
            Case "0"
                Text2Boolean = False
            Case ""
                Text2Boolean = False
            Case Else
                MsgBox("Error in Text2Boolean. Input value = " & TmpText)
        End Select

    End Function


    Public Function Text2Single(ByVal TextStr As String) As Single

        Select Case TextStr
            Case ""
                Text2Single = 0
            Case "."
                Text2Single = 0
            Case ","
                Text2Single = 0
            Case Else
                Text2Single = CType(TextStr, Single)
        End Select

    End Function

    Public Function Text2Double(ByVal TextStr As String) As Double

        Select Case TextStr
            Case ""
                Text2Double = 0
            Case "."
                Text2Double = 0
            Case ","
                Text2Double = 0
            Case Else
                Text2Double = CType(TextStr, Double)
        End Select

    End Function

    Public Function GPC_StrToInt(ByVal TextString As String) As Integer

        If TextString = "" Then
            GPC_StrToInt = 0
        Else
            GPC_StrToInt = CType(TextString, Integer)
        End If

    End Function

    Public Function GPC_StrToSng(ByVal TextString As String) As Single

        If TextString = "" Then
            GPC_StrToSng = 0
        Else
            GPC_StrToSng = CType(TextString, Single)
        End If

    End Function

    Public Function GPC_StrToDbl(ByVal TextString As String) As Double

        If TextString = "" Then
            GPC_StrToDbl = 0
        Else
            GPC_StrToDbl = CType(TextString, Double)
        End If

    End Function

    Public Function String2ByteArray(ByVal str As String) As Byte()

        Dim converter As New System.Text.UTF8Encoding
        Return converter.GetBytes(str)

    End Function

    Public Function VeryfyUserInputOSS(ByVal TextStr As String) As String

        'Purpose: Control if any illegal decimal character are used by the user in input fields.

        'Regional Setting. 
        Dim GlobalNumberDecimalSeparator As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator

        If InStr(TextStr, GlobalNumberDecimalSeparator) = InStrRev(TextStr, GlobalNumberDecimalSeparator) Then
            VeryfyUserInputOSS = TextStr
        Else
            'more than one decimalseperator was defined
            VeryfyUserInputOSS = ""
            MessageBox.Show("The input field was found to contain more than one Decimal Separator. The value will be reset to Zero." &
                            vbNewLine & vbNewLine &
                            "Please re-enter and verify that the input field has the correct value",
                            "Invalid Decimal Separators", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If

    End Function


    'Purpose: Stopp the user input of a decimal point in a text control created on a form
    Public Function CheckForDoubleDecimalPoint(ByVal TextStr As String) As String

        'Purpose: Control if a decimal point is used more than once by the user in input fields

        'Regional Setting.
        Dim CommaMark As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        Dim Sign As String
        Dim NextChar As String
        Dim NumChars As Integer
        Dim X1 As Integer

        MsgBox("Do not use this Function")

        If InStr(TextStr, CommaMark) = InStrRev(TextStr, CommaMark) Then
            CheckForDoubleDecimalPoint = TextStr
        Else

            Sign = ""
            NextChar = ""
            NumChars = Len(TextStr)

            For X1 = 1 To NumChars
                NextChar = Mid(TextStr, X1, 1)

                If NextChar <> CommaMark Then
                    Sign = Sign & NextChar
                End If

            Next X1

            'Return value of Function
            CheckForDoubleDecimalPoint = Sign

            MsgBox("An input field was found to contain more than one Decimal Separator. All Decimal Separators will be removed from the input field. Please verify that the input field have the correct value!")

        End If

    End Function


    'Version: GP v4.7, startdato 10.02.2021
    Public Function GPC_SFPopMode(ByVal tmpstring As String) As SFPopulationMethod

        'Purpose: To set the SF population mode at LESS(....) readings

        Select Case tmpstring
            Case "0"                                              'Using draw
                Return SFPopulationMethod.Draw
            Case "1"                                              'Using seeding
                Return SFPopulationMethod.Seeding
            Case Else
                MsgBox("Error in GPC_SFPopMode. Input string = '" & tmpstring & "'.")
                Return SFPopulationMethod.Draw
        End Select

    End Function


    Public Function GPC_StringToDate(ByVal stringDate As String, ByVal dateType As String) As DateTime

        'Purpose: Try to convert date from text to DateTime format

        If IsDate(stringDate) Then
            Return CType(stringDate, DateTime)
        Else
            Dim MsgErrorTitle As String = "Date convertion failure"
            Dim msgError As String = "The " & dateType & " used by this competition could not be converted to the Date/Time format" &
                " currently used by your PC/laptop." & vbNewLine & vbNewLine
            Dim msgThesolution As String = "Todays Date and Time will be used insted." & vbNewLine & vbNewLine
            Dim msgRecommendation As String = "Please consider to correct this date before saving the competition."

            MsgBox(msgError & msgThesolution & msgRecommendation, MsgBoxStyle.Information, MsgErrorTitle)
            Return DateTime.Now

        End If

    End Function

    'Purpose: return a string version of an integer. String version will be empty if integer is Zero
    'Where used: Print paper
    Public Function GPC_IntegerToString(ByVal _integer As Integer) As String

        If _integer = 0 Then
            Return ""
        Else
            Return CStr(_integer)
        End If

    End Function

    'Purpose: Checks if a number is evn or not
    'Where used: Print routine
    Public Function isEvenNumber(ByVal TheNumber As Integer) As Boolean

        If TheNumber Mod 2 = 0 Then
            isEvenNumber = True
        Else
            isEvenNumber = False
        End If

    End Function


    'Purpose: Checks if a Heat is evn or not
    'Where used: GP v5.1 HandleEvent5() - paper populatiuon logic.
    Public Function isEvenHeat(ByVal TheHeatNumber As Integer) As Boolean

        If TheHeatNumber Mod 2 = 0 Then
            isEvenHeat = True
        Else
            isEvenHeat = False
        End If

    End Function


    'Purpose: Add characters to an integer number to make it a specixic number of characters long
    'Where used: Many!
    Public Function PrefixInteger(ByVal Number As Integer, ByVal TotNewLen As Integer, ByVal PrefixChar As Char) As String
        'Changed 13.01.16  Does not work when converting a value greather than TotNewLen, will not return NewLen number of char
        Dim X1 As Integer
        Dim tempSTR As String

        'Create extension with prefix characters
        tempSTR = ""
        For X1 = 1 To TotNewLen
            tempSTR = tempSTR & PrefixChar
        Next X1

        PrefixInteger = Microsoft.VisualBasic.Right(tempSTR & Number, TotNewLen)

    End Function

    Public Function PrepareNumForPrint(ByVal Number As Integer, ByVal SpacePrefix As Boolean, ByVal DigitGrouping As Boolean, ByVal NewLen As Integer) As String

        'PRECONDITION:  - Number number to prepare
        '               - SpacePrefix  Set TRUE if print spaces ahead of number
        '               - DigitGrouping Set TRUE if grouping wanted
        '               - NewLen  Max expected length of the number.  Can of course be overdimensioned
        '
        'RESULT         Formatted, grouped etc. string containing the number made ready for printing.
        'Where used: A number of places!

        Dim TmpString1 As String
        Dim NumPointNum As Integer
        Dim TmpNumLen As Integer

        TmpString1 = CStr(Number)
        TmpNumLen = Microsoft.VisualBasic.Len(Microsoft.VisualBasic.Trim(Str(Number)))
        If TmpNumLen > NewLen Then MsgBox("Truncation in PrefixSpace! Len = " & Number)

        'Set groupingpoints for grouping if the number has value >= 1000
        If DigitGrouping Then
            Dim I As Integer = Microsoft.VisualBasic.Len(TmpString1)
            For NumPointNum = I - 3 To 1 Step -3
                TmpString1 = TmpString1.Insert(NumPointNum, ".")
            Next
        End If

        TmpString1 = "                                     " & TmpString1

        PrepareNumForPrint = Microsoft.VisualBasic.Right(TmpString1, NewLen)

    End Function

    'Purpose: Prepare floating point numbers for print on a PDF file
    Public Function PrepareNumForPrint2(ByVal Number As Double, ByVal Prefix As Char,
                ByVal NumDecimals As Integer, ByVal ForceDecimals As Boolean, ByVal NewLen As Integer, ByVal DigitGrouping As Boolean) As String
        'We ignore digitgrouping since this is handled by the VB programming languaget
        'Typically used for average timing of Speedway skaters.

        Dim Strng As String
        Dim TotLen As Integer

        Strng = CStr(Number)
        TotLen = Microsoft.VisualBasic.Len(Microsoft.VisualBasic.LTrim(Microsoft.VisualBasic.RTrim(Strng)))
        If TotLen > NewLen Then MsgBox("Truncation in PrepareNumForPrint2! Len = " & Number)

        'Prefix string and return prefixed char string
        Strng = StrDup(NewLen, Prefix) & Strng
        If InStr(Strng, spDecimalSeparator) = 0 Then
            Strng = Strng & "  "
        End If
        PrepareNumForPrint2 = Microsoft.VisualBasic.Right(Strng, NewLen)

    End Function

    'A4  PDF 595w 842H
    'A4 Landscape  842w 595h

    'Purpose: Display each Competition Type in a prober format for screen and print purpose
    'Where used: MANY routines
    Public Function DisplayCompType(ByVal CompType As String, ByVal AllLowerCase As Boolean, ByVal Plural As Boolean) As String

        'Purpose: Convert Competition Type into a understandable format.
        'Where used: In print, if Ind the word is converted to Rider to display the item connected to a skater as the competitor

        Select Case CompType
            Case "Ind"
                DisplayCompType = "Rider"
            Case "Pair"
                DisplayCompType = "Pair"
            Case "Team"
                DisplayCompType = "Team"
            Case Else
                MsgBox("Invalid CompType value for Function DisplayCompType!")
                DisplayCompType = "ERROR!"
                Exit Function
        End Select

        'JIC lower case - To be used when needed
        If AllLowerCase Then DisplayCompType = DisplayCompType.ToLower()
        If Plural Then DisplayCompType = DisplayCompType & "s"

    End Function

    Public Function FindFileName(ByVal PathFile As String, ByVal RemoveExtention As Boolean) As String

        'Purpose: Extract file name from full path file name
        'Where used: M2.OpenNew

        Dim X1, X2, X3 As Integer

        PathFile = PathFile.Replace("/", "\")  'Mono lists folders with "/"
        If PathFile.IndexOf("\") < 0 Then      'PathFile = "CompInfo.txt"
            X2 = Len(PathFile)
        Else                                   'PathFile = "\GF.org\Norway\CompInfo.txt"
            X2 = InStr(1, StrReverse(PathFile), "\") - 1
        End If
        X1 = InStr(1, StrReverse(PathFile), ".")        'X1 = pos of extension
        X3 = Len(PathFile) - X2         'X3 = len of path (without trailing "\")

        If RemoveExtention Then
            FindFileName = Mid(PathFile, X3 + 1, X2 - X1)  'Removes the file extension.
        Else
            FindFileName = Mid(PathFile, X3 + 1, X2)
        End If

    End Function

    Public Function FindFileExtention(ByVal PathFile As String) As String

        'Purpose: Extract the file extension from full path file name
        'Where used: M2.OpenNew

        Dim X1 As Integer

        X1 = InStr(1, StrReverse(PathFile), ".") - 1        'X1 = pos of extension
        FindFileExtention = Microsoft.VisualBasic.Right(PathFile, Math.Max(X1, 0))

    End Function


    Public Function ActualTextRadioButtonWidth(ByVal rbtn As RadioButton) As Integer

        Dim rbtnGraphics As System.Drawing.Graphics = rbtn.CreateGraphics
        Dim textSizeF As SizeF = rbtnGraphics.MeasureString(rbtn.Text, rbtn.Font)

        ' width does not include size of checkbox - need to add that as well with leading space (20 px?)
        ActualTextRadioButtonWidth = 20 + CType(Math.Ceiling(textSizeF.Width), Integer)
        rbtnGraphics.Dispose()

    End Function

    Public Function ActualTextBoxWidth(ByVal tbox As TextBox) As Single
        Dim rbtnGraphics As System.Drawing.Graphics = tbox.CreateGraphics
        ' find actual width of the Text string for selected font/fontsize
        ActualTextBoxWidth = (rbtnGraphics.MeasureString(tbox.Text, tbox.Font)).Width
        rbtnGraphics.Dispose()
    End Function

    'Purpose: Find the real width of a text defined by a conctrol that contains text.
    '         All assumtions in respect do to how large text may be when displayed in various fonts and fontsizes
    Public Function FindButtonWidth(ByVal btn As Button) As Single
        Dim rbtnGraphics As System.Drawing.Graphics = btn.CreateGraphics
        ' find actual width of the Text string for selected font/fontsize
        FindButtonWidth = (rbtnGraphics.MeasureString(btn.Text, btn.Font)).Width
        rbtnGraphics.Dispose()

    End Function

    'Purpose: Find the real width of a text defined by a conctrol that contains text.
    '         All assumtions in respect do to how large text may be when displayed in various fonts and fontsizes
    Public Function FindLabelWidth(ByVal lbl As Label) As Integer

        Dim tGraph As System.Drawing.Graphics = lbl.CreateGraphics
        FindLabelWidth = CType((tGraph.MeasureString(lbl.Text, lbl.Font)).Width, Integer)
        tGraph.Dispose()

    End Function

    Public Function FindGroupboxWidth(ByVal lbl As GroupBox) As Double

        'Where used: Finding the width of a Groupbox W/Heading

        Dim tGraph As System.Drawing.Graphics = lbl.CreateGraphics
        ''The text size does not present itself very accurate in the MeasureString command
        Dim textSizeF As SizeF = tGraph.MeasureString(lbl.Text, lbl.Font)
        ''Needs therefor to be multiplied with a factor (130%) to present satisfactory
        FindGroupBoxWidth = 1.3 * textSizeF.Width
        tGraph.Dispose()

    End Function

    Public Function ControlTextWidth(ByVal ctrl As Control) As Integer
        ' using TextRenderer as does not do autorounding etc as MeasureString of Graphic class does (more accurate width)
        Dim tRR As System.Windows.Forms.TextRenderer
        ' 2% extension for font italic rounding
        ControlTextWidth = CInt(Math.Ceiling(tRR.MeasureText(ctrl.Text, ctrl.Font).Width * 1.02))

    End Function

    Public Function ControlTextHeight(ByVal ctrl As Control) As Integer
        ' using TextRenderer as does not do autorounding etc as MeasureString of Graphic class does
        Dim tRR As System.Windows.Forms.TextRenderer
        ControlTextHeight = Convert.ToInt32(Math.Ceiling((tRR.MeasureText(ctrl.Text, ctrl.Font).Height) * 1))

    End Function


    Public Function FindControlLength(ByVal Ctrl As Control) As Integer

        Dim tGraph As System.Drawing.Graphics = Ctrl.CreateGraphics
        FindControlLength = CType((tGraph.MeasureString(Ctrl.Text, Ctrl.Font)).Width, Integer)
        tGraph.Dispose()

    End Function

    'Purpose: Finds the width of a string if it is used in a Ctrl
    'Where used: Compressing human lines in MultiColumn controls
    Public Function FindControlLength2(ByVal Ctrl As Control, ByVal Text As String) As Integer

        Dim tGraph As System.Drawing.Graphics = Ctrl.CreateGraphics
        FindControlLength2 = CType((tGraph.MeasureString(Text, Ctrl.Font)).Width, Integer)
        tGraph.Dispose()

    End Function

    Public Function NumWords(ByVal TheText As String) As Integer

        'Purpose: Counts number of words in a string
        NumWords = 1
        For X1 As Integer = 1 To Len(TheText)
            If Microsoft.VisualBasic.GetChar(TheText, X1) = " " Then NumWords += 1
        Next X1

    End Function

    Public Sub FindPDFTextBoxInfo(ByRef tmpTotHeight As Integer, ByRef tmpTextLines As ArrayList,
                                  ByVal tmpText As String, ByVal tmpMaxTextWidth As Integer, Font As XFont)

        'This routine is used to find the text width and height of a text array which may use one or more lines
        'Based on a given max width of the container.
        'It can also be used to find where each line is broken if there is a need to place each line in a TextLine array (+ place them later on a PDF doc)

        Dim TmpTextWidth As Integer
        Dim Markup As Single = 1.15F

        Dim X2, X3 As Integer
        Dim TmpTextElement As String
        Dim worktext As String
        Dim DebugText As String
        Dim ViewText As String
        Dim P As Integer
        Dim Q As String
        Dim C As Char
        Dim SizeNow As XSize
        Dim textHeight As Integer
        Dim VlinesNow As Integer

        Dim Note As PdfDocument = New PDFSharp.Pdf.PdfDocument()
        Dim Page1 As PDFSharp.Pdf.PdfPage

        Page1 = Note.AddPage()

        Dim gfx As XGraphics = XGraphics.FromPdfPage(Page1)

        P = 0

        ViewText = ""
        tmpTextLines.Add("")
        worktext = LTrim(RTrim(tmpText))
        X2 = Len(worktext)

        'Split text up first word by word
        Dim TextCollector As ArrayList = New ArrayList     'cannot predet dimention since num words is unknown!
        TextCollector.Add("")

        For X1 As Integer = 1 To X2
            C = Microsoft.VisualBasic.GetChar(worktext, X1)
            If C <> " " Then
                TmpTextElement = TmpTextElement & C
            ElseIf C = " " Then
                TextCollector.Add(TmpTextElement)
                TmpTextElement = ""
            End If
        Next X1

        TextCollector.Add(TmpTextElement)    'Remember to add the last word if there is one!
        X3 = TextCollector.Count - 1


        'Add word by word to line until over max width
        P = 0
        VlinesNow = 0

        For X1 As Integer = 1 To X3

            P = P + 1

            If ViewText = "" Then
                Q = ""
            Else
                Q = " "
            End If

            ViewText = ViewText & Q & TextCollector(X1)

            'Format to find the text width
            SizeNow = gfx.MeasureString(ViewText, Font, XStringFormats.Default)
            TmpTextWidth = CType(SizeNow.Width, Integer)

            If TmpTextWidth < tmpMaxTextWidth Then
                'At end of text
                If X1 = X3 Then
                    VlinesNow = VlinesNow + 1
                End If
                DebugText = ViewText
            ElseIf TmpTextWidth = tmpMaxTextWidth Then
                VlinesNow = VlinesNow + 1
                tmpTextLines.Add(ViewText)
                DebugText = ViewText

                P = 0
                ViewText = ""
            ElseIf TmpTextWidth > tmpMaxTextWidth AndAlso P > 1 Then
                'allow min 2 words on a line. If there is only one to much t fit inn - split it, use it as is
                ViewText = Microsoft.VisualBasic.Left(ViewText, Len(ViewText) - Len(Q) - Len(CStr(TextCollector(X1))))
                X1 -= 1
                VlinesNow = VlinesNow + 1
                tmpTextLines.Add(ViewText)
                DebugText = ViewText

                P = 0
                ViewText = ""
            End If
        Next X1

        If VlinesNow > 0 Then
            'use total number of text lines UNLESS total width is included
            X2 = VlinesNow
            textHeight = CType((gfx.MeasureString(DebugText, Font, XStringFormats.Default)).Height, Integer)
            tmpTotHeight = X2 * CType(Markup * CType(textHeight, Single), Integer)
            If VlinesNow = 0 Then X2 = 0 Else X2 = CType(Markup * ((VlinesNow * textHeight)), Integer)
        Else
            X2 = 0
        End If

        Note.Dispose()

    End Sub


    'Purpose: Calculate the size of a PDF string
    'Where used: CenterPDFCtrlContents
    Public Function FindPrintLineXSize(ByVal TextLine As String, ByVal Font As XFont) As XSize

        Dim Note As PdfDocument = New PDFSharp.Pdf.PdfDocument()
        Dim Page1 As PDFSharp.Pdf.PdfPage
        Page1 = Note.AddPage()
        Dim gfx As XGraphics = XGraphics.FromPdfPage(Page1)
        FindPrintLineXSize = gfx.MeasureString(TextLine, Font, XStringFormats.Default)
        Note.Dispose()

    End Function


    'Purpose: Find the PDF string width for a certain string with certain fontchar, size and style
    'Where used: M7
    Public Function PDFSharpTextWidth(ByVal TextLine As String, ByVal FontName As String, ByVal FontSize As Integer, ByVal Bold As Boolean, ByVal Italic As Boolean) As Integer

        Dim Note As PdfDocument = New PDFSharp.Pdf.PdfDocument()
        Dim Page1 As PDFSharp.Pdf.PdfPage
        Dim Font As XFont

        If TextLine.Length < 1 Then
            MsgBox("ERROR: Input string to Function PDFSharpTextWidth is empty!")
        Else
            Page1 = Note.AddPage()
            Dim gfx As XGraphics = XGraphics.FromPdfPage(Page1)

            If Bold = False And Italic = False Then
                Font = New XFont(FontName, FontSize, XFontStyleEx.Regular)
            ElseIf Bold = False And Italic = True Then
                Font = New XFont(FontName, FontSize, XFontStyleEx.Italic)
            ElseIf Bold = True And Italic = False Then
                Font = New XFont(FontName, FontSize, XFontStyleEx.Bold)
            Else
                Font = New XFont(FontName, FontSize, XFontStyleEx.BoldItalic)
            End If

            PDFSharpTextWidth = CType(gfx.MeasureString(TextLine, Font, XStringFormats.Default).Width, Integer)

            gfx.Dispose()
            Note.Dispose()

        End If

    End Function


    'Purpose: Replaces all CRLFs with Bell chars so a viewbox (that will display the content) understand the row shift.
    '         Creates a new string intended to be of view only and cannot be stored, etc.
    'Where used: M23 to preapare the CompComment textbox for display
    Public Function HideCRLFs(ByVal InText As String, ByVal Remove As Boolean) As String

        'The Bell is chr 7
        'Loop for correct Carrage Return by looking for ASC 13 follewed by ASC 10
        'IF FOUND CHANGE 13 TO CHR 7 (BELL)  THEN X1 = X1 + 2
        'IF LF or CR alone then remove it

        Dim End1, End2 As Integer
        Dim X1, Q As Integer

        If InText Is Nothing Then
            HideCRLFs = ""
        ElseIf InText = "" Then
            HideCRLFs = ""
        Else

            'Initiate variables etc
            Dim chars As Char() = InText.ToCharArray()

            If tp_AdditionalInfo Then
                X1 = -1
                End2 = chars.Length
                End1 = End2 - 1
                Do While X1 < End1
                    X1 += 1
                    MsgBox("Char " & X1 + 1 & " = " & chars(X1))
                Loop
            End If


            'Before CRLF the text may have BELL codes added
            X1 = -1
            End2 = chars.Length
            End1 = End2 - 1
            Do While X1 < End1
                X1 += 1
                'Walks through all the Bells in the text and remove them.
                If Convert.ToInt32(chars(X1)) = 7 Then
                    If tp_AdditionalInfo Then MsgBox("We have found a Bell that will be removed.")
                    For Q = X1 To End1 - 1
                        chars(Q) = chars(Q + 1)
                    Next
                    ReDim Preserve chars(End1 - 1)
                    End1 -= 1
                    X1 -= 1
                End If
            Loop

            X1 = -1
            End2 = chars.Length
            End1 = End2 - 1
            Do While X1 < End1
                X1 += 1
                'Windows has CR = 13 LF = 10 - ALWAYS 13 first then 10! CRLF!
                If Convert.ToInt32(chars(X1)) = 13 AndAlso X1 < End1 Then
                    'A normal CRLF is always 13 followed by 10!
                    If Convert.ToInt32(chars(X1 + 1)) = 10 Then
                        If tp_AdditionalInfo Then MsgBox("We have found a Windows CRLF that will be converted to Bells")
                        If Remove = False Then  'use BELLS instead of CRLF
                            chars(X1) = Convert.ToChar(7)
                            'Also place a BELL into LF position
                            chars(X1 + 1) = Convert.ToChar(7)
                            X1 = X1 + 1
                        Else 'Replace CRLF with a single space
                            chars(X1) = Convert.ToChar(32)
                            For Q = X1 + 1 To End1 - 1
                                chars(Q) = chars(Q + 1)
                            Next
                            ReDim Preserve chars(End1 - 1)
                            End1 -= 1
                        End If

                    End If
                End If
            Loop

            'Now find UNIX or MAC (or other format) Carrage Returns
            X1 = -1
            End2 = chars.Length
            End1 = End2 - 1
            Do While X1 < End1
                X1 += 1
                'Remove all stray CRs and LFs
                If Convert.ToInt32(chars(X1)) = 10 Or Convert.ToInt32(chars(X1)) = 13 Then
                    If tp_AdditionalInfo Then MsgBox("We have found a UNIX or MAC CRLF that will be removed")
                    For Q = X1 To End1 - 1
                        chars(Q) = chars(Q + 1)
                    Next
                    ReDim Preserve chars(End1 - 1)
                    End1 -= 1
                    X1 -= 1
                End If
            Loop

            ' now remap it to a string:
            HideCRLFs = New String(chars)

        End If

    End Function

    'Where used: M23 to preapare the CompComment textbox for save
    Public Function RetrieveCRLFs(ByVal InText As String) As String

        'Purpose: Replace double Bells used by the Display procedure with CRLF, and single Bells with a space.
        Dim LenChars As Integer
        Dim chars As Char()

        'Variables and inititation
        If InText Is Nothing Then
            RetrieveCRLFs = ""
        ElseIf InText = "" Then
            RetrieveCRLFs = ""
        Else

            LenChars = InText.Length
            chars = InText.ToCharArray()

            'Begin reinserting CRLF after Bell (if any)
            For X1 As Integer = 0 To LenChars - 1
                'Check if Bell is found and replace it back with CR/LF if needed.
                If Convert.ToInt32(chars(X1)) = 7 AndAlso X1 < LenChars - 1 Then
                    If Convert.ToInt32(chars(X1 + 1)) = 7 Then
                        If tp_AdditionalInfo Then MsgBox("We have found a double Bell that will be converted into CRLF.")
                        chars(X1) = Convert.ToChar(13)
                        chars(X1 + 1) = Convert.ToChar(10)
                        X1 = X1 + 1
                    Else
                        If tp_AdditionalInfo Then MsgBox("We have found a single Bell that will be converted into a space.")
                        chars(X1) = Convert.ToChar(32)
                    End If
                End If
            Next X1

            RetrieveCRLFs = New String(chars)           'Make a new string instance by copying elements of the char array to create a new string

        End If

    End Function

    'Frees-up Com objecte memory! Use it like this  ReleaseObject(XL)
    'OBSOLETE - NOT USED ANYMORE
    Public Sub ReleaseObject(ByVal obj As Object)

        'Purpose: Release the Cell value in focus from Excel. The Excell object is not released by this rutine, this makes it easier to 
        '         see if SyveVel releases the Excell object or if is Excell that holds it.
        'Where used: M8
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing

        Catch ex As Exception
            obj = Nothing

        Finally
            GC.Collect()
        End Try

    End Sub

    'Purpose: Returns the fractional part of a double variable.
    Public Function Frac(ByVal Expresion As Double) As Double    'Eksempel: Frac(-2.5) fratrekking gir: -2.5-(Int(-2.5)=-3) = 0.5

        Frac = Expresion - Int(Expresion)

    End Function


    'Where used: M80, F51 & F46.btn_Save_Click
    Public Sub CreateFirstLast(ByVal SlotNum As Integer, ByVal NumSessions As Integer, ByVal NumSemiFinals As Integer, ByVal NumFinals As Integer)

        'Purpose: Must be performed after creation of all pages to display.

        spFirstSession = 1
        CC(SlotNum).LastSession = NumSessions

        If NumSessions < 1 Or NumSessions > 4 Then
            MsgBox("Invalid number of sessions <" & NumSessions & "> in CreateFirstLast!")
        End If

        Select Case NumSemiFinals
            Case 0
                CC(SlotNum).FirstSemiFinal = 99
                CC(SlotNum).LastSemiFinal = NumSessions
            Case 1
                CC(SlotNum).FirstSemiFinal = NumSessions + 1
                CC(SlotNum).LastSemiFinal = NumSessions + 1
            Case Else
                MsgBox("Invalid number of semifinals <" & NumSemiFinals & "> in CreateFirstLast!")
        End Select

        Select Case NumFinals
            Case 0
                CC(SlotNum).FirstFinal = 99
                CC(SlotNum).LastFinal = NumSessions + NumSemiFinals
            Case 1, 2
                CC(SlotNum).FirstFinal = NumSessions + NumSemiFinals + 1
                CC(SlotNum).LastFinal = NumSessions + NumSemiFinals + NumFinals
            Case Else
                MsgBox("Invalid number of finals <" & NumFinals & "> in CreateFirstLast!")
        End Select

        If NumSemiFinals = 1 And NumFinals <> 1 Then
            MsgBox("Invalid number of finals <" & NumFinals & "> in CreateFirstLast!")
        End If

    End Sub


    Public Sub DisplayError(ByVal eType As Integer, ByVal eModule As String, ByVal eSub As String)

        'Purpose: Display an error message and a specail error ID (who easily can be related back to the source of origin) - elementary handshaking between programmer and user.
        MsgBox("Error in Module = " & eModule & ", Subrutine = " & eSub)

    End Sub


    'Purpose: Test if a previous version of SyveVel is still open
    'Where used: M1.vb  Sub Main
    Public Function PrevInstance() As Boolean

        PrevInstance = IIf(UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0, True, False)


    End Function


    'Purpose: Decode Excell number x/y to Excell entry address
    'Where used: HeatDisplay4X1 etc
    Public Function R1C1(ByVal X As Integer, ByVal Y As Integer) As String

        Dim TmpArray() As String
        Const AbcList As String = ",A,B,C,D,E,F,G,H,I,J,K,L,M,N,O,P,Q,R,S,T,U,V,W,X,Y,Z,AA,AB,AC,AD,AE,AF,AG,AH,AI,AJ,AK,AL,AM,AN,AO,AP,AQ,AR,AS,AT,AU,AV,AW,AX,AY,AZ"

        TmpArray = AbcList.Split(","c)
        R1C1 = TmpArray(Y) & X

    End Function


    'GP v4.0 - Completely re-defined code. Both Encrypt and UnEncrypt
    Public Function EncryptFtpPassword(ByVal fVisiblePassword As String) As String

        'Purpose: Static Encryption of FTP passwords. Adds 3 to the ASC value.
        'Where used: Used only when creating and when selecting FTP password

        'PSEUDO:     A 3 position shift will allways be used for all value ("{", "|" and "}" wrap around to "!", """" and "#").
        '            Each value of 3 characters from the start and from the end are switched place as:
        '            1_end vs 1_start = index "2", 2_end vs 2_start = index "4", 3_end vs 3_start = index "6"
        '            A-Z is changed to lower case (+32), a-z is changed to upper case (-32)

        Dim TextString As String
        Dim ByteConv() As Byte
        Dim End1 As Integer
        Dim Entry As Byte
        Dim Stash As Byte
        Dim X1 As Integer

        End1 = (fVisiblePassword.Length)
        ReDim ByteConv(End1)

        'Convert from String to Byte
        For X1 = 1 To End1
            ByteConv(X1) = Convert.ToByte(CType(Microsoft.VisualBasic.Mid(fVisiblePassword, X1, 1), Char))
        Next X1

        'Transform from Byte postition to a new Byte value
        For X1 = 1 To End1
            'Use hard-coded Symbol position - Today: ASC + 3!
            Select Case ByteConv(X1)
                Case Convert.ToByte(CType("{", Char))
                    ByteConv(X1) = Convert.ToByte(CType("!", Char))
                Case Convert.ToByte(CType("|", Char))
                    ByteConv(X1) = Convert.ToByte(CType("""", Char))
                Case Convert.ToByte(CType("}", Char))
                    ByteConv(X1) = Convert.ToByte(CType("#", Char))
                Case Else
                    'Transform the Byte to an Symbol position (3 ahead today!)
                    ByteConv(X1) = ByteConv(X1) + 3
            End Select
        Next X1

        'Shift each value of 3 characters from start and end. 
        Stash = ByteConv(2)
        Entry = ByteConv(End1 - 1)
        ByteConv(2) = Entry
        ByteConv(End1 - 1) = Stash
        Stash = ByteConv(4)
        Entry = ByteConv(End1 - 3)
        ByteConv(4) = Entry
        ByteConv(End1 - 3) = Stash
        Stash = ByteConv(6)
        Entry = ByteConv(End1 - 5)
        ByteConv(6) = Entry
        ByteConv(End1 - 5) = Stash

        'Transform from Lower to Upper case and vice versa
        For X1 = 1 To End1
            If ByteConv(X1) >= Asc("a"c) And ByteConv(X1) <= Asc("z"c) Then
                ByteConv(X1) = ByteConv(X1) - 32
            ElseIf ByteConv(X1) >= Asc("@"c) And ByteConv(X1) <= Asc("Z"c) Then
                ByteConv(X1) = ByteConv(X1) + 32
            End If
        Next X1

        'Convert from Byte to String
        For X1 = 1 To End1
            TextString = TextString & Convert.ToChar(ByteConv(X1))
        Next X1

        'Persistent storeage of converted value
        EncryptFtpPassword = TextString


    End Function

    Public Function UnEncryptFtpPassword(ByVal fEncryptedPassword As String) As String

        'Purpose: Static decryption of FTP passwords. Subtracts 3 from the ASC value.
        'Where used: Used only when creating and when selecting FTP password

        Dim TextString As String
        Dim End1 As Integer
        Dim ByteConv() As Byte
        Dim Stash As Byte
        Dim Entry As Byte
        Dim X1 As Integer

        End1 = (fEncryptedPassword.Length)
        ReDim ByteConv(End1)

        'Convert from String to Byte
        For X1 = 1 To End1
            ByteConv(X1) = Convert.ToByte(CType(Microsoft.VisualBasic.Mid(fEncryptedPassword, X1, 1), Char))
        Next X1

        'Transform from Lower to Upper case and vice versa
        For X1 = 1 To End1
            If ByteConv(X1) >= Asc("a"c) And ByteConv(X1) <= Asc("z"c) Then
                ByteConv(X1) = ByteConv(X1) - 32
            ElseIf ByteConv(X1) >= Asc("@"c) And ByteConv(X1) <= Asc("Z"c) Then
                ByteConv(X1) = ByteConv(X1) + 32
            End If
        Next X1

        'Shift each value of 3 characters from start and end. 
        Stash = ByteConv(6)
        Entry = ByteConv(End1 - 5)
        ByteConv(6) = Entry
        ByteConv(End1 - 5) = Stash
        Stash = ByteConv(4)
        Entry = ByteConv(End1 - 3)
        ByteConv(4) = Entry
        ByteConv(End1 - 3) = Stash
        Stash = ByteConv(2)
        Entry = ByteConv(End1 - 1)
        ByteConv(2) = Entry
        ByteConv(End1 - 1) = Stash

        'Transform from Byte postition to a new Byte value
        For X1 = 1 To End1
            'Use hard-coded Symbol position - Today: ASC + 3!
            Select Case ByteConv(X1)
                Case Convert.ToByte(CType("!", Char))
                    ByteConv(X1) = Convert.ToByte(CType("{", Char))
                Case Convert.ToByte(CType("""", Char))
                    ByteConv(X1) = Convert.ToByte(CType("|", Char))
                Case Convert.ToByte(CType("#", Char))
                    ByteConv(X1) = Convert.ToByte(CType("}", Char))
                Case Else
                    'Transform the Byte back from the Symbol position (3 ahead today!)
                    ByteConv(X1) = ByteConv(X1) - 3
            End Select
        Next X1

        'Convert from Byte to String
        For X1 = 1 To End1
            TextString = TextString & Convert.ToChar(ByteConv(X1))
        Next X1

        'Persistent storeage of converted value
        UnEncryptFtpPassword = TextString

    End Function


    'Purpose: Split FileName String into CompID, CompName, CompPlace and CompDate
    'Where used: Create.btn_FileSave_Click, BuildCalc.F46  &  EndOpenOss.F51
    Public Sub SplitCompFileName2(ByVal CompFileName As String, ByRef CompID As String, ByRef CompName As String, ByRef CompPlace As String, ByRef CompDate As String)

        Dim TmpStr As String
        Dim Pos1, Pos2 As Integer

        TmpStr = CompFileName
        Pos1 = InStr(TmpStr, sp_FileNameSeparator)
        CompID = Mid(TmpStr, 1, Pos1 - 1)
        TmpStr = Mid(TmpStr, Pos1 + 1)

        Pos1 = InStr(TmpStr, sp_FileNameSeparator)
        CompName = Mid(TmpStr, 1, Pos1 - 1)
        TmpStr = Mid(TmpStr, Pos1 + 1)

        Pos1 = InStr(TmpStr, sp_FileNameSeparator)
        CompPlace = Mid(TmpStr, 1, Pos1 - 1)
        TmpStr = Mid(TmpStr, Pos1 + 1)

        Pos2 = InStr(1, StrReverse(TmpStr), ".")
        CompDate = Mid(TmpStr, 1, Len(TmpStr) - Pos2)

    End Sub

    Public Function NumChar(ByVal xText As String, ByVal xChar As String) As Integer

        'Purpose: Count number of a specific character in a string

        NumChar = 0
        For X1 As Integer = 1 To Len(xText)
            If Mid(xText, X1, 1) = xChar Then NumChar = NumChar + 1
        Next X1

    End Function


    'Purpose: Same as ReDim Preverse (which does not support  multi-dimentional arrays and arrays with many dimentions)
    'Where used: F98.UpdateRunTime   &    F99.CleanRParchDBRawTable   &    M17 (5x1), M21 (2x3x5),M80(6x2), 
    Public Sub ReDimPreserve_2levelsString(ByRef tmp_Arr2Level(,) As String, ByVal New1stLevel As Integer, ByVal New2ndLevel As Integer)

        'Definition of variables
        Dim X1 As Integer     'idx 1 for arr
        Dim X2 As Integer     'idx 2 for arr
        Dim L1 As Integer     'Define upper bound for idx 1
        Dim L2 As Integer     'Define upper bound for idx 2

        ' Initialize Temp-array.
        Dim TmpArr2Level(,) As String = tmp_Arr2Level
        Dim End1, End2 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = TmpArr2Level.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = TmpArr2Level.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        If New1stLevel < L1 Then End1 = New1stLevel Else End1 = L1
        If New2ndLevel < L2 Then End2 = New2ndLevel Else End2 = L2

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim tmp_Arr2Level(New1stLevel, New2ndLevel)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To New1stLevel
            For X2 = 1 To New2ndLevel
                tmp_Arr2Level(X1, X2) = ""
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                tmp_Arr2Level(X1, X2) = TmpArr2Level(X1, X2)
            Next X2
        Next X1

    End Sub

    Public Sub ReDimPreserve_3levelsString(ByRef Array3Levels(,,) As String, ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)

        'Definition of variables
        Dim X1 As Integer
        Dim X2 As Integer
        Dim X3 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer

        ' Initialize Temp-array.
        Dim Tmp_Array3(,,) As String = Array3Levels
        Dim End1, End2, End3 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = Tmp_Array3.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = Tmp_Array3.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        Try
            L3 = Tmp_Array3.GetUpperBound(2)
        Catch ex As Exception
            L3 = 0
        End Try

        'Hvis bruker gir mindre verdi enn de som er i  array bruk bruker sin verdi
        'Hvis bruker gir større verdi enn de som er i  array bruk array sin gamle verdi
        If NewLevel1 < L1 Then End1 = NewLevel1 Else End1 = L1
        If NewLevel2 < L2 Then End2 = NewLevel2 Else End2 = L2
        If NewLevel3 < L3 Then End3 = NewLevel3 Else End3 = L3

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To NewLevel1
            For X2 = 1 To NewLevel2
                For X3 = 1 To NewLevel3
                    Array3Levels(X1, X2, X3) = ""
                Next X3
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                For X3 = 1 To End3
                    Array3Levels(X1, X2, X3) = Tmp_Array3(X1, X2, X3)
                Next X3
            Next X2
        Next X1

    End Sub


    Public Sub ReDimPreserve_4levelsString(ByRef Array4Levels(,,,) As String, ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer, ByVal NewLevel4 As Integer)

        'Definition of variables
        Dim X1 As Integer
        Dim X2 As Integer
        Dim X3 As Integer
        Dim X4 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer
        Dim L4 As Integer

        ' Initialize Temp-array.
        Dim Tmp_Array4(,,,) As String = Array4Levels
        Dim End1, End2, End3, End4 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = Tmp_Array4.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = Tmp_Array4.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        Try
            L3 = Tmp_Array4.GetUpperBound(2)
        Catch ex As Exception
            L3 = 0
        End Try
        Try
            L4 = Tmp_Array4.GetUpperBound(3)
        Catch ex As Exception
            L4 = 0
        End Try

        'Hvis bruker gir mindre verdi enn de som er i  array bruk bruker sin verdi
        'Hvis bruker gir større verdi enn de som er i  array bruk array sin gamle verdi
        If NewLevel1 < L1 Then End1 = NewLevel1 Else End1 = L1
        If NewLevel2 < L2 Then End2 = NewLevel2 Else End2 = L2
        If NewLevel3 < L3 Then End3 = NewLevel3 Else End3 = L3
        If NewLevel4 < L4 Then End4 = NewLevel4 Else End4 = L4

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim Array4Levels(NewLevel1, NewLevel2, NewLevel3, NewLevel4)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To NewLevel1
            For X2 = 1 To NewLevel2
                For X3 = 1 To NewLevel3
                    For X4 = 1 To NewLevel4
                        Array4Levels(X1, X2, X3, X4) = ""
                    Next X4
                Next X3
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                For X3 = 1 To End3
                    For X4 = 1 To End4
                        Array4Levels(X1, X2, X3, X4) = Tmp_Array4(X1, X2, X3, X4)
                    Next X4
                Next X3
            Next X2
        Next X1

    End Sub

    Public Sub ReDimPreserve_3levelsRaceStatus(ByRef Array3Levels(,,) As RaceStatus, ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)

        'Definition of variables
        Dim X1 As Integer
        Dim X2 As Integer
        Dim X3 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer

        ' Initialize Temp-array.
        Dim Tmp_Array3(,,) As RaceStatus = Array3Levels
        Dim End1, End2, End3 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = Tmp_Array3.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = Tmp_Array3.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        Try
            L3 = Tmp_Array3.GetUpperBound(2)
        Catch ex As Exception
            L3 = 0
        End Try

        'Hvis bruker gir mindre verdi enn de som er i  array bruk bruker sin verdi
        'Hvis bruker gir større verdi enn de som er i  array bruk array sin gamle verdi
        If NewLevel1 < L1 Then End1 = NewLevel1 Else End1 = L1
        If NewLevel2 < L2 Then End2 = NewLevel2 Else End2 = L2
        If NewLevel3 < L3 Then End3 = NewLevel3 Else End3 = L3

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

        ' Restore array values up to the lower bound of the original (old) dimension
        For X1 = 1 To NewLevel1
            For X2 = 1 To NewLevel2
                For X3 = 1 To NewLevel3
                    Array3Levels(X1, X2, X3) = RaceStatus.NotOpenedYet    'template set to not opened yet
                Next X3
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                For X3 = 1 To End3
                    Array3Levels(X1, X2, X3) = Tmp_Array3(X1, X2, X3)    'temporary contains code from original array
                Next X3
            Next X2
        Next X1

    End Sub

    'Purpose: Redimentioned and reserve existing data in a 2 level string array
    'Where used: Not used anymore
    Public Sub ReDimPreserve_2levels(ByRef tmp_Arr2Level(,) As String, ByVal New1stLevel As Integer, ByVal New2ndLevel As Integer)

        'Definition of variables
        Dim X1 As Integer     'idx 1 for arr
        Dim X2 As Integer     'idx 2 for arr
        Dim L1 As Integer     'Define upper bound for idx 1
        Dim L2 As Integer     'Define upper bound for idx 2

        'Initialize Temp-array.
        Dim TmpArr2Level(,) As String = tmp_Arr2Level
        Dim End1, End2 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = TmpArr2Level.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = TmpArr2Level.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        If New1stLevel < L1 Then End1 = New1stLevel Else End1 = L1
        If New2ndLevel < L2 Then End2 = New2ndLevel Else End2 = L2

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim tmp_Arr2Level(New1stLevel, New2ndLevel)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To New1stLevel
            For X2 = 1 To New2ndLevel
                tmp_Arr2Level(X1, X2) = ""
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                tmp_Arr2Level(X1, X2) = TmpArr2Level(X1, X2)
            Next X2
        Next X1

    End Sub

    'Purpose: Redimentioned and reserve existing data in a 3 level string array
    Public Sub ReDimPreserve_3levels(ByRef Array3Levels(,,) As String, ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer)

        'Definition of variables
        Dim X1 As Integer
        Dim X2 As Integer
        Dim X3 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer

        ' Initialize Temp-array.
        Dim Tmp_Array3(,,) As String = Array3Levels
        Dim End1, End2, End3 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = Tmp_Array3.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = Tmp_Array3.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        Try
            L3 = Tmp_Array3.GetUpperBound(2)
        Catch ex As Exception
            L3 = 0
        End Try

        'Hvis bruker gir mindre verdi enn de som er i  array bruk bruker sin verdi
        'Hvis bruker gir større verdi enn de som er i  array bruk array sin gamle verdi
        If NewLevel1 < L1 Then End1 = NewLevel1 Else End1 = L1
        If NewLevel2 < L2 Then End2 = NewLevel2 Else End2 = L2
        If NewLevel3 < L3 Then End3 = NewLevel3 Else End3 = L3

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim Array3Levels(NewLevel1, NewLevel2, NewLevel3)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To NewLevel1
            For X2 = 1 To NewLevel2
                For X3 = 1 To NewLevel3
                    Array3Levels(X1, X2, X3) = ""
                Next X3
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                For X3 = 1 To End3
                    Array3Levels(X1, X2, X3) = Tmp_Array3(X1, X2, X3)
                Next X3
            Next X2
        Next X1

    End Sub

    'Purpose: Redimentioned and reserve existing data in a 4 level string array
    'Where used: Many places
    Public Sub ReDimPreserve_4levels(ByRef Array4Levels(,,,) As String, ByVal NewLevel1 As Integer, ByVal NewLevel2 As Integer, ByVal NewLevel3 As Integer, ByVal NewLevel4 As Integer)

        'Definition of variables
        Dim X1 As Integer
        Dim X2 As Integer
        Dim X3 As Integer
        Dim X4 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim L3 As Integer
        Dim L4 As Integer

        'Initialize Temp-array.
        Dim Tmp_Array4(,,,) As String = Array4Levels
        Dim End1, End2, End3, End4 As Integer

        'UBound() works for strings, integers, doubles, you get a None-type exception for strings if not assigned (dimentioned)
        Try
            L1 = Tmp_Array4.GetUpperBound(0)
        Catch ex As Exception
            L1 = 0
        End Try
        Try
            L2 = Tmp_Array4.GetUpperBound(1)
        Catch ex As Exception
            L2 = 0
        End Try
        Try
            L3 = Tmp_Array4.GetUpperBound(2)
        Catch ex As Exception
            L3 = 0
        End Try
        Try
            L4 = Tmp_Array4.GetUpperBound(3)
        Catch ex As Exception
            L4 = 0
        End Try

        'Hvis bruker gir mindre verdi enn de som er i  array bruk bruker sin verdi
        'Hvis bruker gir større verdi enn de som er i  array bruk array sin gamle verdi
        If NewLevel1 < L1 Then End1 = NewLevel1 Else End1 = L1
        If NewLevel2 < L2 Then End2 = NewLevel2 Else End2 = L2
        If NewLevel3 < L3 Then End3 = NewLevel3 Else End3 = L3
        If NewLevel4 < L4 Then End4 = NewLevel4 Else End4 = L4

        ' Resize original array, clearing all data, create new dimension size of the original
        ReDim Array4Levels(NewLevel1, NewLevel2, NewLevel3, NewLevel4)

        ' Restore array text values up to the lower bound of the original (old) dimension
        For X1 = 1 To NewLevel1
            For X2 = 1 To NewLevel2
                For X3 = 1 To NewLevel3
                    For X4 = 1 To NewLevel4
                        Array4Levels(X1, X2, X3, X4) = ""
                    Next X4
                Next X3
            Next X2
        Next X1
        For X1 = 1 To End1
            For X2 = 1 To End2
                For X3 = 1 To End3
                    For X4 = 1 To End4
                        Array4Levels(X1, X2, X3, X4) = Tmp_Array4(X1, X2, X3, X4)
                    Next X4
                Next X3
            Next X2
        Next X1

    End Sub


    'Purpose: Redimentioned and reserve existing data in a 3 level string array
    'Where used: Not used anymore
    Public Sub ReDimPreserve_Draw(ByRef tmp_Draw(,,) As String, ByVal newSessions As Integer, ByVal newHeats As Integer, ByVal newLines As Integer)

        Dim x As Integer
        Dim y As Integer
        Dim z As Integer

        Dim OldSessions As Integer
        Dim OldHeats As Integer
        Dim OldLines As Integer

        Dim lastSessions As Integer
        Dim lastHeats As Integer
        Dim lastLines As Integer

        Dim tmpDraw(,,) As String = tmp_Draw
        OldSessions = CType(tmpDraw.GetUpperBound(0), Integer)
        OldHeats = CType(tmpDraw.GetUpperBound(1), Integer)
        OldLines = CType(tmpDraw.GetUpperBound(2), Integer)

        If newSessions < OldSessions Then lastSessions = newSessions Else lastSessions = OldSessions
        If newHeats < OldHeats Then lastHeats = newHeats Else lastHeats = OldHeats
        If newLines < OldLines Then lastLines = newLines Else lastLines = OldLines

        ReDim tmp_Draw(newSessions, newHeats, newLines)
        For x = 1 To newSessions
            For y = 1 To newHeats
                For z = 1 To newLines
                    tmp_Draw(x, y, z) = ""
                Next z
            Next y
        Next x

        For x = 1 To lastSessions
            For y = 1 To lastHeats
                For z = 1 To lastLines
                    tmp_Draw(x, y, z) = tmpDraw(x, y, z)
                Next z
            Next y
        Next x

    End Sub

    Public Sub ReDimPreserve_RS(ByRef tmp_RS(,,) As RaceStatus, ByVal newSessions As Integer, ByVal newHeats As Integer, ByVal newLines As Integer)

        Dim x As Integer
        Dim y As Integer
        Dim z As Integer


        Dim OldSessions As Integer
        Dim OldHeats As Integer
        Dim OldLines As Integer

        Dim lastSessions As Integer
        Dim lastHeats As Integer
        Dim lastLines As Integer

        Dim tmpRS(,,) As RaceStatus = tmp_RS
        OldSessions = CType(tmpRS.GetUpperBound(0), Integer)
        OldHeats = CType(tmpRS.GetUpperBound(1), Integer)
        OldLines = CType(tmpRS.GetUpperBound(2), Integer)

        If newSessions < OldSessions Then lastSessions = newSessions Else lastSessions = OldSessions
        If newHeats < OldHeats Then lastHeats = newHeats Else lastHeats = OldHeats
        If newLines < OldLines Then lastLines = newLines Else lastLines = OldLines

        ReDim tmp_RS(newSessions, newHeats, newLines)
        For x = 1 To newSessions
            For y = 1 To newHeats
                For z = 1 To newLines
                    tmp_RS(x, y, z) = RaceStatus.NotOpenedYet
                Next z
            Next y
        Next x

        For x = 1 To lastSessions
            For y = 1 To lastHeats
                For z = 1 To lastLines
                    tmp_RS(x, y, z) = tmpRS(x, y, z)
                Next z
            Next y
        Next x

    End Sub

    Public Sub ReDimPreserve_RRx(ByRef tmp_RRx(,,,) As String, ByVal newNumSessions As Integer, ByVal newNumHeats As Integer, ByVal newNumRaces As Integer, ByVal newNumLines As Integer)

        Dim x As Integer
        Dim y As Integer
        Dim z As Integer
        Dim t As Integer

        Dim OldNumSessions As Integer
        Dim OldNumHeats As Integer
        Dim OldNumraces As Integer
        Dim OldNumLines As Integer

        Dim LastSession As Integer
        Dim LastHeat As Integer
        Dim LastRace As Integer
        Dim LastLine As Integer

        Dim TmptmpRRx(,,,) As String = tmp_RRx
        OldNumSessions = CType(TmptmpRRx.GetUpperBound(0), Integer)
        OldNumHeats = CType(TmptmpRRx.GetUpperBound(1), Integer)
        OldNumraces = CType(TmptmpRRx.GetUpperBound(2), Integer)
        OldNumLines = CType(TmptmpRRx.GetUpperBound(3), Integer)

        If newNumSessions < OldNumSessions Then LastSession = newNumSessions Else LastSession = OldNumSessions
        If newNumHeats < OldNumHeats Then LastHeat = newNumHeats Else LastHeat = OldNumHeats
        If newNumRaces < OldNumraces Then LastRace = newNumRaces Else LastRace = OldNumraces
        If newNumLines < OldNumLines Then LastLine = newNumLines Else LastLine = OldNumLines

        ReDim tmp_RRx(newNumSessions, newNumHeats, newNumRaces, newNumLines)
        For x = 1 To newNumSessions
            For y = 1 To newNumHeats
                For z = 1 To newNumRaces
                    For t = 1 To newNumLines
                        tmp_RRx(x, y, z, t) = ""
                    Next t
                Next z
            Next y
        Next x

        For x = 1 To LastSession
            For y = 1 To LastHeat
                For z = 1 To LastRace
                    For t = 1 To LastLine
                        tmp_RRx(x, y, z, t) = TmptmpRRx(x, y, z, t)
                    Next t
                Next z
            Next y
        Next x

    End Sub

    'Purpose: For obvious safety reasons
    'Version: GP v4.4, startdato 10.12.2019
    Public Sub ChOssConfirmationOLD(ByVal ConfirmationType As String, ByRef tmp_DisableChOssConfirmation() As Boolean)

        'Purpose: Handshaking of Change of OSS. Reminds user to check Number of Heats and Lines.
        If Not tmp_DisableChOssConfirmation(0) Then
            Dim tmpConfirmFrm As frm_ChOssConf
            Dim tmpDisableNextTime(0) As Boolean
            tmpConfirmFrm = New frm_ChOssConf(ConfirmationType, tmpDisableNextTime)
            tmpConfirmFrm.ShowDialog()
            tmpConfirmFrm.Dispose()

        End If

    End Sub

    'Version: GP v4.8, startdato 28.12.2021
    'Where used: Many
    Public Sub ChOssConfirmation(ByVal ConfirmationType As String)

        'Purpose: Handshaking of Change of OSS. Reminds user to check Number of Heats and Lines.
        If Not spChOssMsgDisabled Then
            Dim tmpConfirmFrm As frm_ChOssConf
            Dim tmpDisableNextTime(0) As Boolean
            'Message is displayed if spChOssMsgDisabled is FALSE
            tmpConfirmFrm = New frm_ChOssConf(ConfirmationType, tmpDisableNextTime)
            tmpConfirmFrm.ShowDialog()
            tmpConfirmFrm.Dispose()
            If tmpDisableNextTime(0) Then
                spChOssMsgDisabled = True
            End If
        End If

    End Sub

    Public Sub Handler_btn_VELROTEC1_Click(Sender As Object, e As EventArgs)

        MsgBox("Ctrl Panel is Visible", MsgBoxStyle.Information, "Ctrl Panel is Visible")

    End Sub

    Public Sub Handler_btn_VELROTEC2_Click(Sender As Object, e As EventArgs)

        MsgBox("Data Panel is Expanded", MsgBoxStyle.Information, "Data Panel is Expanded")

    End Sub

    'Version: GP v4.8, startdato 28.12.2021
    'Where used: FrmBase.LoadRadioButton
    Public Sub RadioButtonArrowKeyMessage(ByRef rbtnArrowPressedMsg As Boolean)

        'Purpose: Explain to user how to select a new value for a radio button

        rbtnArrowPressedMsg = False
        Dim MsgBoxTitle As String = "Caption"
        Dim MsgBoxText1 As String = "To select a new value for the Radio Buttons using keyboard only:" & vbNewLine & vbNewLine
        Dim MsgBoxText2 As String = "Use the Keyboard arrows to move Focus to the Radio Button you intend to select." & vbNewLine & vbNewLine
        Dim MsgBoxText3 As String = "Activate the Radio button that now has the Focus by pressing either the Space Key or the Enter Key."

        MessageBox.Show(MsgBoxText1 & MsgBoxText2 & MsgBoxText3, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    'Version: GP v4.8, startdato 28.12.2021
    'Where used: Prefinals.vb, PreSemifinals.vb, PrerRound1.vb
    Public Function PreFormsClosed(ByVal SN As Integer) As Boolean

        'Purpose : Stops the saving of pre-forms when it is used for updates instead of online scoresheets.

        If Not Comp.FormIsSaved(SN) Then Return True

        Dim H As Integer
        Dim L As Integer

        If Comp.TotalsOnly = False Then

            'Check at least one the Round 1
            For H = 1 To Comp.OssNumHeats(SN)
                For R = 1 To Comp.OsxNumRaces(SN, H)
                    For L = 1 To Comp.OssNumLines(SN, H)
                        If Comp.OssRRE(SN, H, R, L) <> "" Then
                            Return True
                        End If
                    Next L
                Next R
            Next H

        ElseIf Comp.TotalsOnly = True Then

            'Check at least one the Round 1
            For H = 1 To Comp.OssNumHeats(SN)
                For L = 1 To Comp.OssNumLines(SN, H)
                    If Comp.OssTRRE(SN, H, L) <> "" Then
                        Return True
                    End If
                Next L
            Next H

        End If

        Return False

    End Function

    Public Sub PreFormsClosedMsg()

        Dim MsgBoxTitle As String = "This Form is closed"
        Dim MsgBoxText1 As String = "The competition has started." & vbNewLine & vbNewLine
        Dim MsgBoxText2 As String = "It is no longer possible to do any updates from this screen." & vbNewLine & vbNewLine
        Dim MsgBoxText3 As String = "Further updates must be done from the Online Score Sheets screen using the Update Score Sheets button."

        MessageBox.Show(MsgBoxText1 & MsgBoxText2 & MsgBoxText3, MsgBoxTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

    End Sub

    Public Function NextFileName(ByVal PostName As String, ByVal ActionType As String, ByVal SN As Integer) As String
        'Purpose:  To give new file names to files before upload
        'Where used: F0.Tmp_Test(): BruteForceFileSave and other Save routines in F0

        'GP v3.5.0.6 - Changed to ALL file names & added AutomaticBackup as filetype
        'GP v4.0 -     BuildUpFiles & ForecastFiles
        'GP v5.1   - SyveVel file cleanup - subfolders of Prints folder removed.
        Dim Found As Boolean = False
        Dim Int As Integer = 0
        Dim FileName As String = ""

        'Forsikre om at vi har plass til printfilene når disse lages!
        Dim Msg As String = ""
        If ActionType <> "" Then Msg = " "

        Try

            System.IO.Directory.CreateDirectory(spFullPrintFolderName)

        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        'Find the first file name not in use
        While Not Found

            Int += 1
            FileName = spFullPrintFolderName & PostName & " " & ActionType & Msg & Int & ".txt"
            Dim CandidateFile As System.IO.FileInfo = New System.IO.FileInfo(FileName)

            If Not CandidateFile.Exists Then
                Found = True
            End If

        End While

        NextFileName = FileName

    End Function


    'Where used: Print routine
    Public Function ShortenedNamePDF(ByVal textString As String, ByVal fontUsed As XFont, ByVal maxLength As Integer) As String

        If textString = Nothing Or textString = "" Then Return ""

        Dim stringTruncated As Boolean = False
        Dim tmpPdfDoc As PdfDocument = New PdfDocument()
        Dim gfx As XGraphics
        Dim testPage As PdfPage = tmpPdfDoc.AddPage

        gfx = XGraphics.FromPdfPage(testPage)
        Do While (gfx.MeasureString(textString, fontUsed, XStringFormats.Default).Width > maxLength)
            textString = Microsoft.VisualBasic.Left(textString, Len(textString) - 1)
            stringTruncated = True
        Loop
        gfx.Dispose()
        testPage = Nothing
        tmpPdfDoc.Dispose()

        If stringTruncated Then
            textString = textString & "..."
        End If

        Return textString

    End Function

    'Checks if a final race is populated or not. 
    Public Function vvFinalPopulated(ByVal cH As Integer, Optional ByVal _numLines(,) As Integer = Nothing, Optional ByVal _draw(,,) As String = Nothing) As Boolean

        Dim SessionNow As Integer = Comp.NumSessions + Comp.NumSemiFinals + 1
        Dim L As Integer

        If Comp.NumFinals > 0 Then
            For L = 1 To _numLines(SessionNow, cH)
                If _draw(SessionNow, cH, L) <> "" Then Return True
            Next L
        End If

    End Function

    'Where used: GP v4.4, BuildInfoText(...), 
    '************************************************************************************************************************
    Public Function MaxNumLines(ByVal cS As Integer) As Integer
        'Version: GP v4.3, startdato 21.02.2019
        'Purpose: return the highest number of lines in a HEAT at the current OssData
        'Where Used: M7.SellOutValue
        Dim tmpMaxNumLines As Integer = 0

        For X1 = 1 To Comp.OssNumHeats(cS)
            If tmpMaxNumLines < Comp.OssNumLines(cS, X1) Then
                tmpMaxNumLines = Comp.OssNumLines(cS, X1)
            End If
        Next X1

        MaxNumLines = tmpMaxNumLines

    End Function

    '**********************************************************************************************************
    'Version: GP v4.5, startdato 05.08.2020
    'Purpose: Log any fatal error and close the program
    'Where Used: Program abend
    Public Sub HandleError3(ByVal getBaseException As String)

        'Access to timer system time
        Dim getTime As DateTime

        'Local variables
        Dim fileName As String
        Dim fileName_lt As String
        Dim msgHeader As String
        Dim msgPart2 As String = Nothing
        Dim msgPart3 As String = Nothing
        Dim errorFTP As Boolean = False
        Dim errorTime As String

        'Time stamp
        getTime = Now

        'Build file name & path with timed stamp
        errorTime = CType(getTime.Year, String) & "_" &
            PrefixInteger(getTime.Month, 2, "0"c) & "_" &
            PrefixInteger(getTime.Day, 2, "0"c) & "_" &
            PrefixInteger(getTime.Hour, 2, "0"c) & "_" &
            PrefixInteger(getTime.Minute, 2, "0"c) & "_" &
            PrefixInteger(getTime.Second, 2, "0"c) & "_" &
            PrefixInteger(getTime.Millisecond, 3, "0"c)

        fileName = "Crach Report " & Replace(errorTime, "_", " ") & ".txt"
        fileName_lt = "crach_report_" & errorTime & ".txt"


        If Not tpAutoTest Then
            msgHeader = "An abend has occured"
            msgPart2 = "Unfortunately SyveVel has abended and needs to close."
            msgPart3 = "Detailed Info = " & getBaseException

            MessageBox.Show(msgPart2, msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error)

            errorFTP = False
        ElseIf tpAutoTest Then
            msgHeader = "An abend has occured"
            msgPart2 = "SyveVel has abended and will be closed." & vbNewLine & vbNewLine
            msgPart3 = "Detailed Info = " & getBaseException

            'Display Info
            MessageBox.Show(msgPart2 & msgPart3, msgHeader, MessageBoxButtons.OK, MessageBoxIcon.Error)
            errorFTP = False
        End If

        'Write file to disk
        Try
            Using objectReader As StreamWriter = New StreamWriter(spAppData & "\" & fileName, False)
                objectReader.WriteLine("Information regarding the Abend.......")
                objectReader.WriteLine(msgPart2)
                objectReader.WriteLine(msgPart3)
            End Using

        Catch ex As Exception
            MsgBox("Crach Log File could not be saved")
        End Try

        'Close program
        Environment.Exit(0)

    End Sub

    '**********************************************************************************************************
    'Version: GP v4.5, startdato 05.08.2020
    Public Sub ForcedErrorInM4()

        Try
            Dim Num1 As Integer
            Dim Num2 As Integer = 0

            Num1 = CInt(1 / Num2)

        Catch ex As Exception
            HandleError3(ex.GetBaseException().ToString)

        End Try

    End Sub

    '**********************************************************************************************************
    Public Sub DumpLogosToFile(ByVal docType As String)

        'Purpose: Dump all the images(s) currently used to a file.
        'where used:  PDF document save.
        'Used only when in tpAutoTest=true
        Dim fileName As String

        If Not tpAutoTest Then Exit Sub

        Dim HaveLeftLogo As Integer = If(String.IsNullOrEmpty(Comp.UpperLeftLogo) OrElse
                                         Not System.IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperLeftLogo)), 0, 1)
        Dim HaveRightLogo As Integer = If(String.IsNullOrEmpty(Comp.UpperRightLogo) OrElse
                                          Not System.IO.File.Exists(LogoFullPathNameToDisplay(Comp.UpperRightLogo)), 0, 1)
        Dim streamWriter As StreamWriter
        Dim ShortName As String
        Dim FileHeader1 As String
        Dim FileHeader2 As String
        Dim LefLogoBase64 As String
        Dim RightLogoBase64 As String

        'Create Base64 encodings for both bitmps
        LefLogoBase64 = Nothing
        RightLogoBase64 = Nothing
        If HaveLeftLogo Then
            Dim LeftlogoBytes As Byte() = System.IO.File.ReadAllBytes(LogoFullPathNameToDisplay(Comp.UpperLeftLogo))
            LefLogoBase64 = System.Convert.ToBase64String(LeftlogoBytes)
        End If
        If HaveRightLogo Then
            Dim RightlogoBytes As Byte() = System.IO.File.ReadAllBytes(LogoFullPathNameToDisplay(Comp.UpperRightLogo))
            RightLogoBase64 = System.Convert.ToBase64String(RightlogoBytes)
        End If

        ShortName = spFullPrintFolderName & "Logos In Use.txt"
        FileHeader1 = "This file containes the Name & Bitmap Dump of both Logos used by the currently open competition."
        FileHeader2 = "All dumps are done when a PDF document was saved."
        If Not System.IO.File.Exists(ShortName) Then
            streamWriter = System.IO.File.AppendText(ShortName)
            streamWriter.WriteLine(FileHeader1)
            streamWriter.WriteLine(FileHeader2)
            streamWriter.WriteLine()
            streamWriter.WriteLine()
            streamWriter.Close()
        End If
        streamWriter = System.IO.File.AppendText(ShortName)
        streamWriter.WriteLine("DOCUMENT TYPE: " & docType)
        streamWriter.WriteLine("LEFT LOGO, - Name and Bitmap dump:")
        streamWriter.WriteLine(LogoFullPathNameToDisplay(Comp.UpperLeftLogo))
        streamWriter.WriteLine(LefLogoBase64)
        streamWriter.WriteLine("RIGHT LOGO, - Name and Bitmap dump:")
        streamWriter.WriteLine(LogoFullPathNameToDisplay(Comp.UpperRightLogo))
        streamWriter.WriteLine(RightLogoBase64)
        streamWriter.WriteLine("********************************************************************************************************************************************************************************************************")
        streamWriter.WriteLine()
        streamWriter.WriteLine()
        streamWriter.Close()

    End Sub

    '**********************************************************************************************************
    'OBSOLETE
    '**********************************************************************************************************
    'Finds y position in screen after a control
    'Parameters: Org ctrl used to find placement of both controls
    'Parameters: Control which is placment to be found
    'Parameters: the container with alighned ctrls
    Public Function AlignControlY(ByVal orgCtrl As Control, ByVal alignedCtrl As Control, ByVal containerWithAlignedCtrl As Control) As Integer

        Return New Point(alignedCtrl.Location.X, containerWithAlignedCtrl.PointToClient(orgCtrl.PointToScreen(New Point(0, 0))).Y).Y

    End Function

    '********************************************************************************************************************************
    Public Function SplitTextLine(ByVal reduceFont As Boolean, ByVal sourceLine As String, ByVal maxAvailableWidth As Integer,
                                  ByVal usedFont As XFont, ByRef newFont As XFont, ByRef outLine1 As String, Optional ByRef outLine2 As String = Nothing, Optional ByVal minAllowedFontSize As Integer = 0) As Boolean
        'Purpose:  Split sourceLine into two lines so that the first fits into the availabe space: maxAvailableWidth.
        '          OutLine1 will contain the part of SourceLine that fits into that first line.
        '          OutLine2 will contain the remaining text from SourceLine that gets truncated by the available length
        '          OutLine2 will be returned empty if the sourceLine fits into OutLine1
        'v5.1.2.12
        'If too long then reduce font (when allowed).
        '***********************************************************************************************************************************
        Dim isTruncated As Boolean
        Dim remainingPartOfSourceLine As String
        Dim actualFontSize As Integer
        Dim pdfDoc As PdfDocument
        Dim gfx As XGraphics
        Dim page As PdfPage
        Dim line1Work As String
        Dim line2Work As String
        Dim fontFamily As XFontFamily
        Dim fontCurrStyle As XFontStyleEx

        outLine1 = sourceLine
        outLine2 = ""
        If String.IsNullOrEmpty(sourceLine) Then
            outLine1 = ""
            newFont = usedFont
            Return False
        End If
        isTruncated = True
        actualFontSize = CType(usedFont.Size, Integer)

        pdfDoc = New PdfDocument()
        page = pdfDoc.AddPage()
        gfx = XGraphics.FromPdfPage(page)
        actualFontSize = CType(actualFontSize, Integer)
        'Keep startup font name and style unaltered in Loop
        fontFamily = usedFont.FontFamily
        fontCurrStyle = usedFont.Style
        'Over allowed width AND OK to reduce font size AND ongoing font size above minimum font size
        '       then reduce font size, reset font, and try again
        '       else break out of loop if not OK to reduce OR hit minimum font size OR already fits
        Do While CType(gfx.MeasureString(sourceLine, usedFont, XStringFormats.Default).Width, Integer) > maxAvailableWidth
            If Not reduceFont Then
                'Cannot reduce
                Exit Do
            End If
            If actualFontSize <= minAllowedFontSize Then
                'Max reduction reached - do not reduce further
                Exit Do
            End If
            'Reduce font size and reset font
            actualFontSize -= 1
            usedFont = New XFont(fontFamily.Name, CType(actualFontSize, Double), fontCurrStyle) '(SyveVel 5.1.2.9)
        Loop

        'Truncate down to the characters that fit
        line1Work = sourceLine
        line2Work = Nothing
        isTruncated = False
        Do While CType(gfx.MeasureString(line1Work, usedFont, XStringFormats.Default).Width, Integer) > maxAvailableWidth
            line1Work = Microsoft.VisualBasic.Left(line1Work, Len(line1Work) - 1)
            isTruncated = True
        Loop
        newFont = usedFont
        outLine1 = line1Work
        outLine2 = Microsoft.VisualBasic.Mid(sourceLine, Len(outLine1) + 1)

        Return isTruncated     'If the sourceLine had to be truncated by the max available space then return TRUE

    End Function

    '******************************************************************************************************************************
    Private Sub LogCodeFlow()

        If Not tpAutoTest Then Exit Sub

        Using Filen As New StreamWriter("D:\AutoTestTemp\LogCodeFlow.txt", True)

        End Using

    End Sub

    '06.08.2021 - Test line in Frm_base marking the laptop's bottom pixel
    Public Sub PaintLaptopBottomLine(e As PaintEventArgs)

        If Not tpAutoTest Then Exit Sub

        Dim aPen As New Pen(Brushes.Black)
        aPen.Width = 5.0F
        e.Graphics.DrawLine(aPen, 0, 768, 1280, 768)

    End Sub
    '***********************************************************************************************************************
    Public Sub ConfigurePopupWindow(ByRef frm As Form,
                         Optional ByVal _width As Integer = 0,
                         Optional ByVal _height As Integer = 0)

        frm.WindowState = FormWindowState.Normal
        frm.MinimizeBox = False
        frm.MaximizeBox = False
        frm.AutoScroll = True
        If _width > 0 Then
            frm.Width = CType(F0.Width * (_width / 100), Integer)
        End If
        If _height > 0 Then
            frm.Height = CType(F0.Height * (_height / 100), Integer)
        End If
        frm.Location = New Point(CType((F0.Width - frm.Width) / 2, Integer),
                                CType((F0.Height - frm.Height) / 2, Integer))

    End Sub

End Module
