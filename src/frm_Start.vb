Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.Net
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Text.Encoding

Partial Public Class frm_Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Download File with new official IMGA Races from the FTP download folder
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bgw_DownloadUpdateOfficialRaces_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_DownloadUpdateOfficialRaces.DoWork
        'This sub works in the backgraund and hence will not stop the rest of the code from executing.
        Dim lpsNewRacesFile As String

        ' The flag stays True for the whole run and is cleared by the Finally at the end of this
        ' sub, also when the update fails.
        AutoUpdateOfImgaRacesInProgress = True 'Publish that program is in the process of updating Imga races

        Dim downloadOK As Boolean = False 'assume that the attempt to download the file fails until proven otherwise
        Dim reDownload As Boolean = True 'Assume that a file download is necessary
        Dim request As FtpWebRequest

        Dim lpsNewRacesFilename As String = "New_Official_IMGA_Races_Since_2010_Prod.txt"
        ' Only the downloaded file name changes in test mode. The update writes to the same local
        ' files.
        If tpAutoTest Then lpsNewRacesFilename = "New_Official_IMGA_Races_Since_2010_Test.txt" 'Use Test file if in a Test environment
        Dim lpsSourceFilename As String 'Name with full path of file to be downloaded.
        ' The prefix is concatenated directly, so spFtpPublicPath must end with a separator.
        lpsSourceFilename = spFtpPublicPath & "IMGA\" & lpsNewRacesFilename

        'First: try to download the file
        request = CType(WebRequest.Create(lpsSourceFilename), FtpWebRequest)
        request.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        ' KeepAlive False closes the FTP control connection after this single download. UseBinary
        ' passes the bytes unchanged, so the file keeps its own line endings, which the split
        ' below accepts in either form.
        request.KeepAlive = False
        request.UseBinary = True
        request.Method = WebRequestMethods.Ftp.DownloadFile

        Try
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Using responseStream As Stream = response.GetResponseStream()
                    ' The default StreamReader decodes UTF-8 and honours a byte order mark.
                    Using reader As StreamReader = New StreamReader(responseStream)
                        lpsNewRacesFile = reader.ReadToEnd()
                    End Using
                End Using
            End Using

            ' lpsNewRacesFile is assigned only on this path, and it is read only while downloadOK
            ' is True.
            downloadOK = True

        Catch ex As Exception
            downloadOK = False
            ' Any failure, such as connection, login or a missing file, ends the update without a
            ' message unless spDevelopmentPhase is set. The local files are not touched.
            If spDevelopmentPhase Then MsgBox("Errors when downloading new Races")
        End Try

        Dim lfNewImgaRacesCounted As Boolean = False 'Used to indicate if we should continue and updade files.
        Try

        If downloadOK Then
            'New IMGA Races file should now be downloaded. Next look if there are actually any new races added there.
            Dim lpsImgaRacesIind_Filename As String = spRacesFolder & "Races_Ind_Int.dat"
            Dim lpsImgaRacesPair_Filename As String = spRacesFolder & "Races_Pair_Int.dat"
            Dim lpsImgaRacesTeam_Filename As String = spRacesFolder & "Races_Team_Int.dat"
            Dim lpsImgaEquIind_Filename As String = spEquipmentFolder & "Equ_Ind_Int.dat"
            Dim lpsImgaEquPair_Filename As String = spEquipmentFolder & "Equ_Pair_Int.dat"
            Dim lpsImgaEquTeam_Filename As String = spEquipmentFolder & "Equ_Team_Int.dat"

            Dim lalNewIndRacesFromIMGA As New ArrayList 'new individual races in IMGA list
            Dim lalNewPairRacesFromIMGA As New ArrayList 'new paired races in IMGA list
            Dim lalNewTeamRacesFromIMGA As New ArrayList 'new team races in IMGA list

            ' ReadAllLines throws if any of these six files is missing. That happens before
            ' anything is written.
            Dim lasImgaRacesIindTempArray() As String = File.ReadAllLines(lpsImgaRacesIind_Filename) 'IMGA individual races
            Dim lasImgaRacesPairTempArray() As String = File.ReadAllLines(lpsImgaRacesPair_Filename) 'IMGA paired races
            Dim lasImgaRacesTeamTempArray() As String = File.ReadAllLines(lpsImgaRacesTeam_Filename) 'IMGA team races
            Dim lasImgaIndEquTempArray() As String = File.ReadAllLines(lpsImgaEquIind_Filename) 'IMGA individual equipments
            Dim lasImgaPaiEquTempArray() As String = File.ReadAllLines(lpsImgaEquPair_Filename) 'IMGA paired equipments
            Dim lasImgaTeaEquTempArray() As String = File.ReadAllLines(lpsImgaEquTeam_Filename) 'IMGA team equipments

            ' The split treats CR and LF each as a separator and drops empty entries. Every entry
            ' therefore has at least one character, so Substring(0, 1) below cannot fail. An empty
            ' downloaded file gives no entries and stops the update at the line count check.
            Dim lasNewOfficialImga() As String = lpsNewRacesFile.Split(vbCrLf.ToCharArray(), StringSplitOptions.RemoveEmptyEntries) 'Content of file is split up into array

            Dim lfIndRace As Boolean

            Dim lpsTempLine As String
            Dim lpsNewRaceName As String
            Dim lpsTempRaceType As String 'I, P or T
            Dim lpiLengthFirstPart As Integer
            Dim lfFoundTempArray As Boolean
            Dim liLinesInFile As Integer = 0 'Will end up acting as an indicator if there are new normal races and if new adjusments are allowed for them. 0 = no new races. otherwise new races and adjustments allowed.

            For Each lpsTempLine In lasNewOfficialImga
                ' Lines starting with ";" or a space are skipped and are not counted as race
                ' lines.
                If lpsTempLine.Substring(0, 1) = ";" Or lpsTempLine.Substring(0, 1) = " " Then
                    'A commented out line
                Else
                    'A new racename (or an error in the file)
                    If lpsTempLine.Substring(0, 1) = "I" Or lpsTempLine.Substring(0, 1) = "P" Or lpsTempLine.Substring(0, 1) = "T" Then
                        'A correctly formatted line
                        liLinesInFile = liLinesInFile + 1
                        lpsTempRaceType = lpsTempLine.Substring(0, 1)
                        ' InStr is 1-based, so its result is also the 0-based index of the first
                        ' character after "=", and Substring returns the race name that follows.
                        ' For example, "I=Flag Race" gives 2, and Substring(2) is "Flag Race". A
                        ' result of 0 means there is no "=" in the line.
                        lpiLengthFirstPart = InStr(lpsTempLine, "=")
                        If lpiLengthFirstPart > 0 Then
                            ' LTrim and RTrim remove only spaces around the name. Tabs and other
                            ' characters stay part of it and affect the match against the local
                            ' files.
                            lpsNewRaceName = LTrim(RTrim(lpsTempLine.Substring(lpiLengthFirstPart)))
                            If lpsNewRaceName <> "" Then
                                Select Case lpsTempRaceType
                                    Case "I"
                                        lalNewIndRacesFromIMGA.Add(lpsNewRaceName)
                                    Case "P"
                                        lalNewPairRacesFromIMGA.Add(lpsNewRaceName)
                                    Case "T"
                                        lalNewTeamRacesFromIMGA.Add(lpsNewRaceName)
                                    ' The check before this Select already restricts the type to
                                    ' I, P or T.
                                    Case Else
                                        If tpAutoTest Then MsgBox("Internal Error: Invalid raceType! raceType = " & lpsTempRaceType)
                                End Select
                            Else
                                'This is not the format we are looking for.
                                If tpAutoTest Then MsgBox("File with new races has an invalied format! Race name is missing.")
                                ' One malformed line cancels the whole update, even if every other
                                ' line is valid. Nothing is written in that case.
                                downloadOK = False
                            End If
                        Else
                            'This is not the format we are looking for.
                            If tpAutoTest Then MsgBox("File with new races has an invalied format! Equal sign is missing")
                            downloadOK = False
                        End If
                    Else
                        'This is not the format we are looking for.
                        If tpAutoTest Then MsgBox("File with new races has an invalied format! Unreconnized line format.")
                        downloadOK = False
                    End If
                End If
            Next
            ' liLinesInFile counts every line starting with I, P or T, malformed ones included. It
            ' is 0 only when the file has no race lines at all.
            If liLinesInFile = 0 Then downloadOK = False 'If there are no new races of any type, there is no point in doing anything more. Lets just exit!

            Dim lfNewIndFoundInTestArray As Boolean = False

            'New IMGA (investigated) races have been added to Array. Time to inspect how many of them are actually new compared to SyveVel existing race files.
            If downloadOK Then
                ' Missing races keep the order of the downloaded file, and that is the order in
                ' which they are appended.
                Dim lalNewIndRacesMissinginGP As New ArrayList 'new individual races that are not yet included in SyveVel converted race list
                Dim lalNewPairRacesMissinginGP As New ArrayList 'new paired races that are not yet included in SyveVel converted race list
                Dim lalNewTeamRacesMissinginGP As New ArrayList 'new team races that are not yet included in SyveVel converted race list

                Dim liNoofNewIndRaces As Integer = 0 'Assume no more individual races to be added to Array
                Dim lfIndRaceFound As Boolean = False

                'Start with individual races. Check IMGA official race list against Syvevel full race list
                For Each lpsNewIndRaceFromImga In lalNewIndRacesFromIMGA
                    lfIndRaceFound = False
                    For Each lpsExistingGPrace In lasImgaRacesIindTempArray
                        ' This is an exact, case-sensitive comparison against every line of the
                        ' local file, header lines included. A name listed twice in the downloaded
                        ' file and missing locally is collected twice, and is later appended
                        ' twice.
                        If CStr(lpsNewIndRaceFromImga) = lpsExistingGPrace Then
                            lfIndRaceFound = True
                            Exit For
                        End If
                    Next

                    If lfIndRaceFound = False Then
                        'We have a new race and need to add it to our race list.
                        lalNewIndRacesMissinginGP.Add(lpsNewIndRaceFromImga)
                    End If
                Next

                'Next check paired
                For Each lpsNewRaceFromImga In lalNewPairRacesFromIMGA
                    lfIndRaceFound = False
                    For Each lpsExistingGPrace In lasImgaRacesPairTempArray
                        If CStr(lpsNewRaceFromImga) = lpsExistingGPrace Then
                            lfIndRaceFound = True
                            Exit For
                        End If
                    Next

                    If lfIndRaceFound = False Then
                        'We have a new race and need to add it to our race list.
                        lalNewPairRacesMissinginGP.Add(lpsNewRaceFromImga)
                    End If
                Next

                'Next check team races
                For Each lpsNewRaceFromImga In lalNewTeamRacesFromIMGA
                    lfIndRaceFound = False
                    For Each lpsExistingGPrace In lasImgaRacesTeamTempArray
                        If CStr(lpsNewRaceFromImga) = lpsExistingGPrace Then
                            lfIndRaceFound = True
                            Exit For
                        End If
                    Next

                    If lfIndRaceFound = False Then
                        'We have a new race and need to add it to our race list.
                        lalNewTeamRacesMissinginGP.Add(lpsNewRaceFromImga)
                    End If
                Next

                'We now know how many new races did not exist in SyveVel before
                If lalNewIndRacesMissinginGP.Count = 0 And lalNewPairRacesMissinginGP.Count = 0 And lalNewTeamRacesMissinginGP.Count = 0 Then
                    downloadOK = False ' There are no new races to any discipline. No point in doing anything more. Lets just exit.
                End If

                If downloadOK Then
                    'There are new races. Lets inform the user and ask if he want SyveVel to add them to the corresponding race lists.
                    'Construct information text for user
                    Dim lpsTitle As String
                    Dim lpsInfoLine1 As String
                    Dim lpsInfoLine2 As String
                    Dim lpsInfoLine3 As String
                    Dim lpsInfoLine4 As String
                    Dim lpsInfoLine5 As String
                    Dim lpsInfoLine6 As String
                    Dim lpsInformation As String
                    ' The second line (index 1) of each international race file holds the number
                    ' of races in it. The new total is that number plus the races about to be
                    ' appended: a second line of 30 with 2 missing races gives 32. CInt throws if
                    ' that line is not numeric.
                    Dim liNumbOfNewIndMissingLines As Integer = CInt(lasImgaRacesIindTempArray(1)) + lalNewIndRacesMissinginGP.Count
                    Dim liNumbOfNewPairMissingLines As Integer = CInt(lasImgaRacesPairTempArray(1)) + lalNewPairRacesMissinginGP.Count
                    Dim liNumbOfNewTeamMissingLines As Integer = CInt(lasImgaRacesTeamTempArray(1)) + lalNewTeamRacesMissinginGP.Count

                    lpsTitle = "IMGA Official International Racelists will be updated"
                    lpsInfoLine1 = "SyveVel has 4 different race types you can use, International, Domestic, Custom and Pony Club." & ControlChars.NewLine & ControlChars.NewLine
                    lpsInfoLine2 = "The International Races are administered by IMGA (the International Mounted Games Association)." & ControlChars.NewLine & ControlChars.NewLine
                    lpsInfoLine3 = "The following newly approved races are currently missing in your International Race lists:" & ControlChars.NewLine & ControlChars.NewLine
                    ' Each name is followed by ", ", so every group ends with a trailing comma. A
                    ' blank line is then added only when the group is not empty.
                    For Each removedText In lalNewIndRacesMissinginGP
                        lpsInfoLine3 = lpsInfoLine3 & CStr(removedText) & " (Individual), "
                    Next
                    If lalNewIndRacesMissinginGP.Count > 0 Then lpsInfoLine3 = lpsInfoLine3 & ControlChars.NewLine & ControlChars.NewLine
                    For Each removedText In lalNewPairRacesMissinginGP
                        lpsInfoLine3 = lpsInfoLine3 & CStr(removedText) & " (Pair), "
                    Next
                    If lalNewPairRacesMissinginGP.Count > 0 Then lpsInfoLine3 = lpsInfoLine3 & ControlChars.NewLine & ControlChars.NewLine
                    For Each removedText In lalNewTeamRacesMissinginGP
                        lpsInfoLine3 = lpsInfoLine3 & CStr(removedText) & " (Team), "
                    Next
                    If lalNewTeamRacesMissinginGP.Count > 0 Then lpsInfoLine3 = lpsInfoLine3 & ControlChars.NewLine & ControlChars.NewLine
                    lpsInfoLine4 = "Do you want to add these races to your official International Race lists?" & ControlChars.NewLine
                    lpsInfoLine5 = "It is highly recommended to do so." & ControlChars.NewLine
                    lpsInfoLine6 = "As an alternative you can add them yourself from the main menu: File - Configure Races."
                    lpsInformation = lpsInfoLine1 & lpsInfoLine2 & lpsInfoLine3 & lpsInfoLine4 & lpsInfoLine5 & lpsInfoLine6
                    Dim liResult As DialogResult

                    ' Button2 (Cancel) is the default, so pressing Enter leaves the files
                    ' unchanged. The call blocks this worker until the user answers.
                    liResult = MessageBox.Show(lpsInformation, lpsTitle,
                                                System.Windows.Forms.MessageBoxButtons.OKCancel,
                                                System.Windows.Forms.MessageBoxIcon.Question,
                                                MessageBoxDefaultButton.Button2)

                    ' Only OK writes anything. After Cancel the local files are unchanged, so the
                    ' same races are found missing and offered again on the next run.
                    If liResult = Windows.Forms.DialogResult.OK Then
                        '1. Update the race files (Ind, Pair and Team) with the new Imga races that are added (received) from home office

                        lasImgaRacesIindTempArray(1) = liNumbOfNewIndMissingLines
                        ' The whole file is rewritten first with the new total on its second line,
                        ' and only then reopened in append mode for the new names. The order
                        ' matters: the rewrite truncates the file, so doing it after the append
                        ' would drop the appended races.
                        Dim objWriter As New System.IO.StreamWriter(lpsImgaRacesIind_Filename, False)
                        Try
                            For Each sLine In lasImgaRacesIindTempArray
                                objWriter.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter Is Nothing Then
                                objWriter.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA races.
                        Dim fsWrite As StreamWriter = New StreamWriter(lpsImgaRacesIind_Filename, True)
                        Try
                            For Each sLine In lalNewIndRacesMissinginGP
                                fsWrite.WriteLine(CStr(sLine))
                            Next
                        Finally
                            If Not fsWrite Is Nothing Then
                                fsWrite.Dispose()
                            End If
                        End Try

                        ' The equipment file's second line is set to the same race total as the
                        ' race file, although three lines per race are appended to it.
                        lasImgaIndEquTempArray(1) = liNumbOfNewIndMissingLines
                        Dim objWriter2 As New System.IO.StreamWriter(lpsImgaEquIind_Filename, False)
                        Try
                            For Each sLine In lasImgaIndEquTempArray
                                objWriter2.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter2 Is Nothing Then
                                objWriter2.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA Ind Equ.
                        Dim fsWrite2 As StreamWriter = New StreamWriter(lpsImgaEquIind_Filename, True)
                        Try
                            For Each sLine In lalNewIndRacesMissinginGP
                                ' Three placeholder lines are written for every new race, in the
                                ' same order as the names appended to the race file. sLine only
                                ' drives the count.
                                fsWrite2.WriteLine("1 .")
                                fsWrite2.WriteLine("2 ..")
                                fsWrite2.WriteLine("3 ...")
                            Next
                        Finally
                            If Not fsWrite2 Is Nothing Then
                                fsWrite2.Dispose()
                            End If
                        End Try

                        ' The pair and team files are rewritten even when no race of that type is
                        ' missing. The total then stays the same and nothing is appended.
                        lasImgaRacesPairTempArray(1) = liNumbOfNewPairMissingLines
                        Dim objWriter3 As New System.IO.StreamWriter(lpsImgaRacesPair_Filename, False)
                        Try
                            For Each sLine In lasImgaRacesPairTempArray
                                objWriter3.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter3 Is Nothing Then
                                objWriter3.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA Pair Races.
                        Dim fsWrite3 As StreamWriter = New StreamWriter(lpsImgaRacesPair_Filename, True)
                        Try
                            For Each sLine In lalNewPairRacesMissinginGP
                                fsWrite3.WriteLine(CStr(sLine))
                            Next
                        Finally
                            If Not fsWrite3 Is Nothing Then
                                fsWrite3.Dispose()
                            End If
                        End Try

                        lasImgaPaiEquTempArray(1) = liNumbOfNewPairMissingLines
                        Dim objWriter3b As New System.IO.StreamWriter(lpsImgaEquPair_Filename, False)
                        Try
                            For Each sLine In lasImgaPaiEquTempArray
                                objWriter3b.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter3b Is Nothing Then
                                objWriter3b.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA Pair Equ.
                        Dim fsWrite3b As StreamWriter = New StreamWriter(lpsImgaEquPair_Filename, True)
                        Try
                            For Each sLine In lalNewPairRacesMissinginGP
                                fsWrite3b.WriteLine("1 .")
                                fsWrite3b.WriteLine("2 ..")
                                fsWrite3b.WriteLine("3 ...")
                            Next
                        Finally
                            If Not fsWrite3b Is Nothing Then
                                fsWrite3b.Dispose()
                            End If
                        End Try

                        lasImgaRacesTeamTempArray(1) = liNumbOfNewTeamMissingLines
                        Dim objWriter4 As New System.IO.StreamWriter(lpsImgaRacesTeam_Filename, False)
                        Try
                            For Each sLine In lasImgaRacesTeamTempArray
                                objWriter4.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter4 Is Nothing Then
                                objWriter4.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA Team Races.
                        Dim fsWrite4 As StreamWriter = New StreamWriter(lpsImgaRacesTeam_Filename, True)
                        Try
                            For Each sLine In lalNewTeamRacesMissinginGP
                                fsWrite4.WriteLine(CStr(sLine))
                            Next
                        Finally
                            If Not fsWrite4 Is Nothing Then
                                fsWrite4.Dispose()
                            End If
                        End Try

                        lasImgaTeaEquTempArray(1) = liNumbOfNewTeamMissingLines
                        Dim objWriter4b As New System.IO.StreamWriter(lpsImgaEquTeam_Filename, False)
                        Try
                            For Each sLine In lasImgaTeaEquTempArray
                                objWriter4b.WriteLine(sLine)
                            Next
                        Finally
                            If Not objWriter4b Is Nothing Then
                                objWriter4b.Dispose()
                            End If
                        End Try

                        ' Open the file to append the new IMGA Team Equ.
                        Dim fsWrite4b As StreamWriter = New StreamWriter(lpsImgaEquTeam_Filename, True)
                        Try
                            For Each sLine In lalNewTeamRacesMissinginGP
                                fsWrite4b.WriteLine("1 .")
                                fsWrite4b.WriteLine("2 ..")
                                fsWrite4b.WriteLine("3 ...")
                            Next
                        Finally
                            If Not fsWrite4b Is Nothing Then
                                fsWrite4b.Dispose()
                            End If
                        End Try

                        '2. Update all Registered Individualrace files with new IMGA Ind races.
                        Dim FileList As String() = Directory.GetFiles(spRacesFolder, "Races_Ind_PL_*")

                        Dim fileName, fileContent As String
                        Dim fileAsStringArray() As String
                        ' Each registered Races_Ind_PL_ file gets the same new total on its second
                        ' line and one empty line per new race. Its line count then follows the
                        ' international individual list. If no file matches the pattern, this loop
                        ' does nothing.
                        For Each fileName In FileList
                            fileAsStringArray = File.ReadAllLines(fileName)
                            ' Assigning the Integer total to a String element relies on implicit
                            ' conversion.
                            fileAsStringArray(1) = liNumbOfNewIndMissingLines ' Change maximum number of individual races (line 2).
                            Dim objWriter13 As New System.IO.StreamWriter(fileName, False)
                            Try
                                For Each sLine In fileAsStringArray
                                    objWriter13.WriteLine(sLine)
                                Next
                            Finally
                                If Not objWriter13 Is Nothing Then
                                    objWriter13.Dispose()
                                End If
                            End Try

                            'Now lets add lines to the race file to cover the new races. We need to add exactly the same number of new empty lines in the Individual Race file
                            Dim fs13 As StreamWriter
                            ' Append mode is reopened after the rewrite has closed the file, so
                            ' the empty lines land after the rewritten content.
                            fs13 = New StreamWriter(fileName, True)
                            Try
                                For ln = 1 To lalNewIndRacesMissinginGP.Count
                                    fs13.WriteLine("")
                                Next
                            Finally
                                If Not fs13 Is Nothing Then
                                    fs13.Dispose()
                                End If
                            End Try

                        Next

                        '3. Update all Registered Paired race files with new IMGA Pair races.
                        Dim FileList2 As String() = Directory.GetFiles(spRacesFolder, "Races_Pair_PL_*")
                        For Each fileName In FileList2
                            fileAsStringArray = File.ReadAllLines(fileName)
                            fileAsStringArray(1) = liNumbOfNewPairMissingLines ' Change maximum number of paired races (line 2).
                            Dim objWriter13 As New System.IO.StreamWriter(fileName, False)
                            Try
                                For Each sLine In fileAsStringArray
                                    objWriter13.WriteLine(sLine)
                                Next
                            Finally
                                If Not objWriter13 Is Nothing Then
                                    objWriter13.Dispose()
                                End If
                            End Try

                            'Now lets add lines to the race file to cover the new races. We need to add exactly the same number of new empty lines in the Paired Race file
                            Dim fs13 As StreamWriter
                            fs13 = New StreamWriter(fileName, True)
                            Try
                                For ln = 1 To lalNewPairRacesMissinginGP.Count
                                    fs13.WriteLine("")
                                Next
                            Finally
                                If Not fs13 Is Nothing Then
                                    fs13.Dispose()
                                End If
                            End Try

                        Next

                        '4. Update all Registered Team race files with new IMGA Team races.
                        Dim FileList3 As String() = Directory.GetFiles(spRacesFolder, "Races_Team_PL_*")

                        For Each fileName In FileList3
                            fileAsStringArray = File.ReadAllLines(fileName)
                            fileAsStringArray(1) = liNumbOfNewTeamMissingLines ' Change maximum number of Team races (line 2).
                            Dim objWriter13 As New System.IO.StreamWriter(fileName, False)
                            Try
                                For Each sLine In fileAsStringArray
                                    objWriter13.WriteLine(sLine)
                                Next
                            Finally
                                If Not objWriter13 Is Nothing Then
                                    objWriter13.Dispose()
                                End If
                            End Try

                            'Now lets add lines to the race file to cover the new races. We need to add exactly the same number of new empty lines in the Team Race file
                            Dim fs13 As StreamWriter
                            fs13 = New StreamWriter(fileName, True)
                            Try
                                For ln = 1 To lalNewTeamRacesMissinginGP.Count
                                    fs13.WriteLine("")
                                Next
                            Finally
                                If Not fs13 Is Nothing Then
                                    fs13.Dispose()
                                End If
                            End Try

                        Next

                        'End of updating race files. Lets inform user.
                        lpsTitle = "IMGA Official International Racelists updated"
                        lpsInfoLine1 = "The IMGA Official International Race lists have been updated." & ControlChars.NewLine & ControlChars.NewLine
                        lpsInfoLine2 = "You may verify this using the main menu: File - Configure Races."
                        lpsInformation = lpsInfoLine1 & lpsInfoLine2
                        MessageBox.Show(lpsInformation, lpsTitle,
                                    System.Windows.Forms.MessageBoxButtons.OK,
                                    System.Windows.Forms.MessageBoxIcon.Information)

                        'Now lets also inform the end-user about next suggestive step.
                        lpsTitle = "Additional Info regarding International Races"
                        lpsInfoLine1 = "If you already have added the new international races, but used slightly different names for them you will now have the same race with two different names. In such a case you should delete the old names and start using the new approved names." & ControlChars.NewLine & ControlChars.NewLine
                        lpsInfoLine2 = "If you are using the corresponding race lists for other languages you should update these via the main menu: File - Configure Races. From here you can also update the Equipment Info related to each race." & ControlChars.NewLine & ControlChars.NewLine
                        lpsInfoLine3 = "Please note that only the International Race lists have been updated. There have been no updates to the Domestic, Custom or Pony Club race lists. Please also note that the '3 Legged Sack Race' and 'Ride and Lead' are no longer approved by IMGA and you should delete them from your International Race lists. The international Race lists in SyveVel should only contain IMGA approved races. Please refer to the documentation for more info."
                        lpsInformation = lpsInfoLine1 & lpsInfoLine2 & lpsInfoLine3
                        MessageBox.Show(lpsInformation, lpsTitle,
                                    System.Windows.Forms.MessageBoxButtons.OK,
                                    System.Windows.Forms.MessageBoxIcon.Information)

                    End If

                End If

            End If

        End If

        Finally
            AutoUpdateOfImgaRacesInProgress = False 'Publish that this function has worked out its part of the program and is ready to make a new update again
        End Try

    End Sub

    ''' <summary>
    ''' Download the file with the newest version number (version, release and fix as three digits,
    ''' e.g. 462) from the FTP download folder and tell the user when it is newer than this one.
    ''' </summary>
    Private Sub bgw_DownloadNewestVersion_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgw_DownloadNewestVersion.DoWork
        Dim lpsNewestVersion As String
        Dim request As FtpWebRequest

        request = CType(WebRequest.Create(spFtpPublicPath & "NewestVersion.txt"), FtpWebRequest)
        request.Credentials = New NetworkCredential(spFtpSite, spFtpPwdEncrypted)
        request.KeepAlive = False
        request.UseBinary = True
        request.Method = WebRequestMethods.Ftp.DownloadFile

        Try
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
                Using reader As StreamReader = New StreamReader(response.GetResponseStream())
                    lpsNewestVersion = reader.ReadLine().Trim()
                End Using
            End Using
        Catch ex As Exception
            If spDevelopmentPhase Then MsgBox("Errors when downloading newest version")
            Return
        End Try

        If CInt(lpsNewestVersion) <= sp_thisGP_VersionReleaseFix Then Return
        Dim NewType As String = "Fix"
        If CInt(lpsNewestVersion) \ 10 > sp_thisGP_VersionRelease Then NewType = "Release"
        If CInt(lpsNewestVersion) \ 100 > sp_thisGP_Version Then NewType = "Version"
        Dim frm_Dlg01 As New frm_Dlg01(NewType, lpsNewestVersion)
        frm_Dlg01.ShowDialog()
        frm_Dlg01.Dispose()
    End Sub

    ''' <summary>
    ''' Configure Races and Configure Equipment: the races of one race list and the equipment of each race.
    ''' The equipment items name no competition type, so they take the Start-up Parameters' one.
    ''' </summary>
    Private Sub tsmi_ConfRaceIndInt_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceIndInt.Click
        ConfigureRaces("Ind", "Int")
    End Sub
    Private Sub tsmi_ConfRaceIndDom_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceIndDom.Click
        ConfigureRaces("Ind", "Dom")
    End Sub
    Private Sub tsmi_ConfRaceIndCust_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceIndCust.Click
        ConfigureRaces("Ind", "Cust")
    End Sub
    Private Sub tsmi_ConfRaceIndPony_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceIndPony.Click
        ConfigureRaces("Ind", "Pony")
    End Sub
    Private Sub tsmi_ConfRacePairInt_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRacePairInt.Click
        ConfigureRaces("Pair", "Int")
    End Sub
    Private Sub tsmi_ConfRacePairDom_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRacePairDom.Click
        ConfigureRaces("Pair", "Dom")
    End Sub
    Private Sub tsmi_ConfRacePairCust_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRacePairCust.Click
        ConfigureRaces("Pair", "Cust")
    End Sub
    Private Sub tsmi_ConfRacePairPony_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRacePairPony.Click
        ConfigureRaces("Pair", "Pony")
    End Sub
    Private Sub tsmi_ConfRaceTeamInt_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceTeamInt.Click
        ConfigureRaces("Team", "Int")
    End Sub
    Private Sub tsmi_ConfRaceTeamDom_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceTeamDom.Click
        ConfigureRaces("Team", "Dom")
    End Sub
    Private Sub tsmi_ConfRaceTeamCust_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceTeamCust.Click
        ConfigureRaces("Team", "Cust")
    End Sub
    Private Sub tsmi_ConfRaceTeamPony_Click(sender As Object, e As EventArgs) Handles tsmi_ConfRaceTeamPony.Click
        ConfigureRaces("Team", "Pony")
    End Sub
    Private Sub M0_ConfEquip_Int_Click(sender As Object, e As EventArgs) Handles M0_ConfEquip_Int.Click
        ConfigureRaces(GP_CompType, "Int")
    End Sub
    Private Sub M0_ConfEquip_Dom_Click(sender As Object, e As EventArgs) Handles M0_ConfEquip_Dom.Click
        ConfigureRaces(GP_CompType, "Dom")
    End Sub
    Private Sub M0_ConfEquip_Pony_Click(sender As Object, e As EventArgs) Handles M0_ConfEquip_Pony.Click
        ConfigureRaces(GP_CompType, "Pony")
    End Sub

    Private Sub ConfigureRaces(ByVal CompType As String, ByVal RaceType As String)
        Dim frm_ConfRaces As frm_ConfRaces = New frm_ConfRaces(CompType, RaceType)
        frm_ConfRaces.ShowDialog()
        frm_ConfRaces.Dispose()
    End Sub

    ''' <summary>
    ''' Event when clicking on the main Menu item.
    ''' Opens the configuration of the Predefined colors available for Competitor/Garment, Color Hats and Abbreviations for both.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub PredefinedColoursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreDefCols.Click

        ' Each array has one element (upper bound 0) and is handed to the dialog constructor.
        Dim aryColsToChange(0) As String 'Will be used to contain the names of colors that are changed.
        Dim aryNamesOfNewCols(0) As String
        Dim arycNewCols(0) As Color
        Dim frm_PreDefCols As frm_PreDefCols = New frm_PreDefCols("Config", aryColsToChange, aryNamesOfNewCols, arycNewCols)
        Dim return_value As DialogResult
        return_value = frm_PreDefCols.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so Dispose here releases
        ' it.
        frm_PreDefCols.Dispose()
    End Sub

    ''' <summary>
    ''' Program at end of competition to verify that Color Hats are configured as expected.
    ''' Is Also possible to activate from the main menu.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ConfHatColSeq_Click(sender As Object, e As EventArgs) Handles ConfHatColSeq.Click
        Dim aryNamesOfNewCols(0) As String
        Dim arycNewCols(0) As Color
        Dim idColsToChange As Integer
        Dim frm_ConfHatCols As frm_ConfHatCols
        ' idColsToChange is passed with its default value 0.
        frm_ConfHatCols = New frm_ConfHatCols("Default", idColsToChange)

        Dim return_value As DialogResult
        return_value = frm_ConfHatCols.ShowDialog()

        frm_ConfHatCols.Dispose()
    End Sub

    Private Sub M0_GlobalParameters_Click(sender As Object, e As EventArgs) Handles M0_GlobalParameters.Click
        ' FC2 holds the open form until its Close button clears it, so the form is disposed through M.
        Dim M As New frm_GlobalParameters
        FC2 = M
        M.ShowDialog()
        M.Dispose()
    End Sub

    Private Sub UpgradeFromV3V4ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpgradeFromV3V4ToolStripMenuItem.Click
        Dim frm_Conv34 As New frm_Conv34
        frm_Conv34.ShowDialog()
        frm_Conv34.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the texts now in use to a new language file in spLanguageFolder, to be translated.
    ''' </summary>
    Private Sub CreateNewLanguageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateNewLanguageToolStripMenuItem.Click
        Dim LanguageName As String = InputBox("Write the name of the new language in the box and press OK", "Create New Language", "")
        If LanguageName = "" Then Exit Sub
        WriteLanguageFile(LanguageName & ".dat")
    End Sub

    Private Sub tsmi_ChooseLanguage_Click(sender As Object, e As EventArgs) Handles tsmi_ChooseLanguage.Click
        Dim ofd_Language As New OpenFileDialog
        ofd_Language.InitialDirectory = spLanguageFolder
        If ofd_Language.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReadLanguageFile(FindFileName(ofd_Language.FileName, False), False)
        End If
        ofd_Language.Dispose()
    End Sub

    ''' <summary>
    ''' The language file holds the texts of the Competition screen; it opens in the shell to be edited.
    ''' </summary>
    Private Sub tsmi_LguComp_Click(sender As Object, e As EventArgs) Handles tsmi_LguComp.Click
        If spCurrentLanguageFile = "" Then
            MsgBox("Please choose a language first.")
        Else
            System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spLanguageFolder & spCurrentLanguageFile) & """")
        End If
    End Sub

    ''' <summary>
    ''' The race names of each print language are kept in the race lists Races_*_PL_language.dat.
    ''' </summary>
    Private Sub tsmi_LguRaces_Click(sender As Object, e As EventArgs) Handles tsmi_LguRaces.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spRacesFolder) & """")
    End Sub

    ''' <summary>
    ''' Adds a print language with the default printout texts, written to spPrintLanguageFolder to be translated.
    ''' </summary>
    Private Sub tsmi_CreateNewPrintLanguage_Click(sender As Object, e As EventArgs) Handles tsmi_CreateNewPrintLanguage.Click
        Dim LanguageName As String = InputBox("Write the name of the new print language in the box and press OK", "Create New Print Language", "")
        If LanguageName = "" Then Exit Sub
        spNumPrintLanguages = spNumPrintLanguages + 1
        ReDim Preserve PL(spNumPrintLanguages)
        ReDim Preserve spUseThisLanguage(spNumPrintLanguages)
        PL(spNumPrintLanguages).LanguageName = LanguageName
        PL(spNumPrintLanguages).RL_RaceList = "Race List"
        PL(spNumPrintLanguages).RL_Session = "Session"
        PL(spNumPrintLanguages).RL_Final = "Final"
        PL(spNumPrintLanguages).RL_1Final = "1st. Final"
        PL(spNumPrintLanguages).RL_2Final = "2nd. Final"
        PL(spNumPrintLanguages).RL_TieBreak = "Tie break"
        WritePrintLanguageFile(LanguageName & ".dat", spNumPrintLanguages)
    End Sub

    ''' <summary>
    ''' Change the standard logos that should be printed arround on the prints.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmi_ConfigureLogos_Click(sender As Object, e As EventArgs) Handles tsmi_ConfigureLogos.Click
    End Sub

    Private Sub DefaultLogosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DefaultLogosToolStripMenuItem.Click
        'Will Change the Logos menus
        Dim frm_LogoAdmin1 As frm_LogoAdmin1 = New frm_LogoAdmin1
        ' The two logo handlers differ only in the AccessibleName string set on frm_LogoAdmin1.
        frm_LogoAdmin1.AccessibleName = "Default"
        frm_LogoAdmin1.ShowDialog()
        frm_LogoAdmin1.Dispose()
    End Sub

    Private Sub tsmi_LogosThisCompOnly_Click(sender As Object, e As EventArgs) Handles tsmi_LogosThisCompOnly.Click
        'Will change the Logos of the current competition
        Dim frm_LogoAdmin1 As frm_LogoAdmin1 = New frm_LogoAdmin1
        frm_LogoAdmin1.AccessibleName = "ThisCompOnly"
        frm_LogoAdmin1.ShowDialog()
        frm_LogoAdmin1.Dispose()
    End Sub

    Private Sub ForAllCompetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ForAllCompetToolStripMenuItem.Click
        'Will show where all prints are made
        If Directory.Exists(GP_PrintFolder) Then
            ' explorer.exe opens a new window on the folder each time. The full path, quoted, is
            ' what Mono's argument split also keeps whole (its separators and spaces).
            System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(GP_PrintFolder) & """")
        Else
            MsgBox("No prints found.")
        End If
    End Sub

    Private Sub ThisCompetitionOnlyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ThisCompetitionOnlyToolStripMenuItem.Click
        'Will show where prints for selected competition are made
        If Directory.Exists(spFullPrintFolderName) Then
            System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spFullPrintFolderName) & """")
        Else
            ' When the competition folder does not exist, this message is shown first. The root
            ' print folder is then opened if it exists.
            MsgBox("No prints made for this competition. Will display the root print folder instead.")
            If Directory.Exists(GP_PrintFolder) Then
                System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(GP_PrintFolder) & """")
            Else
                MsgBox("No prints found.")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Will restore the main form to its standard position and size of 1280*720.
    ''' Is activated by a double-click in the left info box in main form.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lbl_Info0_MouseDoubleClick(sender As Object, e As EventArgs) Handles lbl_Info0.MouseDoubleClick

        'Will restore the main form to its original state
        WindowState = FormWindowState.Normal
        ' Normal is set first because changing position and size on a maximized or minimized form
        ' does not take visible effect. Point (0, 0) is the top-left corner of the primary screen.
        Location = New Point(0, 0)
        Height = 720
        Width = 1280

    End Sub

    Private Sub tsmi_M8_Click(sender As Object, e As EventArgs) Handles tsmi_M8.Click

    End Sub

    ''' <summary>
    ''' The documents are installed beside the program in the folder Documentation and open in
    ''' the program the shell has for them.
    ''' </summary>
    Private Sub tsmi_UserDocWord_Click(sender As Object, e As EventArgs) Handles tsmi_UserDocWord.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\UserDocumentation.docx") & """")
    End Sub
    Private Sub InstallationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InstallationToolStripMenuItem.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\Installation.docx") & """")
    End Sub
    Private Sub NETFrameworkToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NETFrameworkToolStripMenuItem.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\NETFramework.docx") & """")
    End Sub
    Private Sub tsmi_UserDocPDF_Click(sender As Object, e As EventArgs) Handles tsmi_UserDocPDF.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\UserDocumentation.pdf") & """")
    End Sub
    Private Sub tsmi_InstalPDF_Click(sender As Object, e As EventArgs) Handles tsmi_InstalPDF.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\Installation.pdf") & """")
    End Sub
    Private Sub tsmi_FrameworkPDF_Click(sender As Object, e As EventArgs) Handles tsmi_FrameworkPDF.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\NETFramework.pdf") & """")
    End Sub
    Private Sub ViewPresentationPDFToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewPresentationPDFToolStripMenuItem.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "Documentation\Presentation.pdf") & """")
    End Sub
    Private Sub tsmi_README_Click(sender As Object, e As EventArgs) Handles tsmi_README.Click
        System.Diagnostics.Process.Start("explorer.exe", """" & Path.GetFullPath(spInstalledFolder & "README.txt") & """")
    End Sub
    Private Sub AboutSyveVelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutSyveVelToolStripMenuItem.Click
        Dim frmAbout As New frm_About
        frmAbout.ShowDialog()
        frmAbout.Dispose()
    End Sub

    Private Sub ChangePointsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        frm_ChOss3.ShowDialog()
    End Sub

    Private Sub FileMaintToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FileMaintToolStripMenuItem.Click

    End Sub
End Class
